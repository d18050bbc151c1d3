Public Class frmXsectChecking
    ''' <summary>
    ''' The section checking window of one road. clsCheckSections keeps one per road; closing the
    ''' window takes it out of that list.
    ''' </summary>
    Public roadName As String

    Private Sub frmXsectChecking_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        lblRoad.Text = roadName
    End Sub

    Private Sub frmXsectChecking_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        clsCheckSections.checkSectionList.Remove(Me)
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class

''' <summary>
''' clsFrmInUse writes the message, the two column headings and the rows.
''' </summary>
Public Class frmInUseDisplay
    Private Sub frmInUseDisplay_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class

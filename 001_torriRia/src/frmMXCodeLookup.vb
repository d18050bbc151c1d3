''' <summary>
''' The grid is written from dataClass on load and read back only on OK, so Cancel leaves dataClass
''' untouched. dataClass must be set before the form loads.
''' </summary>
Public Class frmMXCodeLookup
    ''' <summary>The code pairs being edited; OK reads the grid back into it.</summary>
    Public dataClass As clsMXCodePair1

    Private Sub frmMXCodeLookup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        dataClass.writetoflex(flexCodes)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        dataClass.readfromflex(flexCodes)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

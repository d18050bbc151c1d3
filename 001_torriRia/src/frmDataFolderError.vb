Public Class frmDataFolderError
    ' The caller reads optResetToDefault after the dialog closes.

    Public Sub UserForm_Initialize()
        optKeepLocation.Checked = True
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class

''' <summary>
''' Shows the caller's duplicate names; OK only closes the dialog.
''' </summary>
Public Class frmDuplicateSUrface
    ' The caller fills lstDuplicateNames.

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class

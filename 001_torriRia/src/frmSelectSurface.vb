''' <summary>
''' Offers the surfaces from zdat.mysurface for picking; UserForm_Initialize fills the list, and OK
''' does nothing while no name is chosen.
''' </summary>
Public Class frmSelectSurface
    ' OK puts the chosen name in gPb.surfaceName.

    Public Sub UserForm_Initialize()
        cboSurface.Items.Clear()
        zdat.mysurface.fillComboBox(cboSurface, False)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If cboSurface.Text = "" Then Exit Sub
        gPb.surfaceName = cboSurface.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class

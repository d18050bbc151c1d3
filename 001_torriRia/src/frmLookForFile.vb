''' <summary>
''' Load shows the missing folder, clears the replacement and disables OK. OK becomes usable only
''' once a browsed folder exists.
''' </summary>
Public Class frmLookForFile
    ''' <summary>The folder that has gone; after OK Label4 holds the folder chosen instead.</summary>
    Public originalFolder As String

    Private Sub frmLookForFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblOriginalFolder.Text = originalFolder
        Label4.Text = ""
        cmdOK.Enabled = False
    End Sub

    Private Sub cmdBrowse_Click(sender As Object, e As EventArgs) Handles cmdBrowse.Click
        Using dlg As New FolderBrowserDialog
            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Label4.Text = dlg.SelectedPath
                ' Enabled only when the chosen folder exists. A cancelled browse leaves the
                ' earlier choice and button state as they were.
                cmdOK.Enabled = IO.Directory.Exists(dlg.SelectedPath)
            End If
        End Using
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

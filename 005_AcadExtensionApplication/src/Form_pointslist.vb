Option Compare Text

''' <summary>
''' Chooses a points file and the order of its fields (P number, E, N, Z, D description; commas or
''' spaces between them) and reads it into the reduced points that COORDIN then creates. A file
''' without P is numbered from the offset.
''' </summary>
Public Class Form_pointslist

    Private Sub Form_pointslist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox_format.Items.AddRange(New Object() {"P,E,N,Z,D", "P,N,E,Z,D", "E,N,Z,D", "P E N Z D"})
        ComboBox_format.SelectedIndex = 0
    End Sub

    Private Sub Button_browse_Click(sender As Object, e As EventArgs) Handles Button_browse.Click
        OpenFileDialog1.Filter = "Points File|*.CSV;*.TXT;*.CRD;*.XLS;*.XLSX"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then TextBox_file.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button_ok_Click(sender As Object, e As EventArgs) Handles Button_ok.Click
        rw5filename = TextBox_file.Text
        coordin_reduced_pts = Nothing
        read_new_file(ComboBox_format.Text, TextBox_offset.Text)
        If coordin_reduced_pts Is Nothing Then
            MsgBox("No points were read from " & rw5filename)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

End Class

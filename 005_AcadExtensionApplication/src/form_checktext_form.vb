' Hides itself when CommandButton1 is clicked, and on activation selects all of TextBox1's text so
' that typing replaces it.
Partial Friend Class form_checktext_form

    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
        Me.Hide()

    End Sub

    Private Sub UserForm_Activate()
        TextBox1.SelectionStart = 0
        TextBox1.SelectionLength = Len(TextBox1.Text)
    End Sub
End Class

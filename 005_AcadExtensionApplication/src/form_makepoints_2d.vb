' A dialog that closes with OK or Cancel, lists each KEYRECORDS entry as "code | description" in
' tb_description when it loads, and restricts the start-number box to digits. Button1 rewrites the
' chosen entry with the result of scanforunique.
Option Compare Text

Friend Class form_makepoints_2d
    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub CommandButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub UserForm_Activate()
        ' The caption goes into the shared NAME_OF_FORM before SubClass is called.
        NAME_OF_FORM = Me.Text
        SubClass()

    End Sub

    Private Sub UserForm_Initialize()

    End Sub

    Private Sub TextBox_startnumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_startnumber.KeyPress
        ' Enter, Tab or line feed moves focus to the OK button instead of being typed.
        If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 9 Or Asc(e.KeyChar) = 10 Then
            CommandButton1.Focus()
        ElseIf (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 18) Then
            'Verify that the pressed key isn't CTRL or any non-numeric digit
            If ((Asc(e.KeyChar) < 48) Or (Asc(e.KeyChar) > 57)) Then
                ' A null KeyChar discards the key, so only digits, backspace (8) and code 18 reach
                ' the box.
                e.KeyChar = ControlChars.NullChar
            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' curcodeonly is read on the next line, after stripcodeonly has run on the current text.
        stripcodeonly(tb_description.Text)

        tb_description.Text = scanforunique(curcodeonly)
    End Sub


    Sub fill_codes()
        ' Clearing first keeps repeated fills from duplicating entries.
        tb_description.Items.Clear()
        For Each KEYRECORD In KEYRECORDS
            Dim item As String = KEYRECORD.code
            ' A trailing "*" is dropped, so code "A12*" with description "Wall" is listed as "A12
            ' | Wall".
            If Strings.Right(item, 1) = "*" Then
                item = Strings.Left(item, Len(item) - 1)
            End If
            item = item + " | " + KEYRECORD.descr
            tb_description.Items.Add(item)
        Next

    End Sub


    Private Sub form_makepoints_2d_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fill_codes()
    End Sub
End Class

' Dialog for the increment amount: each edit of the text box stores its numeric value in the
' shared string_incr, and the select button hides the form.
Imports TeighaDNA

Public Class INCREMENTSTRNUMS_FORM
    Private Sub CB_SELECTPTS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_SELECTPTS.Click


        Me.Hide()

    End Sub

    Private Sub tb_incnum_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tb_incnum.TextChanged

        On Error Resume Next
        ' Val reads leading digits and gives 0 for text with none, so an entry such as "abc" sets
        ' the increment to 0.
        string_incr = Val(tb_incnum.Text)

    End Sub

    Private Sub UserForm_Activate()
        NAME_OF_FORM = Me.Text

    End Sub


    Private Sub UserForm_Initialize()


        string_incr = tb_incnum.Text
        tb_incnum.Focus()


    End Sub
End Class

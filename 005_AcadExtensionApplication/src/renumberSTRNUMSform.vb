' Dialog that keeps newstringnumber in step with the increment text box and hides itself when its
' button is clicked.
Option Strict Off
Option Explicit On

Partial Friend Class renumberSTRNUMSform

    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click


        Me.Hide()
    End Sub



    Private Sub tb_incnum_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tb_incnum.TextChanged

        On Error Resume Next
        ' Val gives 0 for blank or non-numeric text.
        newstringnumber = Val(tb_incnum.Text)


    End Sub


    Private Sub UserForm_Activate()
        NAME_OF_FORM = Me.Text
        SubClass()
    End Sub
    Private Sub UserForm_Initialize()
        newstringnumber = Val(tb_incnum.Text)
        tb_incnum.Focus()
    End Sub
End Class

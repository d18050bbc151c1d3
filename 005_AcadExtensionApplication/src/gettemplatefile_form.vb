' Dialog whose Activate handler records its caption in NAME_OF_FORM and then calls SubClass;
' leaving the template control hides the form.
Imports BricscadApp
Imports Bricscad.ApplicationServices
Imports BricscadDb
Imports TeighaDNA

Public Class gettemplatefile_form
    Private Sub cd_gettemplate_Exit(ByVal Cancel As Microsoft.Vbe.Interop.Forms.ReturnBoolean)

        Me.Hide()

    End Sub


    Private Sub UserForm_Activate()
        NAME_OF_FORM = Me.Text
        SubClass()


    End Sub


    Private Sub UserForm_Click()

    End Sub
End Class

Imports devDept.Eyeshot
Imports devDept.Graphics


Public Class frmOne

    Private Sub frmOne_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ViewportProfessional1.Unlock("YOUR-EYESHOT-LICENSE-KEY")
        ' Both gradient ends are set to black so the designer's linear gradient background renders
        ' as solid black.
        ViewportProfessional1.ViewCubeIcon.Visible = False
        ViewportProfessional1.ToolBar.Visible = False
        ViewportProfessional1.Background.TopColor = Color.Black
        ViewportProfessional1.Background.BottomColor = Color.Black

    End Sub

End Class

''' <summary>
''' Form with an empty load handler; clsfrmpolylotRoadCode drives its controls.
''' </summary>
Public Class frmPolyLotRoadCode

    Private Sub frmPolyLotRoadCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class

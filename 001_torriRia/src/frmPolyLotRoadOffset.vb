''' <summary>
''' Form holding the road combo box, the offset text box and the pick button.
''' </summary>
Public Class frmPolyLotRoadOffset

    Private Sub frmPolyLotRoadOffset_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class

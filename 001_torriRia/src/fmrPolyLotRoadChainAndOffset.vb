''' <summary>
''' Form that hosts the road pick button, combo and text boxes.
''' </summary>
Public Class fmrPolyLotRoadChainAndOffset

    Private Sub fmrPolyLotRoadChainAndOffset_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class

''' <summary>
''' Designer-backed form whose controls clsfrmPolyLotRoadChainAndCode wires and fills.
''' </summary>
Public Class frmPolyLotRoadChainAndCode

    Private Sub frmPolyLotRoadChainAndCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class

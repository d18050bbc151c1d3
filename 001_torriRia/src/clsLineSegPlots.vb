''' <summary>
''' List of plot lines making up one plotting band.
''' </summary>
Public Class clsLineSegPlots
    Public plotBand As New List(Of clsCSDPlotLine)
End Class

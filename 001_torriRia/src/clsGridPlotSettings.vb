''' <summary>
''' Plain data of scales, offsets, chainage range and levels that the profile grid drawing code
''' reads when placing lines and labels.
''' </summary>
Public Class clsGridPlotSettings
    Public xscale As Double
    Public yscale As Double
    Public minCh As Double
    Public maxCh As Double
    Public xoffset As Double
    Public yoffset As Double
    Public datumLevel As Double
    Public topLevelDrawing As Double
End Class

''' <summary>
''' Record of an intersection point with its offset, level, height difference and alignment chainage
''' and name, plus a road number, plot style, layer data and the linked clsTags entry.
''' </summary>
Public Class clsTagsIntersection
    Public xint As Double
    Public yint As Double
    Public offset As Double
    Public level As Double
    Public htDiff As Double
    Public isalignment As Boolean
    Public chainage As Double
    Public alignmentname As String
    Public roadNum As Integer
    Public plotstyle As clsPlotDrawAllItems
    Public Layerdata As clsfrmxsectplotlayers23Data
    Public tagclass As clsTags
End Class

''' <summary>
''' Holds one profile's chainage range, datum, grid and min/max data, along with its row, column and
''' page numbers and its insert point.
''' </summary>
Public Class clsObjLocals
    Public startchainage As Double
    Public endChainage As Double
    Public roadNum As Integer
    Public roadDictID As Integer
    Public profileNumber As Integer
    Public datumElevation As Double
    Public datumSetBy As Integer
    Public maxSetFromRangeFOrm As Boolean 'to see if the dat is correct for a profile
    Public insertPoint As New clsXYPoint
    Public rowNumber As Integer
    Public columnNumber As Integer
    Public pageNumber As Integer
    Public maxminOfData4 As clsMaxMinVals
    Public gridMin As Double
    Public gridHeight As Double
    Public gridHeightIsValue As Boolean
    Public localGrid As clsObjProfileGrid3
    Public leftScaled As New clsXYPoint
    Public rightScaled As New clsXYPoint
    Public Sub New()
        localGrid = Nothing
    End Sub
    Public Function plotlengthWorld() As Double
        ' Length in chainage units; it is negative when endChainage is below startchainage.
        Dim dis = endChainage - startchainage
        Return dis
    End Function
    Public Function plotLengthDrawing(ByVal scale As Double) As Double
        Dim dis = endChainage - startchainage
        Dim nilValue1 As Double = 0
        Dim nilValue2 As Double = 0
        ' Scaled through plotmm with two zeroed locals, so only the chainage difference and the
        ' scale change between calls.
        dis = plotmm(dis, nilValue1, nilValue2, scale)
        Return dis
    End Function

End Class

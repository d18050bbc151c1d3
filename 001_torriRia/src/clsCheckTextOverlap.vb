''' <summary>
''' Decides whether text of a given length fits in a region at the start or end of a plot.
''' passInStartPlotRange must run before returnPlotStartPoint. It takes the later of plot start and
''' region start, and the text fits only when region end minus that start is strictly longer. The
''' end pair mirrors this with the earlier of plot end and region end. For example, region 10 to 30,
''' plot end 25 and length 12 give 25−10=15&gt;12, so the end point is 25. On a miss the ByRef
''' result is left unchanged.
''' </summary>
Public Class clsCheckTextOverlap
    Dim startPosition As Double
    Dim endPosition As Double
    Dim endStartPosition As Double
    Dim endEndPosition As Double

    Public Sub passInStartPlotRange(ByRef startOfPlot As Double, ByRef startRegion As Double, ByRef endRegion As Double)
        endPosition = endRegion
        If startOfPlot < startRegion Then
            startPosition = startRegion
        Else
            startPosition = startOfPlot
        End If
    End Sub

    Public Function returnPlotStartPoint(ByRef textLength As Double, ByRef startPlotPosition As Double) As Boolean
        returnPlotStartPoint = False
        If endPosition - startPosition > textLength Then
            startPlotPosition = startPosition
            returnPlotStartPoint = True
        End If
    End Function


    Public Sub passInEndPlotRange(ByRef endOfPlot As Double, ByRef startRegion As Double, ByRef endRegion As Double)
        endStartPosition = startRegion

        If endOfPlot < endRegion Then
            endEndPosition = endOfPlot
        Else
            endEndPosition = endRegion
        End If
    End Sub

    Public Function returnPlotEndPoint(ByRef textLength As Double, ByRef endPlotPosition As Double) As Boolean
        returnPlotEndPoint = False
        If textLength < endEndPosition - endStartPosition Then
            endPlotPosition = endEndPosition
            returnPlotEndPoint = True
        End If
    End Function
End Class

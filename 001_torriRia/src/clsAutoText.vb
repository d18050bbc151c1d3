''' <summary>
''' Holds a distance to the plot origin and an original insert X and Y, alongside text-placement
''' members that take a pipe start, line spacing, text height and a PipeTextLocation.
''' </summary>
Public Class clsAutoText
    Public DistanceToPlotOrigin As Double
    Public originalInsertX As Double
    Public originalInsertY As Double

    Public Sub New(ByVal pipeStart As Double, ByVal lineSpacing As Double)

    End Sub

    Public Sub fixupForFudgedLine(ByVal textHeight As Double)

    End Sub
    Public Sub adjustY(ByVal textheight As Double, ByVal locate As PipeTextLocation)

    End Sub
    Public Function nextYLocation(ByVal locate As PipeTextLocation) As Double

    End Function
End Class

''' <summary>
''' One vertical tangent: start and end chainage, grade, location and curve number.
''' </summary>
Public Class clsVCTangentPlot
    'this has the makings of an object for road / channel vertical tangents

    Public startChain, endChain, grade As Double
    Public location As vcGrades
    Public curveNumber As Integer

End Class
Public Class clsProfilePlotOnePt0
    'this pagess needs to contain rotation details,
    'distribution details, 
    'main plotting details
    Public chainage, offset, level As Double
    Public x, y, shiftChainage As Double
    Public nolevel As Boolean
    'lets try and avoid the plot ones altogether
    'and work on trues
End Class

''' <summary>
''' One line of the reduction plot: from station stn at (xs, ys) to point endpt at (xe, ye),
''' with the point's code. A point alone (a control point or an imported coordinate) keeps xe at
''' -9999, which drawvectors reads as "no end".
''' </summary>
Public Class vector
    Public stn As String
    Public endpt As String
    Public xs As Double
    Public ys As Double
    Public xe As Double = -9999
    Public ye As Double = -9999
    Public codestring As String
End Class

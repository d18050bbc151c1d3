''' <summary>
''' Holds a station and elevation pair, and a chord's two end points, radius and counterclockwise
''' flag.
''' </summary>
Public Class clsMYPVI
    Public station As Double
    Public elevation As Double

End Class

Public Class clsMYHorizChord
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public ccwFlag As Boolean
    Public Radius As Double



End Class

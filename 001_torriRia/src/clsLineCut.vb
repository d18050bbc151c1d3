Public Class clsLineCut
    Public pt1 As clsXyzPoint
    Public pt2 As clsXyzPoint
    Public pt1Side As Integer 'identifies if pt 1 is on lower (-1), higher side (+1) or on (0) of cutValue
    ''' <summary>
    ''' Uses the same -1, 0 and +1 convention as pt1Side, for pt2.
    ''' </summary>
    Public pt2Side As Integer
    Public deleted As Boolean
    Public used As Boolean
    Public cutSettings As contourType
End Class

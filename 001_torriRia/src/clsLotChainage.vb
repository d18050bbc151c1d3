''' <summary>
''' A segment from (x1,y1) to (x2,y2), tagged with a road chainage and offset.
''' </summary>
Public Class clsLotChainage
    Public roadchainage As Double
    Public roadoffset As Double
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public reversed As Boolean

    Public Function bearing() As Double
        bearing = myUtility.calcbearing(x1, y1, x2, y2)

    End Function
    Public Function distance() As Double
        distance = myUtility.distance(x1, y1, x2, y2)
    End Function
    ''' <summary>
    ''' Midpoint of the segment, e.g. (0,0) to (10,4) gives (5,2).
    ''' </summary>
    Public Sub halfway(ByRef x As Double, ByRef y As Double)
        x = (x1 + x2) * 0.5
        y = (y1 + y2) * 0.5

    End Sub
    ''' <summary>
    ''' Of a segment's two ends, the one closer to the road. An end whose projection failed
    ''' (chainage -999) is passed over when the other end projected; ties go to the second end.
    ''' </summary>
    Public Shared Function nearerEnd(first As clsLotChainage, second As clsLotChainage) As clsLotChainage
        If second.roadchainage = -999 OrElse (first.roadchainage <> -999 AndAlso Math.Abs(first.roadoffset) < Math.Abs(second.roadoffset)) Then Return first
        Return second
    End Function

End Class

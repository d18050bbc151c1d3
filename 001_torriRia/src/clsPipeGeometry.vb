''' <summary>
''' Holds pipe element geometry as either a circular arc or a straight run, each with end points
''' x1ds,y1ds and x2us,y2us. clsPipeElement carries one of the two: the parameterless constructor
''' makes the straight form, the string constructor makes the curved one whatever the string, and
''' useCurved reports which is set.
''' </summary>
Public Class clsCurvePipeGeometry
    Public cx, cy As Double
    Public radius As Double
    Public originalradius As Double
    Public startbear, endBear As Double 'bearingscurve assume clockwise -always positive radius
    Public x1ds, y1ds, x2us, y2us As Double
    Public hand As Integer
    Public internalarcangle As Double
    Public arclength As Double
    Public Function iscurve() As Boolean
        If Math.Abs(radius) < 0.001 Then
            Return False
        End If
        Return True
    End Function
    Public Function bearingAt(ByVal x5 As Double, ByVal y5 As Double) As Double
        Return myUtility.fGetBearRad(cx, cy, x5, y5)
    End Function
    ''' <summary>
    ''' Always starts from originalradius, so adjustments do not accumulate; both end points are
    ''' then reset by sPBBandD from the centre, their bearing and the new radius.
    ''' </summary>
    Public Sub adjustradius(ByVal adjustment As Double)
        radius = originalradius + adjustment
        myUtility.sPBBandD(cx, cy, startbear, radius, x1ds, y1ds)
        myUtility.sPBBandD(cx, cy, endBear, radius, x2us, y2us)
    End Sub
    ''' <summary>
    ''' The angle from cosRule times the radius size, or 0 when cosRule reports failure.
    ''' </summary>
    Public Function distanceTopointFromUS(ByVal x As Double, ByVal y As Double) As Double
        Dim ang As Double

        If cosRule(x, y, x2us, y2us, cx, cy, ang) = True Then
            Return ang * Math.Abs(radius)
        Else
            Return 0
        End If
    End Function

End Class
Public Class clsStraightPipeGeometry
    Public x1ds As Double
    Public y1ds As Double
    Public x2us As Double
    Public y2us As Double
    Public bearing As Double
End Class
Public Class clsPipeElement
    Public curved As clsCurvePipeGeometry
    Public straight As clsStraightPipeGeometry
    Public distOff As clsStraightPipeGeometry
    Public Sub New()
        curved = Nothing
        straight = New clsStraightPipeGeometry
    End Sub
    Public Sub New(ByVal curvedtype As String)
        curved = New clsCurvePipeGeometry()
        straight = Nothing
    End Sub
    Public Function useCurved() As Boolean
        If curved Is Nothing Then
            Return False
        End If
        Return True
    End Function
End Class

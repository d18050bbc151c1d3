''' <summary>
''' Keep my angle reduced to only one var. so updating remains simple
''' </summary>
Public Class clsMyAngle
    Dim _bearing As Double
    Dim _mathAngle As Double
    Public Property Bearing As Double
        Get
            Return _bearing
        End Get
        Set(value As Double)
            _bearing = value
            ' Bearing and math angle are kept in radians as pi/2 minus each other, so bearing 0
            ' gives math angle pi/2.
            _mathAngle = 1.570796326794895 - _bearing
        End Set
    End Property
    Public Property MathAngle As Double
        Get
            Return _mathAngle
        End Get
        Set(value As Double)
            ' Both setters update the other field, so the two values never fall out of step.
            _mathAngle = value
            _bearing = 1.570796326794895 - _mathAngle
        End Set
    End Property
End Class

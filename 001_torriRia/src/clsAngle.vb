''' <summary>
''' Holds an angle with its cached sine and cosine; setting setangle refreshes both, but writing
''' angle directly leaves them stale.
''' </summary>
Public Class clsAngle
    Public angle As Double
    Public sinangle As Double
    Public cosangle As Double

    Public Sub New()

    End Sub

    Public Property setangle As Double
        Get
            Return angle
        End Get
        Set(parm As Double)
            angle = parm
            sinangle = Math.Sin(angle)
            cosangle = Math.Cos(angle)
        End Set
    End Property
End Class

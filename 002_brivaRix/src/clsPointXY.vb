''' <summary>
''' Holds an X,Y coordinate pair and rounds each value to 12 decimal places, both on construction
''' and on every assignment, so differences below about 1e-12 disappear. For example, 0.1 + 0.2
''' evaluates to 0.30000000000000004 as a Double and is stored as 0.3.
''' </summary>
Public Class clsPointXY

    Private storedX As Double
    Private storedY As Double

    Public Property X As Double
        Get
            Return storedX
        End Get
        Set(ByVal value As Double)
            storedX = System.Math.Round(value, 12)
        End Set
    End Property
    Public Property Y As Double
        Get
            Return storedY
        End Get
        Set(ByVal value As Double)
            storedY = System.Math.Round(value, 12)
        End Set
    End Property

    Public Sub New(Optional ByVal X As Double = 0.0, Optional ByVal Y As Double = 0.0)
        storedX = System.Math.Round(X, 12) 'rounded to nearest picometre
        storedY = System.Math.Round(Y, 12) 'rounded to nearest picometre
    End Sub


End Class

<Serializable()>
Public Class clsPointBdy
    Inherits clsPointXY

    Public PN As Integer 'original point number in input
    Public triNum As Integer 'after forming triangles


    Public Sub New(Optional ByVal X As Double = 0.0, Optional ByVal Y As Double = 0.0)
        ' The base object starts at the origin. X and Y are then assigned through the inherited
        ' setters, which round the values again.
        MyBase.New(0, 0)
        Me.X = System.Math.Round(X, 12)
        Me.Y = System.Math.Round(Y, 12)
    End Sub

End Class

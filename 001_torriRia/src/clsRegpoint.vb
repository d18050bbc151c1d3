''' <summary>
''' Holds a plain x,y point and exposes it through IGetXy, whose xval and yval properties read and
''' write the same public x and y fields, as clsRegression reads them.
''' </summary>
Public Class clsRegpoint
    Implements IGetXy
    Public x As Double
    Public y As Double
    Public Sub New(ByVal xv As Double, ByVal yv As Double)
        x = xv
        y = yv
    End Sub
    Public Property xval As Double Implements IGetXy.xval
        Get
            Return x
        End Get
        Set(value As Double)
            x = value
        End Set
    End Property

    Public Property yval As Double Implements IGetXy.yval
        Get
            Return y
        End Get
        Set(value As Double)
            y = value
        End Set
    End Property
End Class

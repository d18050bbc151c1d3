''' <summary>
''' Groups section-plot settings: sheet size, margins and clearances, a datum rounding step, and
''' axis scales that turn data values into sheet coordinates. The scale class keeps each scale as
''' set and derives a working factor equal to it divided by 1000, which xplot and yplot divide
''' offsets by; the factors start at zero, so scales must be set before plotting.
''' clsMySectionParamaters creates one instance of each part, and the band class exposes a default
''' height of 15 through its interface.
''' </summary>
Public Class clsMySectionPlotDrawingMetrics
    Public rowClearance As Double
    Public columnCLearance As Double
    Public leftMargin As Double
    Public rightMargin As Double
    Public bottomMargin As Double
    Public topMargin As Double
    Public sheetHeight As Double
    Public sheetWidth As Double
End Class

Public Class clsMySectionPlotScale0
    Private xScaleRAW As Double
    Private yScaleRAW As Double
    Private _xscale As Double
    Private _yscale As Double

    Public Property rawXScale() As Double
        Get
            Return xScaleRAW
        End Get
        Set(ByVal value As Double)
            xScaleRAW = value
            ' Example: a raw scale of 500 gives 0.5, so xplot places a value 10 units past the
            ' offset at origin plus 20.
            _xscale = value / 1000.0#
        End Set
    End Property
    Public Property rawYScale() As Double
        Get
            Return yScaleRAW
        End Get
        Set(ByVal value As Double)
            yScaleRAW = value
            _yscale = value / 1000.0#
        End Set
    End Property

    ReadOnly Property xscale()
        Get
            Return _xscale
        End Get
    End Property
    ReadOnly Property yscale()
        Get
            Return _yscale
        End Get
    End Property
    Public Function xplot(xval As Double, xoffset As Double, xplotorigin As Double) As Double
        Return xplotorigin + (xval - xoffset) / _xscale
    End Function
    Public Function yplot(yval As Double, yoffset As Double, yplotorigin As Double) As Double
        Return yplotorigin + (yval - yoffset) / _yscale
    End Function
End Class

Public Class clsMySectionPlotDatum
    Public datumRounding As Double = 1
End Class
Public Class clsMySectionParamaters
    Public scales As clsMySectionPlotScale0 = New clsMySectionPlotScale0
    Public datum As clsMySectionPlotDatum = New clsMySectionPlotDatum
    Public metrics As clsMySectionPlotDrawingMetrics = New clsMySectionPlotDrawingMetrics
End Class

Public Class clsMySectionPlotBand1
    Implements torriRia.IXsectPlot
    Public _bandHeight As Double = 15
    Public Property bandHeight() As Double Implements IXsectPlot.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property
End Class

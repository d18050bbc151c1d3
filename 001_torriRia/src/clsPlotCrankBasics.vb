''' <summary>
''' Holds the lengths and lower-left and lower-right positions of one plotted band.
''' clsPlotRegionForCranking keeps two of these records, one for the pipe drawing and one for the
''' text columns. Each property there forwards to one of the records, so setUpPlot must run before
''' any property is read or set. RightHandTextLength and slack are stored only on the pipe record.
''' </summary>
Public Class clsPlotCrankBasics
    Public scaledPlotLength As Double
    Public originalPlotLength As Double
    Public lowerLeftX As Double
    Public lowerRightX As Double
    Public RightHandTextLength As Double
    Public slack As Double
End Class

''' <summary>
''' Class for finding a plotting region for cranking for rawData plots
''' </summary>
''' <remarks></remarks>
Public Class clsPlotRegionForCranking

    Dim pipePlotting As clsPlotCrankBasics
    Dim textPlotting As clsPlotCrankBasics
    Public leftX As Double
    Public rightX As Double
    Public leftverticalText As Double
    Public rightVerticalText As Double
    Public centreText As Double
    Public xScale As Double

    Public Property RightHandTextLength() As Double
        Get
            Return pipePlotting.RightHandTextLength
        End Get
        Set(ByVal Value As Double)
            pipePlotting.RightHandTextLength = Value
        End Set
    End Property
    ''' <summary>
    ''' Replaces both records, so positions, slack or text length set earlier are lost. For example,
    ''' leftX 100, rightX 600 and xScale 2 give a pipe length of 250. originalPlotLength keeps that
    ''' starting value while scaledPlotLength can be changed through the properties.
    ''' </summary>
    Public Sub setUpPlot()

        pipePlotting = New clsPlotCrankBasics()
        textPlotting = New clsPlotCrankBasics()

        pipePlotting.scaledPlotLength = (rightX - leftX) / xScale
        pipePlotting.originalPlotLength = pipePlotting.scaledPlotLength

        ' The text length is the sum of the three text widths and does not depend on xScale.
        textPlotting.scaledPlotLength = leftverticalText + rightVerticalText + centreText
        textPlotting.originalPlotLength = textPlotting.scaledPlotLength

    End Sub

    Public Property plot_lowerLeftX() As Double
        Get
            Return pipePlotting.lowerLeftX
        End Get
        Set(ByVal value As Double)
            pipePlotting.lowerLeftX = value
        End Set
    End Property
    Public Property plot_lowerRightX() As Double
        Get
            Return pipePlotting.lowerRightX
        End Get
        Set(ByVal value As Double)
            pipePlotting.lowerRightX = value
        End Set
    End Property

    Public Property text_lowerLeftX() As Double
        Get
            Return textPlotting.lowerLeftX
        End Get
        Set(ByVal value As Double)
            textPlotting.lowerLeftX = value
        End Set
    End Property
    Public Property text_lowerRightX() As Double
        Get
            Return textPlotting.lowerRightX
        End Get
        Set(ByVal value As Double)
            textPlotting.lowerRightX = value
        End Set
    End Property

    Public Property text_scaledPlotLength() As Double
        Get
            Return textPlotting.scaledPlotLength
        End Get
        Set(ByVal value As Double)
            textPlotting.scaledPlotLength = value
        End Set
    End Property
    Public Property pipe_scaledPlotLength() As Double
        Get
            Return pipePlotting.scaledPlotLength
        End Get
        Set(ByVal value As Double)
            pipePlotting.scaledPlotLength = value
        End Set
    End Property
    Public Property slack() As Double
        Get
            Return pipePlotting.slack
        End Get
        Set(ByVal value As Double)
            pipePlotting.slack = value
        End Set
    End Property


End Class

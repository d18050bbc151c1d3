''' <summary>
''' A cross-section band's own plotting steps: heading, frame and data.
''' </summary>
Public Interface iBand
    Property bandHeight As Double
    Property HeadingTextWidthValue As Double
    ReadOnly Property plottingInBands As Boolean
    Property RowPositionBottom As Double
    Property RowPositionTop As Double
    Function bandVerticalTextHeight() As Double
    Sub computeHeadingTextWidth()
    Sub computeRowPositions()
    Sub setdefaultbandheight(bandHeight As Double)
End Interface

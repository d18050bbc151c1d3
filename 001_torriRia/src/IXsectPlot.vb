''' <summary>
''' A cross-section plot band.
''' </summary>
Public Interface IXsectPlot
    Property bandHeight As Double
End Interface

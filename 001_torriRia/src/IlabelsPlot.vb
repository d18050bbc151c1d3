''' <summary>
''' A label plot style that fills its items and computes derived values before plotting.
''' </summary>
Public Interface IlabelsPlot
    Sub computeDerivedValues()
    Sub fillStyleWithItems()
    Sub returnXYetc(ByRef xv As Double, ByRef Yv As Double, ByRef chainagev As Double, ByRef startBear As Double, ByRef dPlotStyle As clsPlotDrawAllItems)
End Interface

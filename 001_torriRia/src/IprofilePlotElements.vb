''' <summary>
''' A vertical-curve element plotted in a profile.
''' </summary>
Public Interface IprofilePlotElements
    Function endChainage() As Double
    Sub plot(plotSetting As clsFrmProfilePlotCommonData)
    Sub plotToSchematic(xscale As Double, xoffset As Double, cx1 As Double, cx2 As Double, lowery As Double, uppery As Double, textoffset As Double, plotobjects As clsMyObjectCollection, data As clsFrmProfVCSchematic25Data)
    Function startChainage() As Double
End Interface

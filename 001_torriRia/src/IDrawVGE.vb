''' <summary>
''' An item drawn in the vertical geometry editor view.
''' </summary>
Public Interface IDrawVGE
    ReadOnly Property identifier As clsIDStuff
    Sub computeTranslationAndScaling(scaling As clsVGEScaling, ByRef transx As Double, ByRef transy As Double, ByRef sx As Double, ByRef sy As Double)
    Sub draw(picVertPlot As subEyeShot.myViewPort, scaling As clsVGEScaling)
    Sub maxMin(minpt As clsXYPoint, maxpt As clsXYPoint, computeXmaxMin As Boolean)
    Sub translate(x As Double, y As Double, sx As Double, sy As Double)
End Interface

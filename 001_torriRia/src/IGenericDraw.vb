''' <summary>
''' A network that draws itself in the profile viewer over a chainage range.
''' </summary>
Public Interface IGenericDraw
    Sub draw(eyeShWR As clsEyeShotWrapper, fromChainage As Double, toChainage As Double, selectedPipeNo As Integer)
    Sub maxminProfile(fromchainage As Double, tochainage As Double, maxMin As clsMaxMinXY)
End Interface

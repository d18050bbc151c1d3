''' <summary>
''' A chainage on an alignment and the point it gives (used to measure chord deviation).
''' </summary>
Public Structure arcChordCalcTYPE
    Dim chain As Double
    Dim x As Double
    Dim y As Double
End Structure

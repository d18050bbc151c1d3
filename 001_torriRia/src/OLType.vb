''' <summary>
''' One point of a cross-section string: its offset from the centre line and its level.
''' </summary>
Public Structure OLType
    Dim offset As Double
    Dim level As Double
End Structure

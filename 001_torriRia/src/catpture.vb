''' <summary>
''' How a bench leg's rise is given (clsBenchLegs.useHt): legHt by its height; 0 is by width and
''' slope, as in the decision table items.
''' </summary>
Public Enum catpture
    legHt = 1
End Enum

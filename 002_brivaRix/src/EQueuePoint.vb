''' <summary>
''' Picks the first or the last point; values start at one.
''' </summary>
Public Enum EQueuePoint
    FirstPoint = 1
    LastPoint = 2
End Enum

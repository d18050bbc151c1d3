''' <summary>
''' Where an intersection falls on an item: start, finish, crossing or other.
''' </summary>
Public Enum EItemIntersection
    Other = 0
    StartingPoint = 1
    FinishingPoint = 2
    Intersection = 3
End Enum

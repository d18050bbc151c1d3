''' <summary>
''' Result kinds for an intersection test: a crossing or collinear overlap.
''' </summary>
Public Enum EIntersectionType
    Intersection = 1
    Collinear = 2
End Enum

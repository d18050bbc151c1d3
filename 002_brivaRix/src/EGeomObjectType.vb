''' <summary>
''' Kinds of geometric object reported by IGeometricObject.ObjectType: line, circle, arc.
''' </summary>
Public Enum EGeomObjectType
    Line = 1
    Circle = 2
    Arc = 3
End Enum

''' <summary>
''' Two-value label, Red zero and Blue one, held by IGeometricObject.Color.
''' </summary>
Public Enum ERedBlue
    Red = 0
    Blue = 1
End Enum

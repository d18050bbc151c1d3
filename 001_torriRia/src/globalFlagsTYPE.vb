''' <summary>
''' Flags and values the forms and picks hand back through gPb: whether a form was closed with
''' OK or is still being filled, the point picked, the surface chosen, where a form stood and how
''' strings are matched when ignored.
''' </summary>
Public Structure globalFlagsTYPE
    Dim okFromForm As Boolean
    Dim initialisingForm As Boolean
    Dim selectedpoint As Teigha.Geometry.Point3d
    Dim surfaceName As String
    Dim left_Renamed As Integer
    Dim top As Integer
    Dim ignoreMethod As String
End Structure

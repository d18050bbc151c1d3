Imports Teigha.DatabaseServices
Imports Teigha.Geometry
''' <summary>
''' A grip on one IP of an alignment polyline: which IP (m_index), the polyline (m_key), where the
''' grip started (m_original_point) and the IP's curve radius, so the alignment can be rebuilt
''' when the grip is dragged.
''' </summary>
Public Class myGripData
    Inherits GripData
    Public m_index As Integer
    Public m_key As ObjectId
    Public m_original_point As Point3d
    Public m_radius As Double
End Class

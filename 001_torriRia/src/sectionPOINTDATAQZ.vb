''' <summary>
''' The output points of one surface of a section, as the boundary-by-layer plot declares them.
''' Nothing reads a field of it yet.
''' </summary>
Public Class sectionPOINTDATAQZ
End Class

''' <summary>
''' Three point numbers, one per corner, identifying a triangle by point indices.
''' </summary>
Public Class clsDTMTriangle
    Public p1 As Integer
    Public p2 As Integer
    Public p3 As Integer
End Class

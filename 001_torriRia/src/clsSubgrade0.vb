Imports Teigha.Geometry
''' <summary>
''' One subgrade line of a cross section: its points as offset (x) and level (y), and the
''' section that places them in plan. point(i) is the i-th point in the world.
''' </summary>
Public Class clsSubgrade0
    Public points As New List(Of clsXYPoint)
    Public section As clsSection2

    Public Function point(ByVal i As Integer) As Point3d
        Dim x, y As Double
        section.computeXY(points(i).x, x, y)
        Return New Point3d(x, y, points(i).y)
    End Function

    ' The ends of the line; a top and a bottom line are asked for the same ends by their own names.
    Public Function leftPointTop() As Point3d
        Return point(0)
    End Function
    Public Function rightPointTop() As Point3d
        Return point(points.Count - 1)
    End Function
    Public Function leftPointBottom() As Point3d
        Return point(0)
    End Function
    Public Function rightPointBottom() As Point3d
        Return point(points.Count - 1)
    End Function
End Class

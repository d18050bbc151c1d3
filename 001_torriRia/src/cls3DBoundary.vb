' Builds a 2D outline point by point and turns it into a Point3dCollection at z = 0 for the CAD
' drawing. computeArea has to run after the points are added and `closed` is set. CompareTo, and
' therefore cls3DBoundaryList.sortByArea, orders outlines by the absolute value of `area`, which
' stays 0 until computeArea runs. The list class only holds outlines and sorts them.
Imports Teigha.Geometry
Imports BricscadDb
Imports rendaRo.modStandardRoutines

Public Class cls3DBoundary0
    Implements IComparable
    Public closed As Boolean
    Public area As Double
    ''' <summary>
    ''' Filled only through addAPoint, so neighbouring entries always differ by more than 0.001 in x
    ''' or y.
    ''' </summary>
    Private coords As List(Of clsXYPoint)
    Public polyline As AcadLWPolyline

    Public Sub New()
        coords = New List(Of clsXYPoint)
    End Sub

    ''' <summary>
    ''' A point is added only when x or y differs from the last point by more than 0.001.
    ''' Otherwise it is dropped.
    ''' </summary>
    Public Sub addAPoint(pt As clsXYPoint)
        If coords.Count = 0 Then
            coords.Add(pt)
        Else
            Dim i As Integer = coords.Count - 1
            ' Only the most recent point is checked, so a point matching an earlier, non-adjacent
            ' point is still added; this lets an outline return to its start point.
            If Math.Abs(pt.x - coords(i).x) > 0.001 OrElse Math.Abs(pt.y - coords(i).y) > 0.001 Then
                coords.Add(pt)
                Exit Sub
            End If
            i = 0
        End If

    End Sub

    ''' <summary>
    ''' Sorts by absolute area, smallest first, so the winding direction (the sign of area) does not
    ''' affect order; an object of another type makes DirectCast throw InvalidCastException.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        End If
        Dim b As cls3DBoundary0 = DirectCast(obj, cls3DBoundary0)
        If Math.Abs(area) < Math.Abs(b.area) Then
            Return -1
        ElseIf Math.Abs(area) > Math.Abs(b.area) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Public Function makepointscollection() As Point3dCollection
        Dim point3d As Point3d
        Dim pc As New Point3dCollection
        For Each pt As clsXYPoint In coords
            point3d = New Point3d(pt.x, pt.y, 0)
            pc.Add(point3d)
        Next
        Return pc
    End Function

    ''' <summary>
    ''' Throws ArgumentOutOfRangeException when no point has been added, because the index is then
    ''' -1.
    ''' </summary>
    Public Sub returnLastXYPoint(ByRef lastX As Object, ByRef lastY As Object)
        Dim i As Integer = coords.Count - 1
        lastX = coords(i).x
        lastY = coords(i).y
    End Sub

    Public Sub computeArea()
        'assume convex
        If closed Then
            area = 0
            ' Fan of triangles from coords(0), each adding a cross product; e.g. unit square
            ' (0,0),(1,0),(1,1),(0,1) gives 0, -1, -1, so area = -1, meaning anticlockwise points
            ' yield a negative area.
            For i = 1 To coords.Count - 1
                Dim j As Integer = i - 1
                Dim area1d As Double = (coords(j + 1).x - coords(0).x) * (coords(j).y - coords(0).y) - (coords(j).x - coords(0).x) * (coords(j + 1).y - coords(0).y)
                area += area1d
            Next
            area *= 0.5
        Else
            ' An open outline gets area 0, so it sorts ahead of or level with every closed one.
            area = 0
        End If

    End Sub
End Class

Public Class cls3DBoundaryList
    Public coordList As List(Of cls3DBoundary0)
    Public Sub New()
        coordList = New List(Of cls3DBoundary0)
    End Sub

    ''' <summary>
    ''' Uses cls3DBoundary0.CompareTo, ascending by absolute area; List.Sort is not stable, so
    ''' outlines with equal area may swap places.
    ''' </summary>
    Public Sub sortByArea()
        coordList.Sort()
    End Sub


End Class

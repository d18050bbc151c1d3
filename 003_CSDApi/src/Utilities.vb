Imports torriRia

''' <summary>
''' Builds terrain surfaces for other programs through the surface manager of the design library
''' (zdat.mysurface), so their surfaces are triangulated, saved and listed like its own.
''' </summary>
Public Class Utilities

    ''' <summary>
    ''' Makes or rebuilds the named surface from the points. A breakline joins two points by their
    ''' positions in the list; each segment adds its two end points and a breakline between them.
    ''' With checkPointUniqueness, a point at the easting and northing of an earlier one is dropped
    ''' and breaklines are moved onto the kept point. The style names the settings a new surface
    ''' gets, and roadName, when not blank, the road it is tied to.
    ''' </summary>
    Public Shared Sub CreateCSDSurface(roadName As String, surfaceName As String, points As List(Of BELVETECGeom.point),
                                       useCSDTriangulation As Boolean, firstSurface As Boolean, checkPointUniqueness As Boolean,
                                       style As String, segments As List(Of BELVETECGeom.segment),
                                       breaklines As List(Of BELVETECGeom.breakline), triangles As List(Of BELVETECGeom.triangle))
        Dim pts As New List(Of BELVETECGeom.point)(points)
        Dim lines As New List(Of BELVETECGeom.breakline)
        If breaklines IsNot Nothing Then lines.AddRange(breaklines)
        If segments IsNot Nothing Then
            For Each s As BELVETECGeom.segment In segments
                pts.Add(s.P0)
                pts.Add(s.P1)
                lines.Add(New BELVETECGeom.breakline(pts.Count - 2, pts.Count - 1))
            Next
        End If
        If checkPointUniqueness Then
            Dim kept As New List(Of BELVETECGeom.point)
            Dim firstAt As New Dictionary(Of String, Integer)
            Dim newIndex(pts.Count - 1) As Integer
            For i As Integer = 0 To pts.Count - 1
                Dim key As String = pts(i).X.ToString("R") & "," & pts(i).Y.ToString("R")
                If Not firstAt.ContainsKey(key) Then
                    firstAt.Add(key, kept.Count)
                    kept.Add(pts(i))
                End If
                newIndex(i) = firstAt(key)
            Next
            pts = kept
            For Each bl As BELVETECGeom.breakline In lines
                bl.V1 = newIndex(bl.V1)
                bl.V2 = newIndex(bl.V2)
            Next
        End If
        ' add keeps an existing surface and its settings, so the build below updates that surface.
        zdat.mysurface.add(surfaceName, style, roadName)
        zdat.mysurface.BELVETEC_BuildDTM(surfaceName, pts, True, firstSurface, useCSDTriangulation, If(lines.Count = 0, Nothing, lines), triangles)
    End Sub

End Class

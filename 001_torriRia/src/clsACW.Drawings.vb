Option Compare Text
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports NetTopologySuite.Geometries

''' <summary>
''' The members of clsACW that work on the drawing collection's locations and on the library's
''' polyline class.
''' </summary>
Partial Public Class clsACW

    ''' <summary>
    ''' The active drawing's full name split into folder, name and extension.
    ''' </summary>
    Public Shared Function drawingNameData() As clsDrawingLocation
        Dim draw As New clsDrawingLocation
        draw.fullPath = Application.DocumentManager.MdiActiveDocument.Name
        breakFileName(draw.fullPath, draw.path, draw.drawingName, draw.extension)
        Return draw
    End Function

    ''' <summary>
    ''' One closed outline around the borders of the parts of a multiline label: the outline of
    ''' their union, or of their convex hull where the parts do not touch. It takes the layer of the
    ''' last border.
    ''' </summary>
    Public Shared Function combinepoly(ByVal borders As List(Of clsAutocadPolyLine)) As clsAutocadPolyLine
        Dim factory As New GeometryFactory
        Dim parts As New List(Of Geometry)
        For Each b As clsAutocadPolyLine In borders
            Dim ring As New List(Of Coordinate)
            For Each p As Point2d In b.coords
                ring.Add(New Coordinate(p.X, p.Y))
            Next
            If Not ring(0).Equals2D(ring(ring.Count - 1)) Then ring.Add(ring(0))
            parts.Add(factory.CreatePolygon(ring.ToArray))
        Next
        Dim merged As Geometry = NetTopologySuite.Operation.Union.CascadedPolygonUnion.Union(parts)
        If Not TypeOf merged Is Polygon Then merged = merged.ConvexHull
        Dim outline As New clsAutocadPolyLine
        outline.polyLineLayer = borders(borders.Count - 1).polyLineLayer
        For Each c As Coordinate In CType(merged, Polygon).ExteriorRing.Coordinates
            outline.addNextPoint(c.X, c.Y)
        Next
        Return outline
    End Function
End Class

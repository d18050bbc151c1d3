' Subclasses Eyeshot's LinearPath so it compiles to an OpenGL display list of separate segments,
' pairing vertices 0–1, 2–3 and so on, instead of a connected polyline.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry

Imports OpenGL
Imports devDept.Eyeshot.Control

Public Class clsMyLinearPath
    Inherits LinearPath
    Public Sub New(ByVal another As LinearPath)
        MyBase.New(another)
    End Sub
    Public Overrides Sub Compile(pattern() As Single, patternLen As Single, layers As devDept.Eyeshot.LayerList, blocks As System.Collections.Generic.Dictionary(Of String, devDept.Eyeshot.Block))
        devDept.Eyeshot.ViewportLayout.GenListName(drawList)
        gl.NewList(drawList, &H1300)
        gl.Begin(&H1)
        ' Vertex i is drawn, then i is bumped to draw its partner, so with Next each pass advances
        ' by two; with 5 vertices the pairs are 0–1 and 2–3, and vertex 4 is dropped.
        For i = 0 To 2 * (Vertices.Length \ 2) - 1
            Vertices(i).DrawGL()
            i += 1
            Vertices(i).DrawGL()
        Next
        gl.[End]()
        gl.EndList()
    End Sub
End Class

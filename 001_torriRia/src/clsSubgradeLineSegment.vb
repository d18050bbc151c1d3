' Collects polygon edges as segments stored with x1 ≤ x2, taken from Vector2 points or a Vertices
' polygon. Edges whose x difference is under 0.0005 are dropped. addPoly adds each consecutive
' edge and then the closing edge.
Imports polygonTools.Common
Public Class clsSubgradeLineSegment0
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public Sub New()

    End Sub
End Class

Public Class clsSubgradeLineSegment1
    Public lines As List(Of clsSubgradeLineSegment0)

    Public Sub New()
        lines = New List(Of clsSubgradeLineSegment0)
    End Sub

    Public Sub addLine(p1 As Microsoft.Xna.Framework.Vector2, p2 As Microsoft.Xna.Framework.Vector2)
        If Math.Abs(p1.X - p2.X) < 0.0005 Then Exit Sub
        Dim newLine As New clsSubgradeLineSegment0
        If p1.X < p2.X Then
            newLine.x1 = p1.X
            newLine.y1 = p1.Y
            newLine.x2 = p2.X
            newLine.y2 = p2.Y

        Else
            newLine.x1 = p2.X
            newLine.y1 = p2.Y
            newLine.x2 = p1.X
            newLine.y2 = p1.Y
        End If
        lines.Add(newLine)
    End Sub

    Public Sub addPoly(poly As Vertices)
        For n = 0 To poly.Count - 2
            addLine(poly(n), poly(n + 1))
        Next n
        ' If the polygon already repeats its first vertex, this closing pair has zero length, so
        ' addLine drops it.
        If poly.Count > 0 Then addLine(poly(0), poly(poly.Count - 1))
    End Sub

End Class

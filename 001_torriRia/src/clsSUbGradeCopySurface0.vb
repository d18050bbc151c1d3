''' <summary>
''' Grows a polyline by chaining segments: addNextPt appends only p2 when p1 lies within 0.001 of
''' the last point, otherwise both ends if p1 carries lastLine, and returns whether it added
''' anything. poly must already hold a point.
''' </summary>
Public Class clsSUbGradeCopySurface0
    Public poly As New List(Of clsSubGradeCopySurfacePt)
    Public Function addNextPt(t As clsSubGrLine, lastLine As Integer) As Boolean
        Dim dx As Double
        Dim dy As Double

        dx = poly.Item(poly.Count - 1).x - t.p1.x
        If Math.Abs(dx) < 0.001 Then
            dy = poly.Item(poly.Count - 1).y - t.p1.y
            If Math.Abs(dy) < 0.001 Then
                poly.Add(t.p2)
                Return True
            End If
        End If

        If t.p1.lineNo = lastLine Then
            poly.Add(t.p1)
            poly.Add(t.p2)
            Return True
        Else
            Return False
        End If
    End Function
End Class

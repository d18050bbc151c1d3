Public Class clsVolLineSeg

    Public r1 As New clsXyzPoint
    Public r2 As New clsXyzPoint
    Public area1 As Double
    Public midHt As Double
    Public area2 As Double
    Public sliceNum As Integer      'need this initialised to negative number
    'so it is easy to test whether it has been set or not

    Public Sub calcareas(nextseg As clsVolLineSeg)

        ' The strip between this segment and nextseg is split into two triangles. Absolute values
        ' make the result independent of vertex order.
        area1 = Math.Abs(area(r1, r2, nextseg.r1))
        area2 = Math.Abs(area(nextseg.r1, nextseg.r2, r2))

    End Sub


    ''' <summary>
    ''' Trapezoid sum of the signed plan area; the sign follows the vertex order. Example: (0,0),
    ''' (1,0), (0,1) gives -0.5. When all x values are equal it returns 0 directly.
    ''' </summary>
    Public Function area(p1 As clsXyzPoint, p2 As clsXyzPoint, p3 As clsXyzPoint) As Double

        Dim delx1 As Double
        Dim delx2 As Double
        Dim delx3 As Double

        delx1 = p2.x - p1.x
        delx2 = p3.x - p2.x
        delx3 = p1.x - p3.x

        If delx1 = 0 Then
            If delx2 = 0 Then
                If delx3 = 0 Then Return 0.0
            End If
        End If

        area = 0.5 * (delx1 * (p2.y + p1.y) + delx2 * (p3.y + p2.y) + delx3 * (p1.y + p3.y))

    End Function

End Class

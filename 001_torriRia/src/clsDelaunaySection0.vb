''' <summary>
''' Stores a 3D segment tagged with its triangle and side; intercept maps both ends into a profile
''' plane of distance from a start point against level, then intersects that with a given line.
''' </summary>
Public Class clsDelaunaySection0
    Public x1 As Double
    Public y1 As Double
    Public z1 As Double
    Public x2 As Double
    Public y2 As Double
    Public z2 As Double
    Public triNum As Integer
    Public sideNum As Integer
    Public code As String = ""
    Public isVisible As Boolean
    '-----------------------------------------------------------------------------------------------
    Public Function intercept(startx As Double, starty As Double, interx1 As Double, intery1 As Double, interx2 As Double, intery2 As Double, ByRef x5Off As Double, ByRef y5Lev As Double) As Boolean
        ' Each endpoint becomes an (offset, level) pair, the offset being its distance from the
        ' start point.
        Dim distx As Double = myUtility.distance(startx, starty, x1, y1)
        Dim levz1 As Double = z1
        Dim disty As Double = myUtility.distance(startx, starty, x2, y2)
        Dim levz2 As Double = z2

        Dim found As Boolean
        Dim xoff As Double
        Dim ylev As Double
        ' The line passed in must already be in offset-and-level units, not plan coordinates.
        If myUtility.LineIntersectPts(interx1, intery1, interx2, intery2, distx, levz1, disty, levz2, xoff, ylev, False, 0) = True Then
            found = True
            x5Off = xoff
            y5Lev = ylev
        Else
            found = False
        End If
        Return found
    End Function
    '-----------------------------------------------------------------------------------------------

End Class

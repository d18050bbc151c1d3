Option Strict Off
Option Explicit On

''' <summary>
''' Cohen–Sutherland line clipping against an axis-aligned window. The window limits are set only by
''' the constructors and never change afterwards.
''' </summary>
Public Class clsClip
    ''' <summary>
    ''' Outcode bits. A point can carry one x bit and one y bit at once, e.g. left plus top gives 9.
    ''' </summary>
    Const LeftV As Integer = 1
    Const RightV As Integer = 2
    Const BottomV As Integer = 4
    Const TopV As Integer = 8

    Dim screenMinY As Double
    Dim screenMaxY As Double
    Dim screenMinx As Double
    Dim screenMaxx As Double
    Dim xOffset As Double

    Public Function clip(p1 As Teigha.Geometry.Point2d, p2 As Teigha.Geometry.Point2d, ByRef Xl1 As Double, ByRef Yl1 As Double, ByRef Xl2 As Double, ByRef Yl2 As Double) As Boolean

        Dim c1 As Byte
        Dim c2 As Byte
        Dim c As Byte

        Dim x As Double
        Dim y As Double
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        x1 = p1.X
        y1 = p1.Y
        x2 = p2.X
        y2 = p2.Y

        ' A y limit above 1E+29 comes only from the x-only constructor. That window was shifted to
        ' centre on zero, so the points are shifted by xOffset here and shifted back before
        ' returning.
        If screenMaxY > 1.0E+29 Then
            x1 = x1 - xOffset
            x2 = x2 - xOffset
        End If

        code(x1, y1, c1)                 '*** get outcode (used as a bit field)
        code(x2, y2, c2)

        Do While (c1 <> 0) Or (c2 <> 0)   '*** both 0 means we are done (trivial accept)
            ' Both ends lie outside the same edge, so the segment cannot cross the window. The
            ' ByRef outputs are left untouched.
            If (c1 And c2) Then
                clip = False
                Exit Function
            End If
            c = c1
            If c = 0 Then c = c2          '*** isolate the first outcode bit set

            ' A bit set for one end only means the two coordinates on that axis differ, so these
            ' divisions never divide by zero. When x and y bits are both set, the y branch runs
            ' last and its point wins; the next pass recomputes the outcode.
            If (c And LeftV) Then               'clip x = left
                y = y1 + (y2 - y1) * (screenMinx - x1) / (x2 - x1)
                x = screenMinx
            End If
            If (c And RightV) Then           'clip x = right
                y = y1 + (y2 - y1) * (screenMaxx - x1) / (x2 - x1)
                x = screenMaxx
            End If
            If (c And BottomV) Then          'clip y = bottom
                x = x1 + (x2 - x1) * (screenMinY - y1) / (y2 - y1)
                y = screenMinY
            End If
            If (c And TopV) Then             'clip y = top
                x = x1 + (x2 - x1) * (screenMaxY - y1) / (y2 - y1)
                y = screenMaxY
            End If
            ' c1 and c2 are equal only when both are zero, so exactly one end moves per pass.
            ' Example: New(10, 5) with (0,0)-(20,0) moves the second end to (10,0).
            If c = c1 Then
                x1 = x    'modify x1 and y1 if C was the first
                y1 = y     '  element of the outcode.  If
                code(x, y, c1) 'it is the second element of
            End If        '  the outcode, modify x2 and y2 and
            If c = c2 Then
                x2 = x    'get the new outcode
                y2 = y
                code(x, y, c2)
            End If
        Loop

        Xl1 = x1
        Yl1 = y1
        Xl2 = x2
        Yl2 = y2
        If screenMaxY > 1.0E+29 Then
            Xl1 = Xl1 + xOffset
            Xl2 = Xl2 + xOffset
        End If
        clip = True
    End Function
    ''' <summary>
    ''' Same algorithm as the Point2d overload; the two bodies must stay in step.
    ''' </summary>
    Public Function clip(p1 As clsXYPoint, p2 As clsXYPoint, ByRef Xl1 As Double, ByRef Yl1 As Double, ByRef Xl2 As Double, ByRef Yl2 As Double) As Boolean

        Dim c1 As Byte
        Dim c2 As Byte
        Dim c As Byte

        Dim x As Double
        Dim y As Double
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        x1 = p1.x
        y1 = p1.y
        x2 = p2.x
        y2 = p2.y

        If screenMaxY > 1.0E+29 Then
            x1 = x1 - xOffset
            x2 = x2 - xOffset
        End If

        code(x1, y1, c1)                 '*** get outcode (used as a bit field)
        code(x2, y2, c2)

        Do While (c1 <> 0) Or (c2 <> 0)   '*** both 0 means we are done (trivial accept)
            If (c1 And c2) Then
                clip = False
                Exit Function
            End If
            c = c1
            If c = 0 Then c = c2          '*** isolate the first outcode bit set

            If (c And LeftV) Then               'clip x = left
                y = y1 + (y2 - y1) * (screenMinx - x1) / (x2 - x1)
                x = screenMinx
            End If
            If (c And RightV) Then           'clip x = right
                y = y1 + (y2 - y1) * (screenMaxx - x1) / (x2 - x1)
                x = screenMaxx
            End If
            If (c And BottomV) Then          'clip y = bottom
                x = x1 + (x2 - x1) * (screenMinY - y1) / (y2 - y1)
                y = screenMinY
            End If
            If (c And TopV) Then             'clip y = top
                x = x1 + (x2 - x1) * (screenMaxY - y1) / (y2 - y1)
                y = screenMaxY
            End If
            If c = c1 Then
                x1 = x    'modify x1 and y1 if C was the first
                y1 = y     '  element of the outcode.  If
                code(x, y, c1) 'it is the second element of
            End If        '  the outcode, modify x2 and y2 and
            If c = c2 Then
                x2 = x    'get the new outcode
                y2 = y
                code(x, y, c2)
            End If
        Loop

        Xl1 = x1
        Yl1 = y1
        Xl2 = x2
        Yl2 = y2
        If screenMaxY > 1.0E+29 Then
            Xl1 = Xl1 + xOffset
            Xl2 = Xl2 + xOffset
        End If
        clip = True
    End Function

    ''' <summary>
    ''' Points exactly on an edge get no bit, since the comparisons are strict.
    ''' </summary>
    Private Sub code(ByVal x As Double,
                                ByVal y As Double, ByRef c As Byte)
        '----------------------------------------------------------------------------
        ' code (x, y);
        ' double x, y;
        ' returns:   vector line bit-fielded outcode, based on whether the
        '            coordinate is left, right, below or above the clip rectangle
        '----------------------------------------------------------------------------

        c = 0
        If x < screenMinx Then
            c = LeftV
        ElseIf x > screenMaxx Then
            c = RightV
        End If
        If y < screenMinY Then
            c += BottomV
        ElseIf y > screenMaxY Then
            c += TopV
        End If
    End Sub
    ''' <summary>
    ''' The window is centred on the origin: x from -halfx to halfx, y from -halfy to halfy.
    ''' </summary>
    Public Sub New(ByVal halfx As Double, halfy As Double)
        screenMaxx = halfx
        screenMinx = -halfx
        screenMaxY = halfy
        screenMinY = -halfy
        xOffset = 0.0#
    End Sub
    ''' <summary>
    ''' Clips in x only. Example: 100 and 120 give xOffset 110 and limits -10 to 10. The y limits of
    ''' ±1E+30 keep every y inside and mark this mode for clip.
    ''' </summary>
    Public Sub New(ByVal x1 As Double, x2 As Double, noY As Boolean)
        screenMaxx = Math.Max(x1, x2)
        screenMinx = Math.Min(x1, x2)
        xOffset = (screenMaxx + screenMinx) * 0.5
        screenMaxx -= xOffset
        screenMinx -= xOffset
        screenMaxY = 1.0E+30
        screenMinY = -1.0E+30
    End Sub
End Class

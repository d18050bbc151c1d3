''' <summary>
''' Stores a polygon of clsSubGradeCopySurfacePt vertices with a cached bounding box and answers
''' point-in-polygon, on-edge and area queries. It also defines the point and two-point line types
''' that go with it. Vertices sit at indexes 1 to counter, and index 0 is not read by the polygon
''' tests. addPoly adopts the caller's array by reference, sets counter to its upper bound and
''' widens the box to cover the vertices. InPoly rejects points outside the box before counting edge
''' crossings. The box starts at ±1e30 so that the first vertex always replaces these values.
''' </summary>
Public Class clsSubGradeCopySurfacePoly
    Public XMax As Double    'the max limits of in bounds routine
    Public Xmin As Double
    Public YMin As Double
    Public YMax As Double
    Public zmin As Double
    Public zmax As Double

    ''' <summary>
    ''' counter is the index of the last vertex. The edge loops run from 2 to counter, testing the
    ''' edge from vertex-1 to vertex.
    ''' </summary>
    Private counter As Integer

    Private Poly() As clsSubGradeCopySurfacePt

    ''' <summary>
    ''' ReDim gives number+1 slots (0 to number) and resets the bounds. It does not change counter.
    ''' </summary>
    Public Sub setSize(ByRef number As Integer)
        ReDim Poly(number)
        XMax = -1.0E+30
        YMax = -1.0E+30
        zmax = -1.0E+30
        zmin = 1.0E+30
        Xmin = 1.0E+30
        YMin = 1.0E+30

    End Sub

    Private Sub Class_Initialize_Renamed()
        XMax = -1.0E+30
        YMax = -1.0E+30

        Xmin = 1.0E+30
        YMin = 1.0E+30
        zmax = -1.0E+30
        zmin = 1.0E+30
        counter = 0
        ReDim Poly(0)

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()

    End Sub

    Public Sub HowManyPoints(ByRef number As Integer)
        number = counter

    End Sub

    ''' <summary>
    ''' Results come back through the ByRef arguments. zmin and zmax are not updated by addPoly, so
    ''' they keep their ±1e30 starting values unless a caller assigns them.
    ''' </summary>
    Public Sub Bounds(ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double)
        x1 = Xmin      'bottom left off screen corner
        y1 = YMin      'extract the polygon limits for a coarse screen

        z1 = zmin       'bottom left lowerst point in polygon
        x2 = XMax   'top right off screen corner
        y2 = YMax
        z2 = zmax       'top left highest point in polygon

    End Sub

    ''' <summary>
    ''' tolerance widens the box on every side, and points exactly on an edge count as inside. For
    ''' example, with XMax 10 and tolerance 0.5, x 10.4 passes and x 10.6 fails.
    ''' </summary>
    Public Function InBounds(ByRef x As Double, ByRef y As Double, Optional ByRef tolerance As Double = 0) As Boolean
        InBounds = False
        If x > XMax + tolerance Then Exit Function
        If x < Xmin - tolerance Then Exit Function
        If y > YMax + tolerance Then Exit Function
        If y < YMin - tolerance Then Exit Function
        InBounds = True

    End Function

    ''' <summary>
    ''' Only edges vertex-1 to vertex are tested, so the closing edge is included only when the last
    ''' vertex repeats the first. A point found on an edge returns True through the early exits,
    ''' because InPoly is already set to True.
    ''' </summary>
    Public Function InPoly(ByRef x As Double, ByRef y As Double) As Boolean
        Dim vertex As Integer, count As Integer
        Dim total As Integer
        InPoly = False
        If Not InBounds(x, y) Then Exit Function
        InPoly = True
        count = 0
        For vertex = 2 To counter
            total = 0                                  'total starts a 0 for every loop run
            ' The sign is -1 when the point's y lies outside this edge's y range, so the edge is
            ' skipped. It is 0 when y equals an endpoint's y, and 1 when y lies strictly between
            ' the endpoints.
            Select Case Math.Sign((Poly(vertex - 1).y - y) * (y - Poly(vertex).y))
                Case -1 ' Point is not between vertex.y and vertex - 1.y rays
                    Continue For
                Case 0  'y is equal either to vertex or vertex - 1. For both situations:
                    ' When the ray passes through a vertex, the edge scores +1 or -1 instead of 2,
                    ' depending on the edge's direction. An edge ending there from below scores +1
                    ' (-1 then +2), and an edge starting there going down scores -1 (-3 then +2).
                    ' A vertex the boundary passes straight through therefore sums to 2, one full
                    ' crossing, while a peak sums to 0.
                    Select Case Math.Sign(Poly(vertex - 1).y - Poly(vertex).y)
                        Case 1
                            total = total - 2
                            total = total - 1
                        Case 0 ' Segment is parallel to y
                            Select Case Math.Sign((Poly(vertex - 1).x - x) * (x - Poly(vertex).x))
                                Case -1
                                    Continue For
                                Case 0, 1 ' Point is on the segment
                                    Exit Function
                            End Select
                        Case -1
                            total = total - 1
                    End Select
                Case 1

            End Select
            total = total + 2
            ' By this point the edge's y values always differ, so the division is safe. The sign
            ' says whether the edge meets the horizontal line through the point to the right of x
            ' (1), at x (0, on the boundary), or to the left (-1).
            Select Case Math.Sign((y - Poly(vertex - 1).y) * (Poly(vertex).x - Poly(vertex - 1).x) / (Poly(vertex).y - Poly(vertex - 1).y) + Poly(vertex - 1).x - x)
                Case -1
                Case 0
                    Exit Function
                Case 1
                    count = count + total
            End Select

        Next

        ' This tests count mod 4 = 0. Each full crossing adds 2, so one crossing (count 2) is
        ' inside and two crossings (count 4) are outside.
        If (Fix(count / 4) * 4 = count) Then
            InPoly = False
        Else
            InPoly = True
        End If

    End Function

    ''' <summary>
    ''' This is a shoelace sum over triangles fanned from Poly(1), running to UBound(Poly) rather
    ''' than counter. With this term order, the square (0,0),(1,0),(1,1),(0,1) gives -1:
    ''' anticlockwise polygons come out negative.
    ''' </summary>
    Public Function area() As Double
        Dim area_Renamed As Double
        Dim holder As Double
        Dim lop As Integer
        Dim running As Integer
        area_Renamed = 0
        For lop = 2 To UBound(Poly)
            running = lop - 1
            holder = (Poly(running + 1).x - Poly(1).x) * (Poly(running).y - Poly(1).y)
            holder = holder - ((Poly(running).x - Poly(1).x) * (Poly(running + 1).y - Poly(1).y))
            area_Renamed = area_Renamed + holder
        Next
        area_Renamed = 0.5 * area_Renamed
        area = area_Renamed

    End Function

    ''' <summary>
    ''' A vertex within 0.0001 counts as on the side. Otherwise the point counts when qDistAlong
    ''' returns an ang under 0.0005 in magnitude and a dist strictly between 0 and t.
    ''' </summary>
    Public Function onPolySide(ByVal x As Double, ByVal y As Double) As Boolean
        Dim t As Double, ang As Double, dist As Double
        For r As Integer = 2 To counter
            t = 0
            If theSamePoint(x, y, Poly(r - 1).x, Poly(r - 1).y) Then
                Return True
            Else
                If theSamePoint(x, y, Poly(r).x, Poly(r).y) Then
                    Return True
                Else
                    qDistAlong(Poly(r - 1).x, Poly(r - 1).y, Poly(r).x, Poly(r).y, x, y, t, dist, ang)
                    If Math.Abs(ang) < 0.0005 Then
                        If dist > 0.0 And dist < t Then
                            Return True
                        End If
                    End If
                End If
            End If
        Next r
        Return False
    End Function

    ''' <summary>
    ''' The tolerance is a square, 0.0001 in x and in y separately, not a radius.
    ''' </summary>
    Private Function theSamePoint(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Boolean
        If Math.Abs(x1 - x2) < 0.0001 And Math.Abs(y1 - y2) < 0.0001 Then Return True Else Return False
    End Function

    Public Sub addPoly(testPoly() As clsSubGradeCopySurfacePt)
        Dim r As Integer
        ' Arrays are reference types, so later changes to testPoly show up here. The bounds are
        ' merged with the current values rather than reset, so they only grow until setSize is
        ' called.
        Poly = testPoly
        counter = UBound(Poly)
        For r = 1 To counter
            Xmin = Math.Min(Poly(r).x, Xmin)
            YMin = Math.Min(Poly(r).y, YMin)
            XMax = Math.Max(Poly(r).x, XMax)
            YMax = Math.Max(Poly(r).y, YMax)
        Next r
    End Sub
End Class
Public Class clsSubGradeCopySurfacePt
    Implements IComparable
    Public x As Double
    Public y As Double
    Public dist As Double
    Public lineNo As Integer
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Only x and y are copied. dist and lineNo stay at 0.
    ''' </summary>
    Public Sub New(aPt As clsSubGradeCopySurfacePt)
        x = aPt.x
        y = aPt.y
    End Sub
    Public Sub New(xx As Double, yy As Double)
        x = xx
        y = yy
    End Sub
    ''' <summary>
    ''' Ordering uses dist alone, so sorting a list arranges points by dist. Nothing sorts after any
    ''' point, and an object of another type makes CType throw.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim a As clsSubGradeCopySurfacePt = CType(obj, clsSubGradeCopySurfacePt)
        If Me.dist < a.dist Then
            Return -1
        ElseIf Me.dist = a.dist Then
            Return 0
        Else
            Return 1
        End If
    End Function

End Class
Public Class clsSubGrLine
    Public p1 As clsSubGradeCopySurfacePt
    Public p2 As clsSubGradeCopySurfacePt
    Public Sub New()
        p1 = New clsSubGradeCopySurfacePt()
        p2 = New clsSubGradeCopySurfacePt()
    End Sub

End Class

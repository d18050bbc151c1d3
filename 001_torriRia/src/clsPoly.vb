''' <summary>
''' Stores a polygon as a 1-based array of points with a running bounding box and answers geometric
''' questions about it. Points go in through setSize with AddPoints, the list overload of AddPoints,
''' or AddPointsUnstable; counter is the index of the last stored point, and slot 0 is never filled.
''' forceClose appends a copy of the first point when the ends differ. returnPointList, InPoly, area
''' and onPolySide all walk consecutive pairs from 1 to counter. The bounds start at ±1E30, so the
''' first point added sets them.
''' </summary>
<Serializable()> Public Class clsPoly

    Private XMax As Double
    Private Xmin As Double
    Private YMin As Double
    Private YMax As Double
    Private zmin As Double
    Private zmax As Double

    Private Structure PointTYPE
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim tag As String
    End Structure
    Public counter As Int32
    Private Poly() As PointTYPE
    Private pointList As List(Of clsXYPoint)
    ''' <summary>
    ''' Discards the stored points and resets the bounds, but leaves counter as it was.
    ''' </summary>
    Public Sub setSize(ByRef number As Int32)
        ReDim Poly(number)
        XMax = -1.0E+30
        YMax = -1.0E+30
        zmax = -1.0E+30
        zmin = 1.0E+30
        Xmin = 1.0E+30
        YMin = 1.0E+30
    End Sub
    '   methods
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
    ''' <summary>
    ''' Built once and cached. The first call closes the polygon in place and copies x and y of
    ''' points 1 to counter, so points added later do not appear in the list.
    ''' </summary>
    Public Function returnPointList() As List(Of clsXYPoint)
        If pointList Is Nothing Then
            pointList = New List(Of clsXYPoint)
            forceClose()
            For i As Integer = 1 To counter
                Dim apoint As New clsXYPoint
                apoint.x = Poly(i).x
                apoint.y = Poly(i).y
                pointList.Add(apoint)
            Next
        End If
        Return pointList
    End Function

    ''' <summary>
    ''' Needs at least one point. If the last point is within 0.0001 of the first in both x and y,
    ''' nothing changes; otherwise a full copy of the first point is appended, so an open square of
    ''' four corners ends with counter 5.
    ''' </summary>
    Public Sub forceClose()
        '   dont want to assume that z has a height bigger
        '   than z at the point zero has.
        Dim kcontrl As Double

        kcontrl = Math.Abs(Poly(1).x - Poly(counter).x)

        If kcontrl < 0.0001 Then
            kcontrl = Math.Abs(Poly(1).y - Poly(counter).y)
            If kcontrl < 0.0001 Then
                Exit Sub
            End If
        End If

        counter = counter + 1

        If counter > UBound(Poly) Then
            ReDim Preserve Poly(counter + 20)
        End If

        Poly(counter).x = Poly(1).x
        Poly(counter).y = Poly(1).y
        Poly(counter).z = Poly(1).z
        Poly(counter).tag = Poly(1).tag
    End Sub
    ''' <summary>
    ''' Replaces all points with x and y from the list, leaving z and tag empty. The x and y bounds
    ''' are widened rather than reset, and the z range is untouched.
    ''' </summary>
    Public Sub AddPoints(ByVal pts As List(Of clsPolyGeometryIP))
        ReDim Poly(pts.Count)
        counter = 0
        For Each pt In pts
            counter += 1
            With Poly(counter)
                .x = pt.x
                .y = pt.y
            End With
            If pt.x > XMax Then XMax = pt.x
            If pt.x < Xmin Then Xmin = pt.x
            If pt.y > YMax Then YMax = pt.y
            If pt.y < YMin Then YMin = pt.y
        Next
    End Sub
    Public Sub AddPoints(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef tag As String)
        counter = counter + 1

        If counter > UBound(Poly) Then
            ReDim Preserve Poly(counter + 20)
        End If

        With Poly(counter)
            .x = x
            .y = y
            .z = z
            .tag = tag
        End With
        If x > XMax Then
            XMax = x
        End If
        If x < Xmin Then
            Xmin = x
        End If
        If y > YMax Then
            YMax = y
        End If
        If y < YMin Then
            YMin = y
        End If
        If z > zmax Then
            zmax = z
        End If
        If z < zmin Then
            zmin = z
        End If
    End Sub

    ''' <summary>
    ''' Takes x and y only and drops a point within 0.001 of the previous one in both axes, so a run
    ''' of duplicates keeps one copy.
    ''' </summary>
    Public Sub AddPointsUnstable(ByRef x As Double, ByRef y As Double)
        If counter + 1 > UBound(Poly) Then
            ReDim Preserve Poly(counter + 20)
        End If
        If counter = 0 Then
            counter = counter + 1

            With Poly(counter)
                .x = x
                .y = y
            End With
        Else
            If (Math.Abs(x - Poly(counter).x) < 0.001) Then
                If (Math.Abs(y - Poly(counter).y) < 0.001) Then
                    Exit Sub
                End If
            End If


            counter = counter + 1

            With Poly(counter)
                .x = x
                .y = y
            End With
        End If
        If x > XMax Then
            XMax = x
        End If
        If x < Xmin Then
            Xmin = x
        End If
        If y > YMax Then
            YMax = y
        End If
        If y < YMin Then
            YMin = y
        End If

    End Sub

    Public Sub HowManyPoints(ByRef number As Int32)
        number = counter
    End Sub

    Public Sub Bounds(ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double)
        x1 = Xmin
        y1 = YMin
        z1 = zmin
        x2 = XMax
        y2 = YMax
        z2 = zmax
    End Sub

    ''' <summary>
    ''' Bounding-box test only; tolerance widens the box on all four sides.
    ''' </summary>
    Public Function InBounds(ByRef x As Double, ByRef y As Double, Optional ByRef tolerance As Double = 0) As Boolean
        InBounds = False

        If (x > XMax + tolerance) Then
            Exit Function
        End If
        If (x < Xmin - tolerance) Then
            Exit Function
        End If
        If (y > YMax + tolerance) Then
            Exit Function
        End If
        If (y < YMin - tolerance) Then
            Exit Function
        End If
        InBounds = True

    End Function
    ''' <summary>
    ''' Counts crossings of a ray from the point toward +x, testing only edges between consecutive
    ''' stored points, so the closing edge counts only if the last point repeats the first. A full
    ''' crossing adds 2 to hits and an edge end on the ray adds 1 or -1. A vertex the boundary
    ''' passes through therefore adds 1+1 = 2, and one it turns back at adds 1-1 = 0. A point on an
    ''' edge returns True.
    ''' </summary>
    Public Function InPoly(ByRef x As Double, ByRef y As Double) As Boolean

        InPoly = False
        If Not InBounds(x, y) Then Return False

        InPoly = True

        Dim ycal As Double
        Dim kcontrol As Double
        ' Shadows the field and holds the weight of the current edge; Me.counter is still the
        ' point count.
        Dim counter As Int32
        Dim hits As Int32
        kcontrol = 0
        hits = 0
        For i = 2 To Me.counter
            counter = 0
            '       this just works out if the two points of the line
            '       are either side of the y tolerance point line
            '       fix the potential situation where a horizontal line lies
            '       at the same points as this y value
            kcontrol = (Poly(i - 1).y - y) * (y - Poly(i).y)

            Select Case Math.Sign(kcontrol)
                Case -1
                    Continue For

                Case 1
                    counter = counter + 2

                Case 0

                    kcontrol = Poly(i - 1).y - Poly(i).y
                    Select Case Math.Sign(kcontrol)
                        Case -1
                            counter = counter + 1

                        Case 1
                            counter = counter - 1

                        Case 0
                            '   this line is horizontal at this y value
                            '   so do the x test on its two ends
                            kcontrol = Math.Sign((Poly(i - 1).x - x) * (x - Poly(i).x))
                            If kcontrol <> -1 Then Return True
                            Continue For

                    End Select

            End Select

            '       so now we know the y thing is above or below
            '       both points in this line
            '       now start working out the
            '       exact y value for our line at the same x value of our 
            '       y tolerance point
            ycal = (y - Poly(i - 1).y) * (Poly(i).x - Poly(i - 1).x) / (Poly(i).y - Poly(i - 1).y)
            ycal = ycal + Poly(i - 1).x
            '       work out which side of the line the point lay

            Select Case Math.Sign(ycal - x)
                Case -1
                    Continue For
                Case 0
                    Return True
                Case 1

            End Select
            hits += counter
        Next

        ' One full crossing gives hits of 2, which means inside; any multiple of 4 means outside.
        If Fix(hits / 4) * 4 = hits Then
            InPoly = False
            '       even hits the polygon so count as outside it
        Else
            InPoly = True

        End If
    End Function

    ''' <summary>
    ''' Sums cross products fanned from point 1 and halves the total, giving a signed result. The
    ''' square (0,0), (1,0), (1,1), (0,1) gives -1, and the reverse order gives 1. A closing point
    ''' equal to the first adds nothing.
    ''' </summary>
    Public Function area() As Double
        area = 0
        Dim i, counter As Int32
        Dim areacounter As Double
        For i = 2 To Me.counter
            counter = i - 1
            areacounter = ((Poly(counter + 1).x - Poly(1).x) _
                            * (Poly(counter).y - Poly(1).y) _
                            - (Poly(counter).x - Poly(1).x) _
                            * (Poly(counter + 1).y - Poly(1).y))
            area = area + areacounter
        Next
        area = area * 0.5
    End Function

    ''' <summary>
    ''' True when the point is within 0.0001 of a vertex, or when for some edge qDistAlong gives a
    ''' plineY of magnitude under 0.0005 and a plineX strictly between 0 and plineD.
    ''' </summary>
    Public Function onPolySide(ByVal x As Double, y As Double) As Boolean
        Dim plineD As Double
        Dim plineX As Double
        Dim plineY As Double


        For i = 2 To counter
            plineD = 0
            If theSamePoint(x, y, Poly(i - 1).x, Poly(i - 1).y) = True Then Return True
            If theSamePoint(x, y, Poly(i).x, Poly(i).y) = True Then Return True

            qDistAlong(Poly(i - 1).x, Poly(i - 1).y, Poly(i).x, Poly(i).y, x, y, plineD, plineX, plineY)
            If Math.Abs(plineY) < 0.0005 Then
                If plineX > 0 And plineX < plineD Then Return True

            End If

        Next


        Return False

    End Function
    Private Function theSamePoint(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Boolean
        If Math.Abs(x1 - x2) < 0.0001 And Math.Abs(y1 - y2) < 0.0001 Then Return True
        Return False
    End Function
End Class

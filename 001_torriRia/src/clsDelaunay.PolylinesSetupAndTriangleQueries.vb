' Loads polyline vertices into the surface's shared 1-based point arrays and turns each
' consecutive pair into a breakline segment, then offers queries over the triangle table. That
' table holds vertex numbers in v and edge pointers in E, counted by NumTri. The addPoly overloads
' and resetArrays set the state that triangulation code reads: x, y, z, code, polyBreak and
' lastPtInBreakline, with nPoints as the last filled slot and slot 0 unused. Triangle queries skip
' entries flagged in deletedINT or hidden by triangleIsVisible, and geometric helpers derive
' interior points, midpoints, incircles, signed areas and average heights from the three vertex
' numbers. ScootTriangle searches the triangles round one point for a segment to a second point,
' and computeVolumes splits one triangle into cut and fill pieces against a reference surface.
' Option Compare Text makes every string equality test here case-insensitive.
Option Compare Text

Imports torriRia.modBreaklineRoutines
Imports torriRia.modDelaunayRoutines
Imports torriRia.modexportDXF
Imports torriRia.modImplement
Imports torriRia.modPointOrderingRoutines
Imports torriRia.modStandardRoutines
Imports torriRia.modBelvetecRoutines

Partial Public Class clsDelaunay

    ''' <summary>
    ''' NetTopologySuite's STRtree cannot take further inserts once it has been built or queried, so
    ''' every polygon must be added before the first query.
    ''' </summary>
    Public BELVETECStrTree As New NetTopologySuite.Index.Strtree.STRtree(Of NetTopologySuite.Geometries.Polygon)
    Public BELVETECStrTreeBuilt As Boolean = False
    Public isBELVETECSurface As Boolean = False

    Private drawswaps As Boolean = False

    Private guardPts(4) As Integer

    '1 7 2005 have got something working
    '12 7 2005 adding points properly in part 1
    Public Function addPoly(ByRef xyz As List(Of sectionTYPEQZ), ByVal label As String) As Boolean

        ' Fewer than two points cannot form a segment, so the list is ignored and the function
        ' returns its default False. Otherwise each vertex is appended after the current nPoints
        ' and each consecutive pair becomes a polyBreak segment. Example: with nPoints 0 and three
        ' vertices, points 1, 2 and 3 are stored, segments (1,2) and (2,3) are added, and 3 is
        ' appended to lastPtInBreakline.
        If Not (xyz.Count > 1) Then Exit Function

        If InStr(label, "DUM", CompareMethod.Text) > 0 Then
            Debug.Print("here")
        End If

        'MOVE TO THE NEXT POINT AND ADD
        Dim is2 As Integer = 0
        Dim pn As Integer
        Dim pn2 As Integer
        Dim pts As Integer
        Dim pole As polyLineSegmentTYPE
        pts = xyz.Count()
        Dim startPts As Boolean = True
        Dim extralabel() As String
        Dim extratext As String = ""
        ' Labels starting XXL carry extra text after a '*': for "XXL*ABC" Split gives
        ' {"XXL","ABC"} and extratext becomes "*ABC". With no '*' the upper bound is 0 and
        ' extratext stays empty.
        If Mid(label, 1, 3) = "XXL" Then
            extralabel = Split(label, "*", , CompareMethod.Text)
            If Not UBound(extralabel) < 1 Then
                extratext = "*" & extralabel(1)
            End If
        Else
            'do nothing
        End If


        For ptn = 0 To xyz.Count - 1

            nPoints = nPoints + 1

            ' Capacity is checked before every write at index nPoints, and redimArrays is called
            ' only when that slot is past the upper bound of x.
            If (UBound(x) < nPoints) Then redimArrays()

            list(nPoints) = nPoints
            x(nPoints) = xyz(ptn).xQZ

            y(nPoints) = xyz(ptn).yQZ

            If xyz(ptn).levelQZ < -1.0E+29 Then
            End If
            z(nPoints) = xyz(ptn).levelQZ
            checkz(z(nPoints))
            If xyz(ptn).edgePoint = True Then
                edgePoint(nPoints) = True
            Else
                edgePoint(nPoints) = False
            End If
            ' For XXL labels the code is the vertex's own desLabelQZ plus extratext; otherwise
            ' every vertex shares the polyline label. In both cases the vertex's Plot text is
            ' appended.
            If Mid(label, 1, 3) = "XXL" Then
                code(nPoints) = xyz(ptn).desLabelQZ & extratext & xyz(ptn).Plot
            Else
                code(nPoints) = label & xyz(ptn).Plot
            End If

            ' The first vertex only records its index in pn2; each later vertex closes a segment
            ' from pn2 to itself. Because startPts resets on each call, no segment joins the last
            ' point of one polyline to the first point of the next.
            If startPts = True Then
                pn2 = nPoints
                startPts = False
            Else
                is2 = is2 + 1

                pole = New polyLineSegmentTYPE
                pole.p1 = pn2
                pole.p2 = nPoints
                polyBreak.Add(pole)
                pn2 = nPoints
            End If

        Next
        ' lastPtInBreakline gets the last point index of each accepted polyline, in call order: a
        ' 3-point list followed by a 2-point list gives entries 3 and 5.
        lastPtInBreakline.Add(nPoints)
        Return True

    End Function

    ''' <summary>
    ''' Loads points the same way as the labelled overload, but each vertex's code is its own
    ''' desLabelQZ followed by Plot, so codes can differ along one line.
    ''' </summary>
    Public Function addPoly(ByRef xyz As List(Of sectionTYPEQZ)) As Boolean

        If Not (xyz.Count > 1) Then Exit Function


        'MOVE TO THE NEXT POINT AND ADD
        Dim is2 As Integer = 0
        Dim pn As Integer
        Dim pn2 As Integer
        Dim pts As Integer
        Dim pole As polyLineSegmentTYPE
        pts = xyz.Count()
        Dim startPts As Boolean = True
        For ptn = 0 To xyz.Count - 1

            nPoints = nPoints + 1

            If (UBound(x) < nPoints) Then redimArrays()

            list(nPoints) = nPoints
            x(nPoints) = xyz(ptn).xQZ

            y(nPoints) = xyz(ptn).yQZ

            If xyz(ptn).levelQZ < -1.0E+29 Then
            End If
            z(nPoints) = xyz(ptn).levelQZ
            checkz(z(nPoints))
            If xyz(ptn).edgePoint = True Then
                edgePoint(nPoints) = True
            Else
                edgePoint(nPoints) = False
            End If

            code(nPoints) = xyz(ptn).desLabelQZ & xyz(ptn).Plot
            If InStr(xyz(ptn).desLabelQZ, "DUM", CompareMethod.Text) > 0 Then
                Debug.Print("here")
            End If


            If startPts = True Then
                pn2 = nPoints
                startPts = False
            Else
                is2 = is2 + 1

                pole = New polyLineSegmentTYPE
                pole.p1 = pn2
                pole.p2 = nPoints
                polyBreak.Add(pole)
                pn2 = nPoints
            End If

        Next
        lastPtInBreakline.Add(nPoints)
    End Function


    ''' <summary>
    ''' Loads a Teigha Point3dCollection as one breakline. Every vertex gets the same label as its
    ''' code, and edgePoint is not written, so the slot keeps whatever value it held. Fewer than two
    ''' points return False before anything is stored.
    ''' </summary>
    Public Function addPoly(ByRef xyz As Teigha.Geometry.Point3dCollection, ByRef label As String) As Boolean

        If Not (xyz.Count > 1) Then Return False

        If InStr(label, "DUM", CompareMethod.Text) > 0 Then
            Debug.Print("here")
        End If


        Dim pn As Integer = 0
        Dim pts As Integer
        Dim pn2 As Integer
        Dim pole As polyLineSegmentTYPE
        pts = xyz.Count()
        Dim startPts As Boolean = True
        For Each pnts As Teigha.Geometry.Point3d In xyz
            'MOVE TO THE NEXT POINT AND ADD
            nPoints = nPoints + 1
            If nPoints > 1000 Then
            End If

            If (UBound(x) < nPoints) Then redimArrays()

            list(nPoints) = nPoints

            x(nPoints) = pnts.X

            y(nPoints) = pnts.Y
            If x(nPoints) < 1 Or y(nPoints) < 1 Then
            End If

            z(nPoints) = pnts.Z
            checkz(z(nPoints))
            code(nPoints) = label

            If startPts = True Then
                pn2 = nPoints
                startPts = False
            Else
                pn = pn + 1
                pole = New polyLineSegmentTYPE
                pole.p1 = pn2
                pole.p2 = nPoints
                polyBreak.Add(pole)
                pn2 = nPoints
            End If
        Next

        lastPtInBreakline.Add(nPoints)

    End Function

    ''' <summary>
    ''' Writes a point at an explicit index rather than appending. When pn is past the array end,
    ''' nPoints is set to pn before redimArrays is called, and nPoints is never lowered here.
    ''' </summary>
    Public Sub AddPointsDONOTUSE(ByRef pn As Integer, ByRef xp As Double, ByRef yp As Double, ByRef zp As Double, ByRef label As String)
        If pn > UBound(x) Then
            nPoints = pn
            redimArrays()
        End If
        x(pn) = xp
        y(pn) = yp
        z(pn) = zp
        code(pn) = label
        If pn > nPoints Then
            nPoints = pn
        End If
    End Sub


    ''' <summary>
    ''' Appends a triangle at NumTri + 1 with vertices p1 to p3 and edge pointers e1 to e3, and
    ''' returns its number. v and E are not grown here, so a column for the new number must already
    ''' exist.
    ''' </summary>
    Public Function addTri(ByRef p1 As Integer, ByRef p2 As Integer, ByRef p3 As Integer, ByRef e1 As Integer, ByRef e2 As Integer, ByRef e3 As Integer) As Integer

        NumTri = NumTri + 1
        v(1, NumTri) = p1
        v(2, NumTri) = p2
        v(3, NumTri) = p3
        E(1, NumTri) = e1
        E(2, NumTri) = e2
        E(3, NumTri) = e3

        Return NumTri

    End Function

    ''' <summary>
    ''' Overwrites the vertices of an existing triangle in place. With resetEdgeLists the three edge
    ''' pointers are zeroed; otherwise the old pointers are kept as they were.
    ''' </summary>
    Public Sub resetTriangle(ByVal triangleNum As Integer, ByVal v1 As Integer, ByVal v2 As Integer,
                             ByVal v3 As Integer, ByVal resetEdgeLists As Boolean)

        v(1, triangleNum) = v1
        v(2, triangleNum) = v2
        v(3, triangleNum) = v3

        If resetEdgeLists = True Then
            E(1, triangleNum) = 0
            E(2, triangleNum) = 0
            E(3, triangleNum) = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets the defaults a new instance starts from: not initialised, a maximum side length of
    ''' 1000000, and freshly sized arrays.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        initialised = False

        maximumSideLength = 1000000.0#


        resetArrays()

    End Sub


    ''' <summary>
    ''' lastPtInBreakline is created only here and resetArrays does not touch it, so entries from
    ''' earlier addPoly calls survive a resetArrays.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()

        ReDim finished(0)

        lastPtInBreakline = New List(Of Integer)
    End Sub

    ''' <summary>
    ''' Clears only the triangle table and leaves points and breaklines in place. v and E get
    ''' columns 0 and 1 and NumTri restarts at 0, so the next addTri fills column 1.
    ''' </summary>
    Public Sub resetVertices()

        'The triangle point list
        ReDim v(3, 1)

        'The triangle edge pointers
        'we start counting the array at 1
        ReDim E(3, 1)

        NumTri = 0

    End Sub

    ''' <summary>
    ''' Returns every point and triangle array to two slots (0 and 1) and replaces polyBreak,
    ''' breakTri and Poly with empty ones. With nPoints at 0 the next added point lands in slot 1,
    ''' so slot 0 stays unused.
    ''' </summary>
    Public Sub resetArrays()
        Dim redimarraysn As Integer = 1
        ReDim tridata(redimarraysn)
        ReDim list(redimarraysn)
        ReDim duplicates(redimarraysn)
        ReDim x(redimarraysn)
        ReDim y(redimarraysn)
        ReDim z(redimarraysn)
        ReDim code(redimarraysn)
        ReDim edgePoint(redimarraysn)

        'The triangle point list
        ReDim v(3, redimarraysn)

        'The triangle edge pointers
        'we start counting the array at 1
        ReDim E(3, redimarraysn)

        'Used with automatic breaklines only
        ReDim Bin(redimarraysn)

        'Used with automatic breaklines only
        ReDim deletedINT(redimarraysn)

        'Used with automatic breaklines only
        ReDim visible(redimarraysn)

        ' visible is the only array whose slots are set to True rather than left at the default
        ' False.
        For i As Integer = 0 To redimarraysn
            visible(i) = True
        Next

        nPoints = 0
        ' pointInc, read and written through pointIncrement, is restored to 1000 on every reset.
        pointInc = 1000

        startingTriangle = 1
        breakLineStartTriangle = 1

        polyBreak = New List(Of polyLineSegmentTYPE)
        'part 11 num of breaklines
        ReDim breakTri(0)
        ReDim breakTri(0).LineList(0)

        Poly = New clsPoly

    End Sub


    Public Property pointIncrement() As Integer
        Get
            Return pointInc
        End Get
        Set(ByVal Value As Integer)
            pointInc = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets initialised only when all three arguments equal the fixed values checked below. Any
    ''' mismatch returns early and leaves the flag as it was.
    ''' </summary>
    Public Sub initialise(ByRef i1 As Integer, ByRef i2 As Integer, ByRef i3 As Integer)
        If Not (i1 = 3278103) Then Exit Sub
        If Not (i2 = 7843023) Then Exit Sub
        If Not (i3 = 3628905) Then Exit Sub
        initialised = True
    End Sub

    ''' <summary>
    ''' Writes a text dump: the counts, each point's coordinates, and each triangle's vertices and
    ''' edge pointers. Then, per triangle, it writes the signed area, the vertex coordinates and
    ''' three cross products. File.WriteAllLines replaces any existing file.
    ''' </summary>
    Public Sub printTriangles(ByRef fileName As String)
        Dim i As Integer
        Dim lines As New List(Of String)
        On Error Resume Next
        Dim np As Integer
        Dim xc, yc As Double
        If Err.Number <> 0 Then
            Err.Clear()
            On Error GoTo 0
        Else
            On Error GoTo 0
            np = nPoints
            printLine1(lines, "Points     " & nPoints)
            printLine1(lines, "Triangles  " & NumTri)
            For i = 1 To np
                printLine1(lines, i & "  ,  " & x(i) & "  ,  " & y(i) & "  ,  " & z(i))
            Next
            For i = 1 To NumTri
                printLine1(lines, i & " , " & v(1, i) & " , ", v(2, i) & " , ", v(3, i) & " , " & E(1, i) & " , ", E(2, i) & " , ", CStr(E(3, i)))
            Next
            ' The reference point xc, yc is taken once for triangle 3 and used for every triangle
            ' below. The three cross products therefore show which side of each edge that single
            ' point lies on.
            returnTriangleInsidePoint(3, xc, yc)
            For i = 1 To NumTri
                printLine1(lines, "  ")
                Dim area As Double = TriangleArea(i)
                Dim errText As String
                ' TriangleArea is negative for counter-clockwise vertices, so a positive area,
                ' meaning clockwise order, is the case marked Error.
                If area > 0 Then
                    errText = "Error"
                Else
                    errText = ""
                End If
                printLine1(lines, "Tri " & i & "  " & area & " " & errText)
                Dim p1 As Integer = v(1, i)
                Dim p2 As Integer = v(2, i)
                Dim p3 As Integer = v(3, i)
                printLine1(lines, x(p1) & " , " & y(p1) & " , " & z(p1))
                printLine1(lines, x(p2) & " , " & y(p2) & " , " & z(p2))
                printLine1(lines, x(p3) & " , " & y(p3) & " , " & z(p3))
                Dim cross As Double = CrossProdXY(x(p1), y(p1), x(p2), y(p2), xc, yc)
                printLine1(lines, CStr(cross))
                cross = CrossProdXY(x(p2), y(p2), x(p3), y(p3), xc, yc)
                printLine1(lines, CStr(cross))
                cross = CrossProdXY(x(p3), y(p3), x(p1), y(p1), xc, yc)
                printLine1(lines, CStr(cross))
            Next
            System.IO.File.WriteAllLines(fileName, lines.ToArray())
        End If
    End Sub

    ''' <summary>
    ''' Gives the coordinates of vertex 1 of the first triangle not flagged in deletedINT, scanning
    ''' up to the bound of tridata. Point 1 is used instead when v has at most one column, or when
    ''' the found index is past v's columns. If nothing is found, the outputs are left unchanged.
    ''' </summary>
    Public Sub returnFirstPoint(ByRef x1 As Double, ByRef y1 As Double)
        If Not (UBound(v, 2) > 1) Then
            ' Any exception raised while reading point 1 is swallowed, leaving x1 and y1 as they
            ' were passed in.
            Try
                x1 = x(1)
                y1 = y(1)
            Catch ex As Exception
            End Try
        Else
            For i As Integer = 1 To UBound(tridata)
                If deletedINT(i) = 0 Then
                    If i > UBound(v, 2) Then
                        x1 = x(1)
                        y1 = y(1)
                        Exit For
                    End If
                    Dim pn As Integer = v(1, i)
                    x1 = x(pn)
                    y1 = y(pn)
                    Exit For
                End If
            Next
        End If
    End Sub

    Public Function returnCode(ByVal pn As Integer) As String
        Return code(pn)
    End Function

    Public Sub returnPoint(ByVal pn As Integer, ByRef x1 As Double, ByRef y1 As Double)
        x1 = x(pn)
        y1 = y(pn)
    End Sub

    Public Sub returnPoint(ByVal pn As Integer, ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef codeV As String)
        x1 = x(pn)
        y1 = y(pn)
        z1 = z(pn)
        codeV = code(pn)
    End Sub

    ''' <summary>
    ''' Side k runs from vertex k to the next vertex, wrapping so that side 3 runs from vertex 3 to
    ''' vertex 1. Any other side value leaves p1 and p2 unchanged.
    ''' </summary>
    Public Sub returnPointNosFromTriangleAndSide(ByVal triNum As Integer, ByVal triSide As Integer, ByRef p1 As Integer, ByRef p2 As Integer)
        Select Case triSide
            Case 1
                p1 = v(1, triNum)
                p2 = v(2, triNum)
            Case 2
                p1 = v(2, triNum)
                p2 = v(3, triNum)
            Case 3
                p1 = v(3, triNum)
                p2 = v(1, triNum)
        End Select
    End Sub

    ''' <summary>
    ''' Copies into new arrays indexed 0 to nPoints and fills slots 1 to nPoints, so indices match
    ''' the point numbers used in v.
    ''' </summary>
    Public Sub returnPoints(ByRef tx() As Double, ByRef ty() As Double, ByRef tz() As Double, ByRef tcodes() As String)
        ReDim tx(nPoints)
        ReDim ty(nPoints)
        ReDim tz(nPoints)
        ReDim tcodes(nPoints)
        Dim i As Integer
        For i = 1 To nPoints
            tx(i) = x(i)
            ty(i) = y(i)
            tz(i) = z(i)
            tcodes(i) = code(i)
        Next
    End Sub

    ''' <summary>
    ''' Each vertex z becomes the reference height minus this surface's z; bottomIsFlat chooses the
    ''' flat level or the top surface as reference. The triangle is then split by cutfillBand, and
    ''' each piece adds area times average height to the summary. Example: a piece of area 10 with
    ''' average difference -0.5 gives volume -5, added to cutVol, with 10 added to cutArea. Zero
    ''' volume counts as fill.
    ''' </summary>
    Public Sub computeVolumes(ByVal topSurface As clsDelaunay, ByVal topTriangle As Integer, ByVal thisTriangle As Integer, ByVal volSummary As clsVolumeSummary)
        Dim subdivide As New clsSubdivideTriangle
        Dim triangles As List(Of clsTriangle)
        Dim area, vol As Double
        For i As Integer = 1 To 3
            subdivide.pts(i).x = x(v(i, thisTriangle))
            subdivide.pts(i).y = y(v(i, thisTriangle))
            If volSummary.bottomIsFlat Then
                subdivide.pts(i).z = volSummary.computeFlatZ(x(v(i, thisTriangle)), y(v(i, thisTriangle))) - z(v(i, thisTriangle))
            Else
                subdivide.pts(i).z = volSummary.computeTopZ(x(v(i, thisTriangle)), y(v(i, thisTriangle))) - z(v(i, thisTriangle))
            End If
        Next
        triangles = New List(Of clsTriangle)
        subdivide.computeCutsHeightShading(volSummary.cutfillBand, triangles)
        For Each tri As clsTriangle In triangles
            area = Math.Abs(tri.area())
            vol = area * tri.averageHt()
            If vol < 0 Then
                volSummary.cutVol += vol
                volSummary.cutArea += area
            Else
                volSummary.fillVol += vol
                volSummary.fillArea += area
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends the numbers of triangles that are neither deleted nor hidden. The list is not
    ''' cleared first, so a caller wanting a fresh result must pass an empty list.
    ''' </summary>
    Public Sub returnTriangleList(ByVal trilist As List(Of Integer))
        For i As Integer = 1 To NumTri
            If deletedINT(i) = 0 Then
                If triangleIsVisible(i) Then trilist.Add(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compacts the kept triangles into triangleList columns 1 to count, with rows 1 to 3 holding
    ''' vertex numbers and rows 4 to 6 the E pointers. It then trims the second dimension, the only
    ''' one ReDim Preserve may change. matchpos(k) belongs to output column k, not to triangle
    ''' number k. includeAllTriangles also keeps deleted and hidden triangles.
    ''' </summary>
    Public Sub returnTriangles(ByRef triangleList(,) As Integer, ByRef matchpos() As Integer, Optional ByRef findLayers As Boolean = False, Optional ByVal includeAllTriangles As Boolean = False)
        Dim triNo, count, matchNo, vertex, pointNo As Integer
        Dim codes(3) As String
        ReDim unMatchedCodes(0)
        ReDim triangleList(6, NumTri)
        ReDim matchpos(NumTri)
        count = 0
        For triNo = 1 To NumTri
            Dim include As Boolean = False
            If deletedINT(triNo) = 0 And triangleIsVisible(triNo) Then include = True
            If includeAllTriangles Then include = True
            If include Then
                count = count + 1
                triangleList(1, count) = v(1, triNo)
                triangleList(2, count) = v(2, triNo)
                triangleList(3, count) = v(3, triNo)
                triangleList(4, count) = E(1, triNo)
                triangleList(5, count) = E(2, triNo)
                triangleList(6, count) = E(3, triNo)
                ' Each vertex code is stripped and then checked. If any equals BAT, matchpos is 1
                ' and Continue For moves to the next triangle without calling matchAndAdd.
                ' Otherwise matchAndAdd gets codes 1 to 3 (slot 0 is unused) and sets matchNo for
                ' this column.
                If findLayers Then
                    matchNo = 0
                    vertex = 1
                    Do
                        pointNo = v(vertex, triNo)
                        codes(vertex) = code(pointNo)
                        stripcode(codes(vertex))
                        If codes(vertex) = "BAT" Then
                            matchpos(count) = 1
                            Continue For
                        End If
                        vertex = vertex + 1
                    Loop While vertex <= 3
                    matchAndAdd(codes, matchNo)
                    matchpos(count) = matchNo
                End If
            End If
        Next
        ReDim Preserve triangleList(6, count)
    End Sub

    ''' <summary>
    ''' Compacts triangles the same way as returnTriangles, but without the includeAllTriangles
    ''' option. Each vertex code first passes through stripCodeX, whose xCode output is not used,
    ''' and then through stripcode before the BAT check.
    ''' </summary>
    Public Sub returnTrianglesImport(ByRef triangleList(,) As Integer, ByRef matchpos() As Integer, Optional ByRef findLayers As Boolean = False)
        Dim xCode As Integer
        Dim triNo, count, matchNo, vertex, pointNo As Integer
        Dim codes(3) As String
        ReDim unMatchedCodes(0)
        ReDim triangleList(6, NumTri)
        ReDim matchpos(NumTri)
        count = 0
        For triNo = 1 To NumTri
            If deletedINT(triNo) = 0 And triangleIsVisible(triNo) Then
                count = count + 1
                triangleList(1, count) = v(1, triNo)
                triangleList(2, count) = v(2, triNo)
                triangleList(3, count) = v(3, triNo)
                triangleList(4, count) = E(1, triNo)
                triangleList(5, count) = E(2, triNo)
                triangleList(6, count) = E(3, triNo)
                If findLayers Then
                    matchNo = 0
                    vertex = 1
                    Do
                        pointNo = v(vertex, triNo)
                        codes(vertex) = stripCodeX(code(pointNo), xCode)
                        stripcode(codes(vertex))
                        If codes(vertex) = "BAT" Then
                            matchpos(count) = 1
                            Continue For
                        End If
                        vertex = vertex + 1
                    Loop While vertex <= 3
                    matchAndAdd(codes, matchNo)
                    matchpos(count) = matchNo
                End If
            End If
        Next
        ReDim Preserve triangleList(6, count)
    End Sub

    ''' <summary>
    ''' Returns True for the first vertex of trinum, checked in order 1, 2, 3, that lies within
    ''' duplicateScaled of (xp, yp) on both axes, which is a square box with strict less-than.
    ''' Example: with duplicateScaled 0.001 and a vertex at (10, 20), the point (10.0005, 19.9996)
    ''' matches and that vertex number goes to duplicateNumber. The x, y and v parameters shadow the
    ''' class arrays.
    ''' </summary>
    Private Function duplicatePoint(ByRef xp As Double, ByRef yp As Double, ByRef trinum As Integer, ByRef x() As Double, ByRef y() As Double, ByRef v(,) As Integer, ByRef duplicateNumber As Integer) As Boolean
        Dim p2 As Integer
        Dim p1 As Integer = v(1, trinum)
        p2 = v(2, trinum)
        Dim p3 As Integer = v(3, trinum)
        If Math.Abs(x(p1) - xp) < duplicateScaled Then
            If Math.Abs(y(p1) - yp) < duplicateScaled Then
                duplicateNumber = p1
                Return True
            End If
        End If
        If Math.Abs(x(p2) - xp) < duplicateScaled Then
            If Math.Abs(y(p2) - yp) < duplicateScaled Then
                duplicateNumber = p2
                Return True
            End If
        End If
        If Math.Abs(x(p3) - xp) < duplicateScaled Then
            If Math.Abs(y(p3) - yp) < duplicateScaled Then
                duplicateNumber = p3
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Weights vertex 1 twice: (2·P1 + P2 + P3)/4 has all weights positive, so it lies strictly
    ''' inside any non-degenerate triangle. Example: (0,0), (4,0), (0,4) give (1, 1). Out-of-range
    ''' numbers return False and leave xv, yv unchanged.
    ''' </summary>
    Public Function computePointInTriangle(ByRef triNum As Integer, ByRef xv As Double, ByRef yv As Double) As Boolean
        If triNum < 1 Or triNum > NumTri Then
            Return False
        Else
            xv = (2 * x(v(1, triNum)) + x(v(2, triNum)) + x(v(3, triNum))) / 4
            yv = (2 * y(v(1, triNum)) + y(v(2, triNum)) + y(v(3, triNum))) / 4
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns the midpoint of a side numbered as in returnPointNosFromTriangleAndSide. A side
    ''' outside 1 to 3 leaves p and q at 0, which gives the coordinates in slot 0.
    ''' </summary>
    Public Sub pointOnSide(ByVal trinum As Integer, ByVal side As Integer, _
                           ByRef xv As Double, ByRef yv As Double)

        ' Points at the ordered ends of the side
        Dim p As Integer
        Dim q As Integer

        Select Case side
            Case 1
                p = v(1, trinum)
                q = v(2, trinum)
            Case 2
                p = v(2, trinum)
                q = v(3, trinum)
            Case 3
                p = v(3, trinum)
                q = v(1, trinum)
        End Select
        xv = (x(p) + x(q)) * 0.5
        yv = (y(p) + y(q)) * 0.5
    End Sub

    ''' <summary>
    ''' Computes the same interior point as computePointInTriangle, then sets x2, y2 halfway from it
    ''' to vertex 1. Example: (0,0), (4,0), (0,4) give (1, 1) and (0.5, 0.5).
    ''' </summary>
    Public Function getPointInTriangle(ByRef triNum As Integer, ByRef xv As Double, _
                                     ByRef yv As Double, ByRef x2 As Double, ByRef y2 As Double) As Boolean

        If triNum < 1 Or triNum > NumTri Then
            Return False
        End If
        xv = (2 * x(v(1, triNum)) + x(v(2, triNum)) + x(v(3, triNum))) / 4
        yv = (2 * y(v(1, triNum)) + y(v(2, triNum)) + y(v(3, triNum))) / 4

        x2 = (xv + x(v(1, triNum))) / 2
        y2 = (yv + y(v(1, triNum))) / 2
        Return True
    End Function

    ''' <summary>
    ''' Finds the incentre by weighting each vertex with the length of the side opposite it: sideA
    ''' is opposite vertex 1, sideB vertex 2 and sideC vertex 3. Example: (0,0), (4,0), (0,3) give
    ''' sides 5, 3 and 4, perimeter 12 and centre (1, 1). If all three vertices coincide, the
    ''' perimeter is 0 and the division of doubles yields NaN instead of raising an error.
    ''' </summary>
    Public Function findIncircle(ByVal triNum As Integer, ByRef inXc As Double, ByRef inYc As Double, ByRef inRadius As Double) As Boolean
        If triNum < 1 Or triNum > NumTri Then
            Return False
        Else
            Dim sideA, sideB As Double
            Dim sideC As Double = distance(x(v(1, triNum)), y(v(1, triNum)), x(v(2, triNum)), y(v(2, triNum)))
            sideA = distance(x(v(2, triNum)), y(v(2, triNum)), x(v(3, triNum)), y(v(3, triNum)))
            sideB = distance(x(v(3, triNum)), y(v(3, triNum)), x(v(1, triNum)), y(v(1, triNum)))
            Dim perimeter As Double = sideA + sideB + sideC
            inXc = (sideA * x(v(1, triNum)) + sideB * x(v(2, triNum)) + sideC * x(v(3, triNum))) / perimeter
            inYc = (sideA * y(v(1, triNum)) + sideB * y(v(2, triNum)) + sideC * y(v(3, triNum))) / perimeter
            ' The radius comes from lPerp applied to side 1 and the centre, and its absolute value
            ' is kept, so the result does not depend on the sign lPerp gives; the example above
            ' yields 1.
            lPerp(x(v(1, triNum)), y(v(1, triNum)), x(v(2, triNum)), y(v(2, triNum)), inXc, inYc, inRadius)
            inRadius = Math.Abs(inRadius)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Computes the signed area with the trapezoid form of the shoelace sum, which is negative for
    ''' counter-clockwise vertices. Example: (0,0), (1,0), (0,1) give 0.5 × (0 − 1 + 0) = −0.5.
    ''' Invalid numbers return 0, the same value as a degenerate triangle.
    ''' </summary>
    Public Function TriangleArea(ByRef triNum As Integer) As Double
        If triNum < 1 Or triNum > NumTri Then
            Return 0
        Else
            Dim x3, x2 As Double
            Dim x1 As Double = x(v(1, triNum))
            x2 = x(v(2, triNum))
            x3 = x(v(3, triNum))
            Dim y1 As Double = y(v(1, triNum))
            Dim y2 As Double = y(v(2, triNum))
            Dim y3 As Double = y(v(3, triNum))
            Return 0.5 * ((x2 - x1) * (y2 + y1) + (x3 - x2) * (y3 + y2) + (x1 - x3) * (y1 + y3))
        End If
    End Function

    ''' <summary>
    ''' Returns the mean of the three vertex levels. An out-of-range number sets aveHt to 0 and
    ''' returns False.
    ''' </summary>
    Public Function TriangleAverageHeight(ByRef triNum As Integer, ByRef aveHt As Double) As Boolean
        If triNum < 1 Or triNum > NumTri Then
            aveHt = 0
            Return False
        Else
            aveHt = (z(v(1, triNum)) + z(v(2, triNum)) + z(v(3, triNum))) / 3
            Return True
        End If
    End Function

    Public Function isQuadConvex() As Boolean
    End Function

    ''' <summary>
    ''' Searches the triangles sharing point1 for one where the segment point1→point2 lies on a side
    ''' or passes through. Result codes: 0 means no triangles, 1 the same point number, 2 points
    ''' coincident within 0.0005 on both axes, and 3 point1 not being a vertex of startTri. 4 means
    ''' the segment is a side (triNum and sideNum set), 9 a triangle the segment crosses (triNum
    ''' set), and 5 a search that found nothing.
    ''' </summary>
    Public Function ScootTriangle(ByVal point1 As Integer, ByVal point2 As Integer, ByVal startTri As Integer, ByRef triNum As Integer, ByRef sideNum As Integer) As Integer
        Dim z1, x1, x2, z2, y1, y2 As Double
        Dim result, currentTri, unused, previousTri As Integer
        Dim direction, vertexNo, nextTri, sideFound As Integer
        Dim tolerance As Double = 0.0005
        result = 0
        If NumTri = 0 Then Return result
        triNum = 0
        If point1 = point2 Then
            result = 1
        Else
            returnCoords(point1, x1, y1, z1)
            returnCoords(point2, x2, y2, z2)
            If pointsTheSame(x1, y1, x2, y2, tolerance) Then
                result = 2
            Else
                previousTri = -1
                currentTri = startTri
                direction = 1
                vertexNo = findVertexNumber(currentTri, point1)
                If vertexNo = 0 Then
                    result = 3
                    triNum = 0
                Else
                    sideFound = findSideForPoints(currentTri, point1, point2)
                    If sideFound <> 0 Then
                        result = 4
                        sideNum = sideFound
                        triNum = currentTri
                    Else
                        ' Each pass tests currentTri, then steps to the next triangle round point1
                        ' in the current direction. When a step returns 0 in direction 1, the
                        ' search restarts from startTri in direction −1. A second 0, or any
                        ' negative value, ends the search with result 5.
                        Dim loops As Integer = 0
                        Do
                            loops = loops + 1
                            If loops > 200 Then
                            End If
                            ' testIntersectionBreaklineWithTri also receives sideNum. A side match
                            ' found here takes priority; otherwise the triangle is reported with
                            ' result 9.
                            If testIntersectionBreaklineWithTri(currentTri, point1, point2, sideNum) Then
                                sideFound = findSideForPoints(currentTri, point1, point2)
                                If sideFound <> 0 Then
                                    result = 4
                                    triNum = currentTri
                                    sideNum = sideFound
                                    Exit Do
                                End If
                                triNum = currentTri
                                result = 9
                                Exit Do
                            End If
                            Do
                                nextTri = findAdjacentTriangleforonepoint(currentTri, point1, direction)
                                If nextTri < 0 Then
                                    triNum = 0
                                    result = 5
                                    Return result
                                End If
                                If nextTri = 0 And direction = -1 Then
                                    triNum = 0
                                    result = 5
                                    Return result
                                End If
                                If nextTri <> 0 Then
                                    Exit Do
                                End If
                                direction = -1
                                currentTri = startTri
                            Loop
                            ' Coming back to startTri in either direction means every triangle
                            ' round point1 has been tried.
                            If nextTri = startTri Then
                                triNum = 0
                                result = 5
                                Exit Do
                            End If
                            currentTri = nextTri
                        Loop
                    End If
                End If
            End If
        End If
        Return result
    End Function

    Public Sub returnCoords(ByRef point As Integer, ByRef xv As Double, ByRef yv As Double, ByRef zv As Double)
        xv = x(point)
        yv = y(point)
        zv = z(point)
    End Sub

    Public Function returnPointCount() As Integer
        Return nPoints
    End Function

    Public Function returnTriangleCount() As Integer
        Return NumTri
    End Function

    ''' <summary>
    ''' Compares each axis separately with strict less-than, so the test region is a square. With
    ''' tolerance 0.0005, (0,0) and (0.0004, 0.0004) count as the same even though they are about
    ''' 0.00057 apart.
    ''' </summary>
    Public Function pointsTheSame(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByVal tolerance As Double) As Boolean
        If Math.Abs(x1 - x2) < tolerance Then
            If Math.Abs(y1 - y2) < tolerance Then Return True
        End If
        Return False
    End Function

End Class

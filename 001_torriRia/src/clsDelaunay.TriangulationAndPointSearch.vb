Option Compare Text

Partial Public Class clsDelaunay


    Public Sub processKerbCl()
        Dim ptNo As Integer
        For Each k As clsKerbCL In kerbCL
            For Each p As clsXYPoint In k.cl
                ' The third argument only receives the distance to the vertex found. Any position
                ' inside a triangle maps to one of its vertices, however far away it is.
                ptNo = findNearestPoint(p.x, p.y, 0.001)
                If ptNo > 0 Then
                    resetCode(ptNo, "EB")
                End If
            Next
        Next
    End Sub

    Public Sub processFirstLastSections()
        For Each k As clsKerbCL In startEndVisible
            Dim ptlist As New List(Of Integer)
            For Each p As clsXYPoint In k.cl
                Dim ptno As Integer = findNearestPoint(p.x, p.y, 0.001)
                If ptno > 0 Then
                    ptlist.Add(ptno)
                Else
                    Exit For
                End If
            Next
            ' A section is used only when exactly three points are found, in order. A point that
            ' is not found ends the search early.
            If ptlist.Count = 3 Then
                Dim triList As List(Of Integer) = listTrianglesForAPoint(ptlist(0), True)
                For Each t As Integer In triList
                    If pointsMatch(t, ptlist) Then
                        visible(t) = True
                        ' Clearing the guard flag makes the matched triangle count as kept even if
                        ' it touches a guard point. Only the first matching triangle is changed.
                        deletedINT(t) = 0
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    Public Function pointsMatch(triNo As Integer, ptlist As List(Of Integer)) As Boolean
        For Each p As Integer In ptlist
            If Not triangleHasPoint(triNo, p) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Function triangleHasPoint(triNo As Integer, ptNo As Integer) As Boolean
        For i As Integer = 1 To 3
            If v(i, triNo) = ptNo Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub redimArrays()
        Dim newSize As Integer
        newSize = nPoints + pointInc
        initDim(newSize)
    End Sub

    ''' <summary>
    ''' Triangles go to the mesh in order 1 to NumTri, with their neighbours and flags as they
    ''' stand. This must follow MakeTri.
    ''' </summary>
    Public Sub fillBdy(bm As clsBdyMesh1)

        For i = 1 To NumTri
            bm.addTriangle(i, v(1, i), v(2, i), v(3, i), E(1, i), E(2, i), E(3, i), deletedINT(i))
        Next
        bm.makeAPointList()

    End Sub

    Public Sub MakeTri(Optional addGuardPoints As Boolean = True)

        startTime = GetTickCount()

        Dim prop As Double

        ' Rnd is in [0, 1), so prop is in [0.4, 1.4). Values above 1 become 0.67. On a first run
        ' only that share of list is triangulated; for example, 1000 points with prop 0.85 gives
        ' the first 850.
        Randomize()
        prop = 0.4 + Rnd()
        If prop > 1 Then prop = 0.67

        If initialised Then
            n = nPoints
        Else
            n = CInt(nPoints * prop)
        End If

        ' DelTri reads list(1), so at least one point is needed. n can also be 0 when nPoints is 1
        ' and prop rounds it down.
        If n = 0 Then Exit Sub

        number = n ' number of points to be triangulated
        DelTri(number, n, x, y, list, Bin, v, E, NumTri, addGuardPoints)
        endTime = GetTickCount()

    End Sub

    Private Sub DelTri(ByRef numPts As Int32, ByRef n As Int32, ByRef x() As Double, ByRef y() As Double, ByRef list() As Int32, ByRef Bin() As Int32, ByRef v(,) As Int32, ByRef E(,) As Int32, ByRef NumTri As Int32, addGuardPointsFlag As Boolean)
        'sub to call the subroutines which construct the Delaunay triangulation

        'n = number of points to be triangulated (in the arrays x(i), y(i), z(i))
        'before they are triangulated x and y are scaled by a factor = Max_Size / Max of (xMax - xMin), (yMax - yMin)
        'and afterwards they are restored to their real values

        Dim xMin As Double, yMin As Double, p As Integer, L As Int32, q As Int32
        Dim Xmax As Double, yMax As Double, D As Double
        Dim Max_Size As Double = 1

        ' find limits
        xMin = x(list(1))
        yMin = y(list(1))
        Xmax = xMin
        yMax = yMin
        maxLevel = z(list(1))
        minLevel = z(list(1))

        For p = 2 To n
            L = list(p)
            If x(L) < xMin Then xMin = x(L)
            If x(L) > Xmax Then Xmax = x(L)
            If y(L) < yMin Then yMin = y(L)
            If y(L) > yMax Then yMax = y(L)
            If z(L) < minLevel Then
                minLevel = z(L)
            End If
            If z(L) > maxLevel Then
                maxLevel = z(L)
            End If
        Next

        ' The x, y and level limits are taken before guard points are added, so the guard points
        ' do not widen them.
        If addGuardPointsFlag Then
            addGuardPoints(n, xMin, yMin, Xmax, yMax)
        End If

        ' numPts is read after addGuardPoints so the bounding vertex numbers come after any points
        ' it added.
        numPts = n

        D = Xmax - xMin
        If yMax - yMin > D Then D = yMax - yMin

        'scale
        Dim dm As Double = Max_Size / D

        For L = 1 To n
            q = list(L)
            x(q) = (x(q) - xMin) * dm
            y(q) = (y(q) - yMin) * dm
        Next

        duplicateTolerance = 0.001
        ' The tolerance is in real units and is scaled like x and y. For example, D = 500 gives
        ' 0.000002 in scaled units.
        duplicateScaled = duplicateTolerance / D

        'continue
        BSort(n, x, y, xMin, Xmax, yMin, yMax, D, Bin, list)
        Delaun(numPts, n, x, y, list, Bin, v, E, NumTri)

        ' Only points in list are restored. The bounding vertices are not in list and stay in
        ' scaled units.
        For L = 1 To n
            q = list(L)
            x(q) = x(q) * D + xMin
            y(q) = y(q) * D + yMin
        Next

    End Sub

    Private Sub BSort(ByRef n As Int32, ByRef x() As Double, ByRef y() As Double, ByRef Xmin As Double, ByRef XMax As Double, ByRef YMin As Double, ByRef YMax As Double, ByRef Dmax As Double, ByRef Bin() As Int32, ByRef list() As Int32)


        'Assign every point to a square (Bin). A list is then built by first sorting
        'the table of Bins (they are in order of column and then within the column
        'with rows in order) into ascending order and then copying the corresponding
        'points into the array list

        Dim B As Int32, M As Double, L As Int32, K As Int32, i As Int32, j As Int32
        Dim DX As Double, DY As Double

        M = n ^ 0.25
        B = Nint(M)
        ' Scaled x runs from 0 to (XMax - Xmin) / Dmax, and the factor 1.01 keeps the largest
        ' point in column B - 1 rather than B. For example, n = 10000 gives B = 10, a 10 by 10
        ' grid.
        DX = B / ((XMax - Xmin) * 1.01 / Dmax)
        DY = B / ((YMax - YMin) * 1.01 / Dmax)

        For i = 1 To n
            K = list(i)
            L = CInt(Fix(y(K) * DY))
            j = CInt(Fix(x(K) * DX))
            ' Even rows are numbered left to right and odd rows right to left, so consecutive bin
            ' numbers are adjacent squares. With B = 3, row 0 gives 1, 2, 3 and row 1 gives 6, 5,
            ' 4 for j = 0, 1, 2.
            If L Mod 2 = 0 Then
                Bin(K) = L * B + j + 1
            Else
                Bin(K) = (L + 1) * B - j
            End If

        Next

        ' Only list is reordered; Bin keeps each point's bin number, indexed by point number.
        QSortI(n, list, Bin)   ' The work is really done here

    End Sub

    ''' <summary>
    ''' Iterative quicksort of list(1..n) by Key(list(i)). Key itself is never moved.
    ''' </summary>
    Private Sub QSortI(ByRef n As Int32, ByRef list() As Int32, ByRef Key() As Int32)

        Dim us As Int32, temp As Int32, i As Int32, j As Int32, l As Int32, Low As Int32, High As Int32, M As Int32
        ' Lt and Ut hold the pending segments, and M is how many are waiting.
        Dim Lt(32) As Int32
        Dim Ut(32) As Int32
        Dim K As Int32
        'Lt is the array of lower limits, and Ut the array of upper limits of segments of list still to be sorted;

        Low = 1  'these are set to be the start and end of the list to be sorted
        High = n

        M = 0

        Do
            If Low < High Then      '1 or more terms to be sorted
                i = Low
                j = High
                l = CInt(Fix((Low + High) / 2))
                K = Key(list(l))

                Do
                    Do While Key(list(i)) < K     'find a value >= Key
                        i = i + 1
                    Loop

                    Do While Key(list(j)) > K    'find a value <= Key
                        j = j - 1
                    Loop

                    If i < j - 1 Then
                        temp = list(i)
                        list(i) = list(j)
                        list(j) = temp
                        i = i + 1
                        j = j - 1
                    Else
                        Exit Do
                    End If
                Loop

                If i <= j Then
                    If i < j Then
                        temp = list(i)
                        list(i) = list(j)
                        list(j) = temp
                    End If
                    i = i + 1
                    j = j - 1
                End If

                'Save location of longest unsorted segment
                M = M + 1
                If j < l Then
                    Lt(M) = i
                    Ut(M) = High
                    High = j
                Else
                    Lt(M) = Low
                    Ut(M) = j
                    Low = i
                End If
            Else
                If M = 0 Then Exit Do
                Low = Lt(M)
                High = Ut(M)
                M = M - 1
            End If
        Loop

    End Sub

    Private Sub Delaun(ByRef numPts As Int32, ByRef n As Int32, ByRef x() As Double, ByRef y() As Double, ByRef list() As Int32, ByRef Stack() As Int32, ByRef v(,) As Int32, ByRef E(,) As Int32, ByRef NumTri As Int32)

        Dim q As Int32, K0 As Int32, r As Int32, ptNo As Int32, j As Int32, kTri As Int32
        Dim Va As Int32, Vb As Int32, Vc As Int32, pp As Int32, J0 As Int32, K As Int32, L As Int32
        Dim j1 As Int32, k1 As Int32, JTmp As Int32, b1 As Int32, b2 As Int32, possibleError As Int32
        Dim dupPt As Int32, triNo As Int32, i As Int32
        Dim xCentre As Double = 0
        Dim X0 As Double, Y0 As Double

        'half size of the bounding triangle in scaled units
        Dim size_range As Double = 100

        'the bounding triangle is made from the points numPts + 1, numPts + 2 and numPts + 3
        Va = numPts + 1
        Vb = numPts + 2
        Vc = numPts + 3

        v(1, 1) = Va
        v(2, 1) = Vb
        v(3, 1) = Vc

        E(1, 1) = 0
        E(2, 1) = 0
        E(3, 1) = 0

        ' The three bounding vertices take the numbers just after the last real point, so the
        ' arrays must hold numPts + 3 entries.
        If Vc > UBound(x) Then
            redimArrays()
        End If

        ' Points are scaled into 0..1, so a triangle with corners at plus or minus 100 encloses
        ' them all. Every march in the loop below therefore stays inside the bounding triangle.
        x(Va) = -size_range : x(Vb) = size_range : x(Vc) = xCentre
        y(Va) = -size_range : y(Vb) = -size_range : y(Vc) = size_range

        NumTri = 1
        j = 0
        ' Bin is reused as the flip stack, with numPts as its capacity; BSort has finished with
        ' the bin numbers by now. j is the stack top.
        q = numPts
        possibleError = 0

        For r = 1 To n
            ptNo = list(r)
            X0 = x(ptNo)
            Y0 = y(ptNo)

            ' The march starts from NumTri, the latest triangle made. Because the bin order keeps
            ' consecutive points close together, this start lies near the next point.
            K0 = triLoc(X0, Y0, x, y, v, E, NumTri)

            ' A point within duplicateScaled of an existing vertex is not inserted. duplicates()
            ' records the vertex it maps to, and an edge flag passes to the vertex that was kept.
            If duplicatePoint(X0, Y0, K0, x, y, v, dupPt) Then
                duplicates(ptNo) = dupPt

                If edgePoint(ptNo) Then
                    edgePoint(dupPt) = True
                End If
                possibleError = possibleError + 1

            Else
                ' Split triangle K0 into three, all with the new point as vertex 1. K0 keeps the
                ' side Va-Vb, NumTri+1 takes Vb-Vc and NumTri+2 takes Vc-Va. So side 2 of each new
                ' triangle is always the side opposite the new point, and the flip loop relies on
                ' this.
                J0 = E(1, K0)
                K = E(2, K0)
                L = E(3, K0)
                Va = v(1, K0)
                Vb = v(2, K0)
                Vc = v(3, K0)
                v(1, K0) = ptNo
                v(2, K0) = Va
                v(3, K0) = Vb
                E(1, K0) = NumTri + 2
                E(2, K0) = J0
                E(3, K0) = NumTri + 1
                NumTri = NumTri + 1
                v(1, NumTri) = ptNo
                v(2, NumTri) = Vb
                v(3, NumTri) = Vc
                E(1, NumTri) = K0
                E(2, NumTri) = K
                E(3, NumTri) = NumTri + 1
                NumTri = NumTri + 1
                v(1, NumTri) = ptNo
                v(2, NumTri) = Vc
                v(3, NumTri) = Va
                E(1, NumTri) = NumTri - 1
                E(2, NumTri) = L
                E(3, NumTri) = K0

                ' Only triangles with a neighbour across their side 2 are queued for the
                ' circumcircle test. Outer neighbours K and L must first be re-pointed from K0 to
                ' their new triangle.
                If J0 <> 0 Then
                    Push(K0, q, j, Stack)
                End If

                If K <> 0 Then
                    E(Edg(K, K0, E), K) = NumTri - 1
                    Push(NumTri - 1, q, j, Stack)
                End If
                If L <> 0 Then
                    E(Edg(L, K0, E), L) = NumTri
                    Push(NumTri, q, j, Stack)
                End If

                Do While j > 0
                    'pop the next triangle to be checked from the stack
                    'j = the pointer to the current stack location
                    kTri = pop(j, Stack)
                    ' Every triangle on the stack has the new point as vertex 1, so E(2, kTri) is
                    ' the triangle beyond the opposite side. JTmp is the index of that shared side
                    ' within pp.
                    pp = E(2, kTri)

                    'get vertex numbers of the opposite triangle
                    JTmp = Edg(pp, kTri, E)
                    j1 = (JTmp Mod 3) + 1
                    k1 = (j1 Mod 3) + 1
                    Va = v(JTmp, pp)
                    Vb = v(j1, pp)
                    Vc = v(k1, pp)

                    If swap(x(Va), y(Va), x(Vb), y(Vb), x(Vc), y(Vc), X0, Y0) Then

                        ' Flip the shared side. kTri becomes (ptNo, Vb, Vc) and pp becomes (ptNo,
                        ' Vc, Va), so ptNo stays vertex 1 in both. J0 is re-pointed to kTri and L
                        ' to pp. K already points to pp.
                        J0 = E(j1, pp)
                        K = E(k1, pp)
                        L = E(3, kTri)

                        'update triangle kTri
                        v(3, kTri) = Vc
                        E(2, kTri) = J0
                        E(3, kTri) = pp
                        'update triangle pp
                        v(1, pp) = ptNo
                        v(2, pp) = Vc
                        v(3, pp) = Va
                        E(1, pp) = kTri
                        E(2, pp) = K
                        E(3, pp) = L

                        If J0 <> 0 Then
                            E(Edg(J0, pp, E), J0) = kTri
                            Push(kTri, q, j, Stack)
                        End If
                        If K <> 0 Then
                            Push(pp, q, j, Stack)
                        End If
                        If L <> 0 Then
                            E(Edg(L, kTri, E), L) = pp
                        End If
                    End If
                Loop
            End If

        Next

        ' Each inserted point adds two triangles to the first one, so 100 points with 2 duplicates
        ' must give 197. On any other count the bounding triangles are not removed and no guard
        ' triangles are marked.
        If NumTri <> (2 * (n - possibleError) + 1) Then
            Exit Sub
        End If


        'remove the triangles which have a vertex of the bounding triangle
        For j1 = 1 To NumTri
            ' Only the three bounding vertices have numbers above numPts. Their triangles are cut
            ' off by setting the neighbour's back reference to 0, which leaves those sides as hull
            ' edges.
            If v(1, j1) > numPts Or v(2, j1) > numPts Or v(3, j1) > numPts Then
                'first invalid triangle - disconnect it from its neighbours
                j = 1
                While j < 4
                    K0 = E(j, j1)
                    If K0 <> 0 Then
                        E(Edg(K0, j1, E), K0) = 0
                    End If
                    j = j + 1
                End While
                Exit For
            End If
        Next

        b1 = j1 + 1
        b2 = NumTri

        'now we have first of our invalid triangles, move any other triangles down
        NumTri = j1 - 1 'reset NumTri to last valid triangle

        ' Kept triangles only move down, to NumTri, which is never above j1. When a triangle
        ' moves, its neighbours' references to it are rewritten, so later look-ups with Edg still
        ' find it.
        For j1 = b1 To b2
            If v(1, j1) > numPts Or v(2, j1) > numPts Or v(3, j1) > numPts Then
                j = 1
                While j < 4
                    K0 = E(j, j1)
                    If K0 <> 0 Then
                        E(Edg(K0, j1, E), K0) = 0
                    End If
                    j = j + 1
                End While
            Else
                'retain this one
                NumTri = NumTri + 1
                j = 1
                While j < 4
                    K0 = E(j, j1)
                    E(j, NumTri) = K0
                    v(j, NumTri) = v(j, j1)
                    If K0 <> 0 Then
                        E(Edg(K0, j1, E), K0) = NumTri
                    End If
                    j = j + 1
                End While
            End If

        Next


        'mark any triangles with guardpoint vertex
        For triNo = 1 To NumTri
            For i = 1 To 3
                ' Every vertex number from guardPts(1) to guardPts(4) inclusive counts as a guard
                ' point.
                If v(i, triNo) >= guardPts(1) And v(i, triNo) <= guardPts(4) Then
                    deletedINT(triNo) = 5
                    Exit For
                End If
            Next
        Next

    End Sub

    Private Sub Push(ByRef Item As Int32, ByRef MaxStk As Int32, ByRef topstk As Int32, ByRef Stack() As Int32)

        'procedure to add item to the stack
        topstk = topstk + 1
        ' MaxStk is the stack capacity.
        If topstk > MaxStk Then
            MsgBox("Error. Stack exceeded ")
        End If
        Stack(topstk) = Item

    End Sub

    ''' <summary>
    ''' Removes and returns the top item. On an empty stack it returns 0 and leaves topstk
    ''' unchanged.
    ''' </summary>
    Private Function pop(ByRef topstk As Int32, ByRef Stack() As Int32) As Int32

        'function to delete item from stack

        If topstk <= 0 Then
            MsgBox("Error. Stack underflow")
            Return 0
        End If
        pop = Stack(topstk)
        topstk = topstk - 1

    End Function

    Private Function Edg(ByRef L As Int32, ByRef k As Int32, ByRef E(,) As Int32) As Int32


        'The ternary array E stores an indicator referring to the adjacent triangle.
        'The number = 1,2 or 3 to indicate the side of the triangle on which
        'the nearest neighbour lies.  This function returns the value of the
        'number in the ternary array corresponding to the relationship between
        'triangles L and K where K is the (previously) known nearest neighbour to L

        For Edg = 1 To 3
            If E(Edg, L) = k Then
                Exit Function
            End If
        Next

        ' Gives 0 when L has no side shared with k.
        MsgBox("Error in function EDG.  Elements not adjacent")
        Return 0

    End Function

    Public Function isXYinSurface(xv As Double, yv As Double) As Boolean
        '2018 added

        Dim trinum As Integer

        ' Any exception from the search is taken as off the surface.
        Try
            trinum = triLoc(xv, yv, x, y, v, E, startingTriangle)
        Catch ex As Exception
            Return False
        End Try


        If trinum <= 0 Then Return False
        ' A triangle counts as surface only if it has no guard flag and is visible.
        If deletedINT(trinum) > 0 Or triangleIsVisible(trinum) = False Then
            Return False
        End If

        Return True


    End Function

    ''' <summary>
    ''' Keeps the first character of the code, puts newcode after it and keeps the text after the
    ''' first "*". For example, "AXY*12" with "EB" gives "AEB*12", and "A*1*2" gives "AEB*1".
    ''' </summary>
    Public Sub resetCode(ptNo As Integer, newcode As String)
        Dim strng As String
        Dim temp() As String
        strng = code(ptNo)
        If InStr(strng, "*") > 0 Then
            temp = Split(strng, "*")
            code(ptNo) = Mid(strng, 1, 1) & newcode & "*" & temp(1)
        Else
            code(ptNo) = Mid(strng, 1, 1) & newcode
        End If
    End Sub

    ''' <summary>
    ''' Ties keep the vertex tested first. When the triangle search returns 0, triangle 0's entries
    ''' are read.
    ''' </summary>
    Public Function findNearestPoint(xp As Double, yp As Double, ByRef nearDist As Double) As Integer

        'finds the triangle containing the given coordinates and returns
        'the vertex of this triangle which is nearest to them

        Dim triNo As Integer
        Dim v1 As Integer, v2 As Integer, v3 As Integer
        Dim nearvtno As Integer 'nearest vertex number
        Dim dist As Double, distn As Double

        '2018
        triNo = findStartingTriangle(xp, yp)
        v1 = v(1, triNo)
        v2 = v(2, triNo)
        v3 = v(3, triNo)

        '==================================================================

        distn = 10 ^ 30
        nearvtno = 0
        '----------------------------------------------------------
        'Find distance from point to each of the vertices;
        'find the smallest distance

        dist = distance(xp, yp, x(v1), y(v1))

        If dist < distn Then
            distn = dist
            nearvtno = v1
        End If

        dist = distance(xp, yp, x(v2), y(v2))
        If dist < distn Then
            distn = dist
            nearvtno = v2
        End If

        dist = distance(xp, yp, x(v3), y(v3))
        If dist < distn Then
            distn = dist
            nearvtno = v3
        End If

        nearDist = distn
        Return nearvtno

    End Function

    Public Function findNearestPoint(xp As Double, yp As Double, ByVal triangleNumber As Integer, ByRef neardist As Double) As Integer

        'returns the vertex of the given triangle which is nearest to the given coordinates

        Dim triNo As Integer
        Dim v1 As Integer, v2 As Integer, v3 As Integer
        Dim nearvtno As Integer
        Dim dist As Double, distn As Double

        triNo = triangleNumber
        v1 = v(1, triNo)
        v2 = v(2, triNo)
        v3 = v(3, triNo)

        '==================================================================

        distn = 10 ^ 30
        nearvtno = 0
        '----------------------------------------------------------
        'Find distance from point to each of the vertices;
        'find the smallest distance

        dist = distance(xp, yp, x(v1), y(v1))

        If dist < distn Then
            distn = dist
            nearvtno = v1
        End If

        dist = distance(xp, yp, x(v2), y(v2))
        If dist < distn Then
            distn = dist
            nearvtno = v2
        End If

        dist = distance(xp, yp, x(v3), y(v3))
        If dist < distn Then
            distn = dist
            nearvtno = v3
        End If

        neardist = distn
        Return nearvtno

    End Function

    Public Function findStartingTriangle(xp As Double, yp As Double) As Integer

        'finds the triangle containing xp, yp by marching from the last triangle found
        'and, failing that, by testing every triangle

        Dim starttriangle As Integer
        Dim i, trinum, v1, v2 As Integer
        Dim vall, max As Double
        Dim min As Double
        Dim us As Integer
        Dim seen As New clsCheckTriangleLooping

        starttriangle = Me.startingTriangle

        '2018 - new
        trinum = triLoc(xp, yp, x, y, v, E, Me.startingTriangle)

        ' With the tree built, its result is returned as it stands. startingTriangle is not
        ' updated and there is no full search.
        If BELVETECStrTreeBuilt Then '2018 added
            If trinum = 0 Then
                Return 0
            Else
                Return trinum
            End If
        End If

        seen.resetLoopSetting()

        If trinum > 0 Then
            Me.startingTriangle = trinum
            Return trinum
        End If

        'triangle routine
        min = 10 ^ 30
        max = -10 ^ 30

        ' This full search runs only when the march returned 0.
        For trinum = 1 To Me.NumTri
            starttriangle = trinum
            For i = 1 To 3

                'get first vertice
                v1 = v(i, trinum)
                v2 = v(i Mod 3 + 1, trinum)

                'check for missing vertices
                If v1 = 0 Or v2 = 0 Then
                    GoTo nextArea
                End If

                ' CrossProd > 0 then xp, yp is on right side of the vector x(v1), y(v1) to x(v2), y(v2)
                ' = 0 then on the line
                ' < 0 is left side
                vall = CrossProdXY(x(v1), y(v1), x(v2), y(v2), xp, yp)
                If vall > max Then max = vall

                If vall < min Then min = vall
                'if any side of the triangle gives a value > 0 then the point is outside the triangle
                If vall > 0 Then
                    GoTo nextArea
                End If
            Next i
            Me.startingTriangle = trinum
            Return trinum
nextArea:
        Next trinum

        Me.startingTriangle = 0
        Return 0

    End Function

    Public Function searchTrianglesForPoint(xp As Double, yp As Double) As Integer

        'it does a full search of all triangles to find the one containing the point xp, yp

        Dim i, v1, v2 As Integer
        Dim vall, max As Double
        Dim min As Double
        Dim us As Integer
        Dim starttriangle As Integer

        min = 10 ^ 30
        max = -10 ^ 30

        For trinum As Integer = 1 To Me.NumTri
            starttriangle = trinum
            For i = 1 To 3

                'get first vertice
                v1 = v(i, trinum)
                v2 = v(i Mod 3 + 1, trinum)

                'check for missing vertices
                If v1 = 0 Or v2 = 0 Then
                    GoTo nextArea
                End If

                ' CrossProd > 0 then xp, yp is on right side of the vector x(v1), y(v1) to x(v2), y(v2)
                ' = 0 then on the line
                ' < 0 is left side
                vall = CrossProdXY(x(v1), y(v1), x(v2), y(v2), xp, yp)
                If vall > max Then max = vall

                If vall < min Then min = vall
                'if any side of the triangle gives a value > 0 then the point is outside the triangle
                If vall > 0 Then
                    GoTo nextArea
                End If
            Next i
            Me.startingTriangle = trinum
            Return trinum
nextArea:
        Next trinum

        Me.startingTriangle = 0
        Return 0

    End Function

    Private Function triLoc(ByVal xp As Double, ByVal yp As Double, ByVal startTriangle As Integer, ByVal triList As List(Of Integer))

        'marches from startTriangle towards xp, yp and adds each triangle crossed to triList
        'WARNING - there can be more than one triangle with a side opposite to the searchpoint

        Dim i As Integer, K1 As Integer, L1 As Integer, LOC As Integer

        Dim trinum As Integer = -1
        Dim prevTrinum As Integer = -1

        LOC = startTriangle
        If LOC = 0 Then LOC = 1

testTri:
        Do
            For i = 1 To 3
                K1 = v(i, LOC)
                L1 = v(i Mod 3 + 1, LOC)

                If (y(K1) - yp) * (x(L1) - xp) > (x(K1) - xp) * (y(L1) - yp) Then
                    LOC = E(i, LOC)
                    triList.Add(LOC)
                    GoTo testTri
                End If
            Next
            Exit Do
        Loop

        Return LOC

    End Function

    Private Function triLoc(ByRef xp As Double, ByRef yp As Double, ByRef x() As Double, ByRef y() As Double,
   ByRef v(,) As Int32, ByRef E(,) As Int32, ByRef startTriangle As Integer) As Integer

        'this function uses a marching algorithm to search for the triangle containing the given coordinates xp, yp.
        'The search starts with some initial triangle (based on the last triangle found by this routine)
        'and crosses into the adjacent triangle over any side which has xp, yp on its outside.
        'The marcher continues until a triangle is found which contains xp,yp

        If BELVETECStrTreeBuilt Then
            ' When the tree is built it answers alone; the march and the start triangle are not
            ' used.
            Return BELVETECGetTriFromTree(xp, yp)
        End If

        Dim chk As Integer

        Dim K As Integer, L As Integer, forward As Integer, LOC As Integer

        Dim trinum As Integer = -1
        Dim prevTrinum As Integer = -1

        LOC = startTriangle
        If LOC = 0 Then
            LOC = 1
            startTriangle = 1
        End If

        ' A start triangle beyond NumTri gives 0, and callers treat 0 as not found.
        If LOC > NumTri Then
            Return 0
        End If

        chk = 0
        Dim x1 As Double, x2 As Double
        Dim prevTriangle As Integer = LOC
        Dim triList As New List(Of Integer)

testTriag:
        Do
            'stops if it is locked in a loop
            If zdat.checkTriLocForLooping Then
                ' When the loop check is on, after NumTri steps the march is given up and every
                ' triangle is tested instead.
                chk = chk + 1
                If chk >= NumTri Then
                    'use crossproduct logic search to find triangle containing xp, yp
                    LOC = searchTrianglesForPoint(xp, yp)
                    Return LOC
                End If
            End If

            For forward = 1 To 3
                K = v(forward, LOC)
                L = v(forward Mod 3 + 1, LOC)

                ' P lies strictly to the right of the side K to L, which is outside a
                ' counterclockwise triangle, so the march crosses that side. A point on a side
                ' counts as inside.
                x1 = (y(K) - yp) * (x(L) - xp)
                x2 = (x(K) - xp) * (y(L) - yp)
                If x1 > x2 Then
                    prevTriangle = LOC
                    LOC = E(forward, LOC)
                    GoTo testTriag
                End If
            Next

            Exit Do

        Loop

        Return LOC

    End Function

    Private Function TriLocDist(ByRef xp As Double, ByRef yp As Double, ByRef x() As Double, ByRef y() As Double,
   ByRef v(,) As Int32, ByRef E(,) As Int32, ByRef startTriangle As Integer) As Integer

        'Does a search for the triangle containing the given coordinates xp, yp.
        'The search starts with some initial triangle.

        'If the point is outside the current triangle the triangles around its vertex nearest
        'to the searchpoint are searched and the search moves to the one whose side is
        'closest to the searchpoint. It may take a bit longer this way but it avoids some
        'of the failures of the simple march.

        Dim chk As Integer

        Dim K As Integer, L As Integer, forward As Integer, ptNear As Integer, LOC As Integer
        Dim z1 As Double, z2 As Double
        Dim vall As Double, vall2 As Double
        Dim ix As Double, iy As Double
        Dim d As mintri
        Dim Xtriang As Boolean
        Dim trinum As Integer = -1
        Dim prevTrinum As Integer = -1


        LOC = startTriangle
        If LOC = 0 Then LOC = 1

        chk = 0
        Do
            'stops if it is locked in a loop
            If zdat.checkTriLocForLooping Then
                chk = chk + 1
                If chk >= NumTri Then
                    'use crossproduct logic search to find triangle containing xp, yp
                    LOC = searchTrianglesForPoint(xp, yp)
                    Return LOC
                End If
            End If

            Xtriang = False
            For forward = 1 To 3
                K = v(forward, LOC)
                L = v(forward Mod 3 + 1, LOC)

                z1 = (y(K) - yp) * (x(L) - xp)
                z2 = (x(K) - xp) * (y(L) - yp)

                If z1 > z2 Then
                    Xtriang = True
                    Exit For
                End If

            Next forward

            If Xtriang = False Then
                Return LOC
            End If

            'search the triangles around the vertex nearest to the search point
            ptNear = minimumvertex(xp, yp, LOC)
            Dim tris As List(Of Integer) = listTrianglesForAPoint(LOC, ptNear, True)

            d.distance = 10 ^ 30
            d.triangle = 0

            For Each t As Integer In tris
                If t = LOC Then Continue For
                'loop through each side from current
                For forward = 1 To 3
                    K = v(forward, t)
                    L = v(forward Mod 3 + 1, t)
                    'skip the sides which touch the nearest vertex
                    If K = ptNear Or L = ptNear Then Continue For

                    'get the cross product for xp,yp and the lines (ptNear to K) and (ptNear to L)
                    'if one of them is zero then the point is on that line
                    vall = CrossProdXY(xp, yp, x(ptNear), y(ptNear), x(K), y(K))

                    ' 0.01 is an absolute cross product, so the width it allows around a side
                    ' changes with the length of that side.
                    If Math.Abs(vall) < 0.01 Then  'its on the line from ptNear to K
                        Dim tempDist As Double = myUtility.distance(xp, yp, x(K), y(K))
                        If tempDist < d.distance Then
                            d.distance = tempDist
                            d.triangle = t
                            d.v1 = K
                            d.v2 = L
                            d.side = forward
                            d.nextPoint = K
                            Exit For
                        End If
                    End If
                    vall2 = CrossProdXY(xp, yp, x(ptNear), y(ptNear), x(L), y(L))
                    If Math.Abs(vall2) < 0.01 Then 'its on line from ptNear to L
                        Dim tempDist As Double = myUtility.distance(xp, yp, x(L), y(L))
                        If tempDist < d.distance Then
                            d.distance = tempDist
                            d.triangle = t
                            d.v1 = K
                            d.v2 = L
                            d.side = forward
                            d.nextPoint = L
                            Exit For
                        End If
                    End If

                    If vall * vall2 < 0 Then 'they are different signs - hence there is an intersection
                        'get intersection of the line xp,yp to ptNear with the side K to L
                        If myUtility.LineIntersectPts(xp, yp, x(ptNear), y(ptNear), x(K), y(K), x(L), y(L), ix, iy, False, smcontnum) Then
                            Dim tempDist As Double = myUtility.distance(xp, yp, ix, iy)
                            If tempDist < d.distance Then
                                d.distance = tempDist
                                'go to this triangle
                                d.triangle = t
                                d.v1 = K
                                d.v2 = L
                                d.side = forward
                                If myUtility.distance(xp, yp, x(K), y(K)) < myUtility.distance(xp, yp, x(L), y(L)) Then
                                    d.nextPoint = K
                                Else
                                    d.nextPoint = L
                                End If
                                Exit For
                            End If
                        End If
                    End If

                Next
                'we need to test whether we are INSIDE the triangle "t"

                Xtriang = False
                For forward = 1 To 3
                    K = v(forward, t)
                    L = v(forward Mod 3 + 1, t)

                    z1 = (y(K) - yp) * (x(L) - xp)
                    z2 = (x(K) - xp) * (y(L) - yp)

                    If z1 > z2 Then
                        Xtriang = True
                        Exit For
                    End If

                Next forward

                If Xtriang = False Then
                    Return t
                End If

            Next


            ' If no side was crossed, any of the triangles round the vertex that contains the
            ' point is returned.
            If d.triangle = 0 Then 'we havent found intersection
                For Each t As Integer In tris

                    Xtriang = False
                    For forward = 1 To 3
                        K = v(forward, t)
                        L = v(forward Mod 3 + 1, t)

                        z1 = (y(K) - yp) * (x(L) - xp)
                        z2 = (x(K) - xp) * (y(L) - yp)

                        If z1 > z2 Then
                            Xtriang = True
                            Exit For
                        End If

                    Next forward

                    If Xtriang = False Then
                        Return t
                    End If

                Next
            End If

            'continue the search from the triangle with the nearest side
            LOC = d.triangle

        Loop

    End Function

    Public Function minimumvertex(ByVal xp As Double, ByVal yp As Double, ByVal trinum As Integer) As Integer

        Dim minvert As Integer
        Dim distsq, mindistsq As Double
        Dim ptno, i As Integer

        mindistsq = 10 ^ 30

        For i = 1 To 3

            ptno = v(i, trinum)
            distsq = (x(ptno) - xp) * (x(ptno) - xp) + (y(ptno) - yp) * (y(ptno) - yp)

            If distsq < mindistsq Then
                minvert = ptno
                mindistsq = distsq
            End If

        Next

        Return minvert

    End Function

    ''' <summary>
    ''' Triangle skipptriangle and vertex skippoint are left out. minvertex and mintri are only
    ''' written when a vertex is closer than 10 ^ 30.
    ''' </summary>
    Public Sub minimumvertex(ByVal xp As Double, ByVal yp As Double, trilist As List(Of Integer), skipptriangle As Integer, skippoint As Integer, ByRef minvertex As Integer, ByRef mintri As Integer)

        Dim distsq, mindistsq As Double
        Dim ptno, i As Integer

        mindistsq = 10 ^ 30

        For Each t As Integer In trilist
            If t <> skipptriangle Then
                For i = 1 To 3
                    ptno = v(i, t)
                    If ptno <> skippoint Then
                        distsq = (x(ptno) - xp) * (x(ptno) - xp) + (y(ptno) - yp) * (y(ptno) - yp)
                        ' The strict comparison keeps the first of two equally close vertices.
                        If distsq < mindistsq Then
                            mindistsq = distsq
                            minvertex = ptno
                            mintri = t
                        End If
                    End If
                Next
            End If
        Next

    End Sub

    Private Function swap(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef xp As Double, ByRef yp As Double) As Boolean

        'Returns true if the common side of the triangle x1,y1 x2,y2 x3,y3 and the
        'triangle x1,y1 x2,y2 xp,yp has to be swapped, i.e. if xp,yp lies inside the
        'circumcircle of the triangle x1,y1 x2,y2 x3,y3
        '(Source Watson)

        Dim a, c, vx, U, d, f As Double

        a = x1 - x3
        c = y1 - y3
        vx = x2 - x3
        d = y2 - y3
        U = x1 - xp
        f = y1 - yp
        Dim x4 As Double = x2 - xp
        Dim y4 As Double = y2 - yp

        ' ZK and Zn are dot products that give the sign of the cosine of the angles at P3 and at
        ' P, which face the shared side P1-P2. Two acute angles sum below 180 degrees, so no swap;
        ' two obtuse ones sum above 180, so swap.
        Dim ZK As Double = a * vx + c * d
        Dim Zn As Double = x4 * U + f * y4
        If ZK >= 0 And Zn >= 0 Then Return False
        If ZK < 0 And Zn < 0 Then Return True

        ' In the mixed case the sign of sin(a + b) decides the result. A negative value means the
        ' angles sum above 180 degrees and P lies inside the circumcircle.
        Dim Zk1 As Double = a * d - vx * c
        Dim Zn1 As Double = x4 * f - U * y4
        If Zk1 * Zn + Zn1 * ZK < 0 Then Return True

        Return False

    End Function

    Private Function Nint(ByRef A As Double) As Integer


        'function to return nearest integer value

        If A >= 0 Then
            ' Halves round away from zero: 2.5 gives 3 and -2.5 gives -3.
            Return CInt(Fix(A + 0.5))
        End If
        Return -Fix(-A + 0.5)


    End Function

    Public Function addPoly(ByRef xydArray() As Double, ByRef label As String) As Boolean
        Dim pointsList As New Teigha.Geometry.Point3dCollection
        If InStr(label, "DUM", vbTextCompare) > 0 Then
            Debug.Print("here")
        End If
        ' xydArray holds x, y, z triples, so its length must be a multiple of 3.
        For i As Integer = 0 To UBound(xydArray) Step 3
            Dim p As New Teigha.Geometry.Point3d(xydArray(i), xydArray(i + 1), xydArray(i + 2))
            pointsList.Add(p)
        Next
        addPoly(pointsList, label)
    End Function

    Public Sub checkz(value As Double)
        Const tol As Double = 200
        If Math.Abs(value) > tol Then

        End If
    End Sub

End Class

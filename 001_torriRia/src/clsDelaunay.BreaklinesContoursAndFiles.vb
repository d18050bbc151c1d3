' Extends the Delaunay triangulation class with edge flipping, breakline processing, contour
' tracing and the text files that store the model. Edge flipping uses the shared quad array:
' makeQuadrilateral fills it from two neighbouring triangles, then checkCOnvex, newSideIntersects,
' swapTriangles and searchQuad all read it. Triangle data is kept in 1-based arrays, v(corner,
' triangle) for vertices, E(side, triangle) for neighbours, and x, y, z per point, and a nonzero
' deletedINT entry removes a triangle from every scan. Contours need tridata levels from
' initialiseDataOLD and the finished array from resetFinished before generateAContour is called,
' first with first set to True. writeData saves model.mshASC and then model.mshBKL, and
' readBreakLines reloads the breakline file. With Option Compare Text, the string equality tests
' on model source names ignore case.
Option Compare Text
Imports Teigha.Geometry
Imports System.IO
Imports rendaRo.clsReadCLass
Partial Public Class clsDelaunay

    ''' <summary>
    ''' Tests whether the segment p1-p2 crosses the diagonal quad(1)-quad(3), so makeQuadrilateral
    ''' must have filled quad first. The result comes straight from myUtility.LineIntersectPts, and
    ''' the crossing point it writes into ptx and pty is discarded.
    ''' </summary>
    Public Function newSideIntersects(ByRef p1 As Integer, ByRef p2 As Integer) As Boolean


        Dim p1a As Integer
        Dim p2a As Integer
        p1a = quad(1).point
        p2a = quad(3).point
        ' A diagonal that shares an endpoint with the segment only touches it at a vertex, so it
        ' counts as no crossing and no geometry is computed.
        If p1a = p1 Or p1a = p2 Or p2a = p1 Or p2a = p2 Then
            Return False
        End If

        Dim ptx As Double
        Dim pty As Double

        Return myUtility.LineIntersectPts(x(p1a), y(p1a), x(p2a), y(p2a), x(p1), y(p1), x(p2), y(p2), ptx, pty, False, 0)

    End Function
    ''' <summary>
    ''' Flips the shared edge quad(2)-quad(4) to the other diagonal quad(1)-quad(3), giving
    ''' triangles (q1,q2,q3) and (q1,q3,q4). Setting all three neighbours to the partner is a
    ''' placeholder: updateEdgeList later overwrites every side that lies on an outer quad edge, so
    ''' only the new diagonal side keeps the partner, which is the right neighbour.
    ''' </summary>
    Public Sub swapTriangles(ByRef OneTriangle As Integer, ByRef SecTriangle As Integer)

        'creates new triangles and updates triangles
        v(1, OneTriangle) = quad(1).point
        v(2, OneTriangle) = quad(2).point
        v(3, OneTriangle) = quad(3).point
        E(1, OneTriangle) = SecTriangle
        E(2, OneTriangle) = SecTriangle
        E(3, OneTriangle) = SecTriangle

        v(1, SecTriangle) = quad(1).point
        v(2, SecTriangle) = quad(3).point
        v(3, SecTriangle) = quad(4).point
        E(1, SecTriangle) = OneTriangle
        E(2, SecTriangle) = OneTriangle
        E(3, SecTriangle) = OneTriangle
        Dim determinant As Double
        Dim temp As Integer

        ' leftPoint is negative when the third vertex is right of v1->v2, which means clockwise
        ' order, so v2 and v3 are swapped to make the winding counter-clockwise. For
        ' (0,0),(1,0),(0,1) the value is (1*1-0*0)/1 = 1, so no swap happens.
        determinant = leftPoint(v(1, OneTriangle), v(2, OneTriangle), v(3, OneTriangle))
        If determinant < 0 Then
            temp = v(2, OneTriangle)
            v(2, OneTriangle) = v(3, OneTriangle)
            v(3, OneTriangle) = temp
        End If
        determinant = leftPoint(v(1, SecTriangle), v(2, SecTriangle), v(3, SecTriangle))
        If determinant < 0 Then
            temp = v(2, SecTriangle)
            v(2, SecTriangle) = v(3, SecTriangle)
            v(3, SecTriangle) = temp
        End If
        ' Runs after the winding fix because side i is defined as v(i)->v(i+1), so swapping
        ' vertices changes which side index each neighbour belongs to.
        updateEdgeList(OneTriangle)
        updateEdgeList(SecTriangle)
        ' When the zdat checkTrianglesAfterInsert flag is set, checkEdgesAfterPointInsert also
        ' runs on the result.
        If zdat.checkTrianglesAfterInsert Then
            checkEdgesAfterPointInsert()
        End If
    End Sub
    ''' <summary>
    ''' Sets one neighbour entry directly and leaves the neighbour's reverse link alone, so the
    ''' caller must keep both sides consistent.
    ''' </summary>
    Public Sub updateEdgeList(ByRef updateTriangle As Integer, ByVal side As Integer, ByVal newEdgeTriangle As Integer)

        'ensures that the edge list for triangles is kept up to date
        'called after the deletion of a spike triangle
        'UpdateTriangle is the triangle there whos edge list needs to be
        'updated. It is at the junction with the spike triangle
        'NewEdgeTriangle is new edge exceident to updatetriangle.
        'Side is index of side to be updated
        E(side, updateTriangle) = newEdgeTriangle
    End Sub

    ''' <summary>
    ''' For each side, with side 3 wrapping from v(3) back to v(1), the code looks the side up among
    ''' the four outer quad edges. On a match it records the outside triangle as this side's
    ''' neighbour and writes the reverse link into that triangle at the side found by
    ''' findSideForPoints. The diagonal is not a quad edge, so it is never matched here.
    ''' </summary>
    Public Sub updateEdgeList(ByRef OneTriangle As Integer)

        Dim i As Integer
        Dim adjacenttri As Integer
        Dim point1 As Integer
        Dim point2 As Integer
        Dim iReturn As Integer

        For i = 1 To 3

            point1 = v(i, OneTriangle)
            If i = 3 Then point2 = v(1, OneTriangle) Else point2 = v(i + 1, OneTriangle)
            If searchQuad(point1, point2, adjacenttri) = True Then

                iReturn = findSideForPoints(adjacenttri, point1, point2)
                E(i, OneTriangle) = adjacenttri
                E(iReturn, adjacenttri) = OneTriangle
            End If
        Next

    End Sub

    ''' <summary>
    ''' Matches the edge in either direction against the quad's four edges, with edge 4 wrapping
    ''' from quad(4) to quad(1). On a match it returns the neighbour stored for that edge, which is
    ''' 0 when makeQuadrilateral found no triangle beyond it.
    ''' </summary>
    Public Function searchQuad(ByRef p1 As Integer, ByRef p2 As Integer, ByRef adjacentTri As Integer) As Boolean

        Dim point1 As Integer
        Dim point2 As Integer
        Dim i As Integer

        For i = 1 To 4
            point1 = quad(i).point
            If i = 4 Then point2 = quad(1).point Else point2 = quad(i + 1).point
            If (point1 = p1 And point2 = p2) Or (point1 = p2 And point2 = p1) Then
                adjacentTri = quad(i).adjacentTriangle
                Return True
            End If
        Next
        ' When no edge matches, adjacentTri is cleared to 0 so the caller never sees a value left
        ' over from before.
        adjacentTri = 0 : Return False
    End Function
    ''' <summary>
    ''' Builds the four-point ring around two triangles that share the edge triPt1-triPt2. The
    ''' caller passes each triangle's side index for that edge.
    ''' </summary>
    Public Sub makeQuadrilateral(ByRef OneTriangle As Integer, ByRef OneTriSide As Integer, ByRef SecTriangle As Integer, ByRef SecTriSide As Integer, ByRef triPt1 As Integer, ByRef triPt2 As Integer)

        ' ReDim clears quad on every call and leaves index 0 unused, so no corner or neighbour
        ' from an earlier flip survives.
        ReDim quad(4)
        'Makes the smallest quadrilateral using two triangles and 2 left over points
        'Will work out the points that form the quad and also the adjacent triangles if any
        'quad(1).point is the point opposite the left over point on the triangle 1
        'quad(2).point is the point on the curve of triangle 1
        'quad(3).point is oppsite the left over point on triangle 2
        'quad(4).point is the point on the curve of Trianle 2
        Select Case OneTriSide
            ' Side k runs v(k)->v(k+1), so the vertex opposite it is v(k+2), wrapping: side 1
            ' gives v(3), side 2 gives v(1) and side 3 gives v(2).
            Case 1
                quad(1).point = v(3, OneTriangle)
            Case 2
                quad(1).point = v(1, OneTriangle)

            Case 3
                quad(1).point = v(2, OneTriangle)

        End Select
        quad(2).point = triPt1
        quad(4).point = triPt2

        Select Case SecTriSide
            Case 1
                quad(3).point = v(3, SecTriangle)
            Case 2
                quad(3).point = v(1, SecTriangle)

            Case 3
                quad(3).point = v(2, SecTriangle)

        End Select
        Dim iReturn As Integer
        ' Edges q1-q2 and q4-q1 belong to the first triangle and edges q2-q3 and q3-q4 to the
        ' second, so each outer neighbour is read from the triangle that owns that edge.
        iReturn = findSideForPoints(OneTriangle, quad(1).point, quad(2).point)
        quad(1).adjacentTriangle = E(iReturn, OneTriangle)

        iReturn = findSideForPoints(SecTriangle, quad(2).point, quad(3).point)
        quad(2).adjacentTriangle = E(iReturn, SecTriangle)

        iReturn = findSideForPoints(SecTriangle, quad(3).point, quad(4).point)
        quad(3).adjacentTriangle = E(iReturn, SecTriangle)

        iReturn = findSideForPoints(OneTriangle, quad(4).point, quad(1).point)
        quad(4).adjacentTriangle = E(iReturn, OneTriangle)

    End Sub
    ''' <summary>
    ''' The flip is allowed only when q2 and q4 lie on opposite sides of the diagonal q1-&gt;q3,
    ''' which makes the quad convex. For example, with q1=(0,0), q3=(2,0), q2=(1,-1) and q4=(1,1),
    ''' the values are -1 and +1, so the result is True.
    ''' </summary>
    Public Function checkCOnvex() As Boolean




        Dim determinate1 As Double
        Dim determinate2 As Double
        Dim areaOfTri As Double

        determinate1 = leftPoint(quad(1).point, quad(3).point, quad(2).point)
        determinate2 = leftPoint(quad(1).point, quad(3).point, quad(4).point)

        ' leftPoint gives a perpendicular distance, so a point within 0.001 of the diagonal counts
        ' as on it and the quad is rejected, which avoids making zero-area triangles.
        If Math.Abs(determinate1) < 0.001 Or Math.Abs(determinate2) < 0.001 Then Return False

        If (determinate1 < 0 And determinate2 > 0) Or (determinate1 > 0 And determinate2 < 0) Then
            Return True
        End If
        Return False
    End Function
    Private Function Convex(ByRef point1 As Integer, ByRef point2 As Integer, ByRef point3 As Integer, ByRef Point4 As Integer) As Boolean
        Convex = False
    End Function


    ''' <summary>
    ''' Returns the scalar 2D cross product, which is positive when Vec2 turns counter-clockwise
    ''' from Vec1.
    ''' </summary>
    Private Function CrossProd(ByRef Vec1 As Vector, ByRef Vec2 As Vector) As Double

        CrossProd = Vec1.x * Vec2.y - Vec1.y * Vec2.x
    End Function

    ''' <summary>
    ''' Returns the signed perpendicular distance of p3 from the line through p1 and p2: the cross
    ''' product divided by the length of p1-p2. The value is positive when p3 is to the left. If p1
    ''' and p2 coincide, lineLength is zero and the Double division gives NaN or infinity instead of
    ''' raising an error.
    ''' </summary>
    Private Function leftPoint(ByRef p1 As Integer, ByRef p2 As Integer, ByRef p3 As Integer) As Double


        Dim dx1 As Double
        Dim dx2 As Double
        Dim dy1 As Double
        Dim dy2 As Double
        Dim lineLength As Double

        dx1 = x(p2) - x(p1)
        dy1 = y(p2) - y(p1)
        dx2 = x(p3) - x(p1)
        dy2 = y(p3) - y(p1)
        lineLength = Math.Sqrt(dx1 * dx1 + dy1 * dy1)
        Return (dx1 * dy2 - dx2 * dy1) / lineLength
    End Function
    ''' <summary>
    ''' Compares the point pairs without regard to order, so the segment a-b matches the side b-a.
    ''' </summary>
    Public Function isSide(ByRef break1 As Integer, ByRef break2 As Integer, ByRef triPt1 As Integer, ByRef triPt2 As Integer) As Boolean


        If break1 = triPt1 And break2 = triPt2 Then Return True
        If break2 = triPt1 And break1 = triPt2 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Tests p3 against the infinite line through break1 and break2, not the segment, so a point
    ''' beyond either end within 0.001 of the line still counts. distance1 is set only when the
    ''' point is on the line and is 0 otherwise.
    ''' </summary>
    Public Function colinear(ByRef break1 As Integer, ByRef break2 As Integer, ByRef triPoint As Integer, ByRef distance1 As Double) As Boolean

        'checks to see that the triBreak line and tri side line are paralle or
        'lie on top of one another...determine this test about a distance of less than 0.001
        'Note that if the two lines are sitting on top of one another then the triPt and line
        'start point can not be the same so first check for this.
        'distance1 is the distance from the start of the break line to the triPoint


        If Math.Abs(leftPoint(break1, break2, triPoint)) < 0.001 Then

            distance1 = distance(x(break1), y(break1), x(triPoint), y(triPoint))

            Return True
        Else
            distance1 = 0
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns True if either triangle point lies within 0.001 of the break line. So one collinear
    ''' point is enough, and the other may lie anywhere.
    ''' </summary>
    Public Function colinear(ByRef break1 As Integer, ByRef break2 As Integer, ByRef triPt1 As Integer, ByRef triPt2 As Integer) As Boolean

        'checks to see that the triBreak line and tri side line are paralle or
        'lie on top of one another...determine this test about a distance of less than 0.001
        'Note that if the two lines are sitting on top of one another then the triPt and line
        'start point can not be the same so first check for this.


        Dim retVal As Boolean
        Dim lineLength As Double
        retVal = True
        ' A shared endpoint always counts as collinear, and it is checked before any leftPoint
        ' call.
        If break1 = triPt1 Then Return True
        If break1 = triPt2 Then Return True
        If break2 = triPt1 Then Return True
        If break2 = triPt2 Then Return True
        If Math.Abs(leftPoint(break1, break2, triPt1)) < 0.001 Then Return retVal
        If Math.Abs(leftPoint(break1, break2, triPt2)) < 0.001 Then Return retVal

        retVal = False
        Return retVal

    End Function

    Public Sub clearAllPoints()
        ' All point and triangle storage is reset through resetArrays.
        resetArrays()
    End Sub
    ''' <summary>
    ''' Marks each breakline segment whose two points are already joined by a triangle edge, so
    ''' processBreakPoints can skip it. It first builds, from live triangles only, a list for each
    ''' point of the points it shares an edge with. A shared edge is added once by each of its two
    ''' triangles, so lists can hold duplicates, which Contains does not mind.
    ''' </summary>
    Public Sub checkIsBreakLineTriangleSide()

        Dim newArray(nPoints) As clsTriangleSidesFromPoint
        Dim v1 As Integer
        Dim v2 As Integer
        Dim v3 As Integer
        Dim i As Integer

        ' Index 0 is filled too, so a point number of 0 can be looked up without an error.
        For i = 0 To nPoints
            newArray(i) = New clsTriangleSidesFromPoint
            newArray(i).pointNumber = i
        Next i
        For i = 1 To NumTri

            If deletedINT(i) <> 0 Then Continue For

            v1 = v(1, i)
            v2 = v(2, i)
            v3 = v(3, i)
            newArray(v1).sideList.Add(v2)
            newArray(v1).sideList.Add(v3)

            newArray(v2).sideList.Add(v1)
            newArray(v2).sideList.Add(v3)

            newArray(v3).sideList.Add(v1)
            newArray(v3).sideList.Add(v2)

        Next

        For i = 0 To polyBreak.Count - 1
            v1 = polyBreak(i).p1
            v2 = polyBreak(i).p2
            ' A nonzero duplicates entry gives the point number that replaced this one, so a
            ' breakline drawn to a merged point is tested against the point kept in the mesh.
            If duplicates(v1) <> 0 Then v1 = duplicates(v1)
            If duplicates(v2) <> 0 Then v2 = duplicates(v2)
            If newArray(v1).sideList.Contains(v2) Then
                polyBreak(i).isALine = True
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Forces each breakline segment that is not yet a triangle edge into the mesh. For each
    ''' segment, BreakLine is called repeatedly, and when it returns 9 CreateBreakList runs, until
    ''' CreateBreakList reports normal termination. Any other BreakLine result ends the attempt at
    ''' once. Collected break triangles are inserted only when numbreak is above zero afterwards.
    ''' </summary>
    Public Sub processBreakPoints()

        Dim index As Integer
        Dim breakp1 As Integer
        Dim breakp2 As Integer
        Dim error1 As Integer
        Dim traverseWay As Integer
        Dim stopProcessing As Boolean
        Dim autoCorr As clsCheckTriangleLooping
        Dim check As Integer

        autoCorr = New clsCheckTriangleLooping
        stopProcessing = False
        ' The counter and the 0.001 duplicate tolerance are reset on every call, matching the
        ' tolerance used by the geometric tests in this class.
        breakLineExistCounter = 0 'used for the number of times that the breakLine has been checked
        duplicateTolerance = 0.001
        duplicateScaled = duplicateTolerance

        Dim breaklineToDo As Integer
        ' breaklineToDo receives the index of the segment whose endpoints match the fixed
        ' coordinates searched by checkBreakLine.
        breaklineToDo = checkBreakLine()
        For i As Integer = 0 To polyBreak.Count - 1
            drawswaps = False
            If polyBreak(i).isALine Then Continue For 'skip line segments
            breakp1 = polyBreak(i).p1
            breakp2 = polyBreak(i).p2
            If duplicates(breakp1) <> 0 Then
                breakp1 = duplicates(breakp1)
            End If
            If duplicates(breakp2) <> 0 Then
                breakp2 = duplicates(breakp2)
            End If
            ' After duplicate mapping, a point number of zero or less cannot index the coordinate
            ' arrays meaningfully, so that segment is skipped.
            If breakp1 <= 0 Then Continue For
            If breakp2 <= 0 Then Continue For
            Dim counter As Integer
            stopProcessing = False

            Dim finishedBreakLine As Integer
            Dim triPt1 As Integer
            Dim triPt2 As Integer
            Dim terminationStatus As BreakListExitCondition
            ' The break list is cleared once per segment, before its retry loop, so triangles
            ' collected for one segment are never inserted for another.
            clearBreakLines()
            counter = 0
            Do Until stopProcessing
                counter += 1
                ' After 250 passes the attempt is abandoned and numbreak is set to 0, so nothing
                ' partial is inserted for this segment.
                If counter > 250 Then
                    numbreak = 0
                    stopProcessing = True
                    Exit Do
                End If
                index = BreakLine(breakp1, breakp2, triPt1, triPt2)
                If index = 9 Then
                    terminationStatus = CreateBreakList(breakp1, breakp2, triPt1, triPt2, error1)
                    If terminationStatus = BreakListExitCondition.normalTermination Then

                        stopProcessing = True

                    End If
                Else
                    stopProcessing = True
                End If

            Loop

            For iloop As Integer = 1 To numbreak
                For j As Integer = 1 To breakTri(iloop).numLines

                Next

            Next

            If numbreak > 0 Then
                insertBreaklines()
            End If
        Next
        autoCorr.resetLoopSetting()
    End Sub
    ''' <summary>
    ''' Searches for the segment whose raw endpoints match two fixed coordinate points within 0.001,
    ''' in either direction, and returns its 0-based index. The raw endpoint numbers are used, not
    ''' the ones mapped through duplicates. If no segment matches, lineIndex keeps its default of 0.
    ''' </summary>
    Public Function checkBreakLine() As Integer

        Dim startPT As clsXYPoint
        Dim endPt As clsXYPoint
        Dim linep1 As clsXYPoint
        Dim linep2 As clsXYPoint
        Dim lineIndex As Integer


        startPT = New clsXYPoint(206581.961, 609338.1068)
        endPt = New clsXYPoint(206581.961, 609349.4674)
        For i As Integer = 0 To polyBreak.Count - 1
            linep1 = New clsXYPoint(x(polyBreak(i).p1), y(polyBreak(i).p1))
            linep2 = New clsXYPoint(x(polyBreak(i).p2), y(polyBreak(i).p2))

            If pointsMatch(startPT, linep1) And pointsMatch(endPt, linep2) Then
                lineIndex = i
                Exit For
            ElseIf pointsMatch(startPT, linep2) And pointsMatch(endPt, linep1) Then
                lineIndex = i
                Exit For
            End If
        Next
        checkBreakLine = lineIndex
    End Function
    ''' <summary>
    ''' Tolerance is per axis, so it forms a square rather than a circle. For example, (0,0) and
    ''' (0.0009,0.0009) match even though they are about 0.00127 apart.
    ''' </summary>
    Public Function pointsMatch(ByVal p1 As clsXYPoint, ByVal p2 As clsXYPoint) As Boolean
        If Math.Abs(p1.x - p2.x) < 0.001 Then
            If Math.Abs(p1.y - p2.y) < 0.001 Then Return True
        End If

        Return False
    End Function
    Public Sub drawOneTriangle(ByRef triNumber As Integer)


        Dim v1 As Integer
        Dim v2 As Integer
        Dim v3 As Integer

    End Sub

    ''' <summary>
    ''' bdy holds triples whose first two values are x and y; the third is skipped by the step of 3.
    ''' lastIndex is the x of the final triple: with 4 points there are 12 values, UBound is 11 and
    ''' lastIndex is 9. If the first and last points agree within 0.001, the first is snapped
    ''' exactly onto the last and no closing point is added. Otherwise the first point is appended
    ''' again to close the ring. nk is never assigned, so 0 is passed.
    ''' </summary>
    Public Sub passInBoundary(ByRef bdy() As Double)

        ' THIS SUBROUTINE TAKES BOUNDARY, ENSURES INFILL COMPLETE
        Dim i As Integer

        Dim nk As Double
        Dim close As Boolean

        close = False

        Dim lastIndex As Integer
        lastIndex = UBound(bdy) - 2

        If Math.Abs(bdy(0) - bdy(lastIndex)) < 0.001 And Math.Abs(bdy(1) - bdy(lastIndex + 1)) < 0.001 Then

            close = False : bdy(0) = bdy(lastIndex) : bdy(1) = bdy(lastIndex + 1)

        Else
            close = True
        End If

        For i = 0 To UBound(bdy) - 1 Step 3
            Poly.AddPoints(bdy(i), bdy(i + 1), nk, "ABC")
        Next

        If close = True Then
            Poly.AddPoints(bdy(0), bdy(1), nk, "ABC")
        End If

    End Sub

    'sets up the size of the various arrays to be used in the DTM triangulation process
    Public Sub initialiseDataOLD(ByRef majorInterval As Double, ByRef minorInterval As Double)

        'initialse data calculates the usefull data for accessing the data when calculating contours.
        'calculates the maximum and minumum level of each triangle that contour passes through
        Dim I As Integer
        Dim j As Integer

        Dim Max1 As Double
        Dim Min1 As Double

        ' Each live triangle's vertex height range is stored in tridata and widened into
        ' tinMinLevel and tinMaxLevel. The starting sentinels of plus and minus 1e9 are replaced
        ' by the first real heights.
        ReDim flatPoints(UBound(x))
        tinMaxLevel = -1000000000.0#
        tinMinLevel = 1000000000.0#
        myMinorInterval = minorInterval
        myMajorInterval = majorInterval

        For I = 1 To NumTri

            If deletedINT(I) <> 0 Then Continue For
            Min1 = z(v(1, I))
            Max1 = Min1

            For j = 2 To 3

                If z(v(j, I)) < Min1 Then Min1 = z(v(j, I))
                If z(v(j, I)) > Max1 Then Max1 = z(v(j, I))
            Next

            tridata(I).maxLevel = Max1
            tridata(I).minLevel = Min1

            If Max1 > tinMaxLevel Then tinMaxLevel = Max1
            If Min1 < tinMinLevel Then tinMinLevel = Min1
            ' The interval block runs only when both intervals exceed smcontnum in size.
            If Math.Abs(majorInterval) > smcontnum And Math.Abs(minorInterval) > smcontnum Then
                'check to see that at least one contour lies betweenthe heights

                Dim sameMajor As Boolean
                Dim sameMinor As Boolean
                Dim newcont As Double
                Dim newIndex As Integer

                sameMajor = False
                sameMinor = False

                Max1 = Max1 + 0
                Min1 = Min1 - 0

                ' Assigning Max1/minorInterval to an Integer rounds to the nearest whole number,
                ' which can round up. For example, Max1 = 10.7 and interval = 1 give newIndex 11
                ' and newcont 11, which is above 10.7, so newcont becomes 10.7 - 1 = 9.7.
                newIndex = Max1 / minorInterval
                newcont = newIndex * minorInterval

                If newcont > Max1 Then newcont = Max1 - minorInterval

                If newcont < Min1 Then
                    'not found a minor contour so look for a major contour
                    newIndex = Max1 / majorInterval
                    newcont = newIndex * majorInterval
                    If newcont > Max1 Then newcont = Max1 - majorInterval
                End If

            End If
        Next
    End Sub

    'gets the highest and smallest z values for the terrain
    Public Sub findmeshLevels()
        Dim I As Integer, j As Integer
        ' The sentinels start at -1e11 for the maximum and +1e11 for the minimum. Unlike
        ' initialiseDataOLD, this loop includes triangles flagged in deletedINT.
        maxLevel = -1E+11
        minLevel = -maxLevel

        For I = 1 To NumTri
            For j = 1 To 3

                If z(v(j, I)) > maxLevel Then maxLevel = z(v(j, I))
                If z(v(j, I)) < minLevel Then minLevel = z(v(j, I))
            Next
        Next
    End Sub




    'used for working out if contour number of flat triangle needs to bedrawn 

    Public Sub resetFinished()

        ' ReDim gives a fresh array of False values indexed 0 to NumTri, so every triangle becomes
        ' a contour candidate again.
        ReDim finished(NumTri)

    End Sub

    Public Sub resetFlat()


    End Sub

    'used for working out not to rewalk a triangle
    Public Sub resetVisited()

        ' Clears every visited flag so a new tracing pass can enter any triangle.
        ReDim visited(NumTri)

    End Sub

    ''' <summary>
    ''' These values come from initialiseDataOLD, so they stay at the 1e9 sentinels until it has
    ''' run.
    ''' </summary>
    Public Sub returnLevelRange(ByRef minLev As Double, ByRef maxLev As Double)
        minLev = tinMinLevel
        maxLev = tinMaxLevel

    End Sub

    ''' <summary>
    ''' Traces one contour at the given level into xy and returns True when a trace ends. A level
    ''' outside the model range returns False with xy empty. On the first call, visited and the
    ''' search position are reset and first is set to False through ByRef, so later calls resume
    ''' scanning after the last start triangle. The trace walks from triangle to neighbour across
    ''' the side where the level crosses. When it first hits the model edge or a deleted triangle,
    ''' it reverses the points and continues from the other side of the start triangle, so the
    ''' finished line runs from one end to the other.
    ''' </summary>
    Public Function generateAContour(ByRef level As Double, ByRef first As Boolean, ByRef xy As List(Of Point2d)) As Boolean
        Dim startTri As Integer
        Dim side As Integer
        Dim sideLocation As Integer 'the triangle side of the contour crossong point
        Dim xv As Double
        Dim yv As Double
        Dim p1 As Integer
        Dim p2 As Integer
        Dim contourCompleted As Boolean
        Dim nextTri As Integer
        Dim contourComplete As Boolean
        Dim contourReversed As Boolean
        Dim p1initial As Integer
        Dim p2initial As Integer
        Dim sideInitialLocation As Integer
        Dim xyInitial As Double
        Dim yInitial As Double
        Dim startTrinumber As Integer


        ' Setting the counter to -1 makes addPoint skip its duplicate check for the first point.
        contourCounter = -1
        xy = New List(Of Point2d)
        If level < tinMinLevel Then Exit Function
        If level > tinMaxLevel Then Exit Function

        If first Then
            resetVisited()
            lastSearchPosition = 1
            first = False
        End If
        If Not findnextContourTriangle(level, startTri) Then Return False

        'if we get here then we are ready to calculate the contour in a triangle
        side = 0
        ' Side 0 excludes no side, so the first side that brackets the level becomes the start
        ' crossing. Its endpoints are kept in p1initial and p2initial for the reversal.
        findOneSide(startTri, side, sideLocation, level, xyInitial, yInitial, p1initial, p2initial)


        addPoint(xy, xyInitial, yInitial)
        side = sideLocation
        nextTri = startTri
        sideInitialLocation = sideLocation
        startTrinumber = startTri
        contourComplete = False
        p1 = p1initial
        p2 = p2initial
        contourReversed = False
        Do

            visited(startTri) = True
            findOneSide(startTri, side, sideLocation, level, xv, yv, p1, p2)
            addPoint(xy, xv, yv)
            ' The neighbour across the exit side is the next triangle. The exit side's endpoints
            ' in p1 and p2 are used below to find which side of that neighbour the contour enters
            ' through.
            nextTri = E(sideLocation, startTri)
            Dim nxtTri As Boolean
            nxtTri = False
            If contourReversed = False And nextTri = 0 Then nxtTri = True
            If contourReversed = False And deletedINT(nextTri) > 0 Then nxtTri = True
            ' Only the first edge hit causes a reversal, because contourReversed blocks later
            ' ones. reverseContour leaves the start crossing as the last point, so new points
            ' continue from it.
            If nxtTri = True Then
                'the contour has reached the edge of the model - reverse it and
                'continue from the other side of the starting triangle
                contourReversed = True
                reverseContour(xy)
                nextTri = E(sideInitialLocation, startTrinumber)
                p1 = p1initial
                p2 = p2initial
            End If

            ' The trace ends at the model edge, at a deleted triangle, on returning to the start
            ' triangle, or on reaching any visited triangle, which also closes loops.
            If nextTri = 0 Then
                contourComplete = True
                Exit Do

            ElseIf visited(nextTri) = True Then
                contourComplete = True
                Exit Do
            ElseIf nextTri = startTrinumber Then
                contourComplete = True
                Exit Do
            ElseIf deletedINT(nextTri) > 0 Then
                contourComplete = True
                Exit Do

            End If
            side = findSideForPoints(nextTri, p1, p2)
            startTri = nextTri

        Loop Until contourCompleted

        generateAContour = contourComplete

    End Function
    ''' <summary>
    ''' Finds the first side, skipping currentside, whose endpoint heights bracket the level
    ''' inclusively, and interpolates the crossing point on it. The bounds are inclusive, so a
    ''' vertex exactly at the level matches both of its sides and the lower side index wins. If no
    ''' side matches, sideLocation is 0 and p1 and p2 are left at the last side examined.
    ''' </summary>
    Public Sub findOneSide(ByRef startTri As Integer, ByRef currentside As Integer, ByRef sideLocation As Integer, ByRef level As Double, ByRef xv As Double, ByRef yv As Double, ByRef p1 As Integer, ByRef p2 As Integer)
        Dim i As Integer
        Dim L As Double
        Dim R As Double

        For i = 1 To 3
            If i <> currentside Then
                p1 = v(i, startTri)
                If i = 3 Then p2 = v(1, startTri) Else p2 = v(i + 1, startTri)

                If z(p1) < z(p2) Then
                    L = z(p1) : R = z(p2)
                Else
                    L = z(p2) : R = z(p1)
                End If
                If level >= L And level <= R Then
                    interpolateHeight(p1, p2, level, xv, yv)
                    sideLocation = i
                    Exit Sub
                End If
            End If
        Next
        sideLocation = 0

    End Sub
    ''' <summary>
    ''' Computes the same crossing as interpolateHeight: x and y are each interpolated linearly
    ''' against z at the given level.
    ''' </summary>
    Public Sub interpolateHeightZT(ByRef p1 As Integer, ByRef p2 As Integer, ByRef level As Double, ByRef xv As Double, ByRef yv As Double)
        'finds the screen coordinate for the spot height
        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double
        Dim Z1 As Double
        Dim Z2 As Double
        X1 = x(p1)
        Y1 = y(p1)
        Z1 = z(p1)
        X2 = x(p2)
        Y2 = y(p2)
        Z2 = z(p2)


        If X1 = X2 Then
            xv = X1
        Else
            RoadPtsInterpolate(Z1, X1, Z2, X2, level, xv)
        End If

        If Y1 = Y2 Then
            yv = Y1
        Else
            RoadPtsInterpolate(Z1, Y1, Z2, Y2, level, yv)
        End If

    End Sub

    ''' <summary>
    ''' Uses z as the independent variable: xv = X1 + (level - Z1)*(X2 - X1)/(Z2 - Z1), and the same
    ''' for yv. For example, X1=0, Z1=10, X2=4, Z2=14 and level 11 give xv = 1. If Z1 equals Z2,
    ''' RoadPtsInterpolate returns the first point's ordinate.
    ''' </summary>
    Public Sub interpolateHeight(ByRef p1 As Integer, ByRef p2 As Integer, ByRef level As Double, ByRef xv As Double, ByRef yv As Double)
        'finds the screen coordinate for the spot height
        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double
        Dim Z1 As Double
        Dim Z2 As Double

        X1 = x(p1)
        Y1 = y(p1)
        Z1 = z(p1)
        X2 = x(p2)
        Y2 = y(p2)
        Z2 = z(p2)


        If X1 = X2 Then
            xv = X1
        Else
            RoadPtsInterpolate(Z1, X1, Z2, X2, level, xv)
        End If

        If Y1 = Y2 Then
            yv = Y1
        Else
            RoadPtsInterpolate(Z1, Y1, Z2, Y2, level, yv)
        End If

    End Sub
    ''' <summary>
    ''' Works the other way from interpolateHeight: it returns the level at the given xv. When the
    ''' side is vertical in x, it uses yv instead, since x cannot separate the two ends.
    ''' </summary>
    Public Sub interpolateHeightForSection(ByRef p1 As Integer, ByRef p2 As Integer, ByRef xv As Double, ByRef yv As Double, ByRef level As Double)
        'Finds the ordinate for the level
        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double
        Dim Z1 As Double
        Dim Z2 As Double

        X1 = x(p1)
        Y1 = y(p1)
        Z1 = z(p1)
        X2 = x(p2)
        Y2 = y(p2)
        Z2 = z(p2)


        If X1 = X2 Then
            RoadPtsInterpolate(Y1, Z1, Y2, Z2, yv, level)

        Else
            RoadPtsInterpolate(X1, Z1, X2, Z2, xv, level)

        End If

    End Sub

    ''' <summary>
    ''' Both coordinates must be within 0.001 of the last stored point for the new point to be
    ''' dropped, so consecutive repeats from shared sides are not added twice.
    ''' </summary>
    Private Sub addPoint(ByRef xy As List(Of Point2d), ByRef xv As Double, ByRef yv As Double)
        'adds a point to the end of the array - 
        'do not add a point if the last point added is already there... so we can have
        'endPoint = startPoint in the array. 
        'remember to keep the contourCounter up to date with the number of points in the array

        If contourCounter >= 0 Then
            If Math.Abs(xv - xy(contourCounter).X) < 0.001 Then
                If Math.Abs(yv - xy(contourCounter).Y) < 0.001 Then
                    Exit Sub
                End If
            End If
        End If
        contourCounter += 1
        Dim loc As Point2d
        loc = New Point2d(xv, yv)
        xy.Add(loc)

    End Sub
    ''' <summary>
    ''' Appends the triangle as a closed ring of x,y pairs into a flat array: three vertices plus
    ''' the first again, 8 values in all. contourCounter always points at the last value written, so
    ''' starting from -1 it fills indices 0 to 7.
    ''' </summary>
    Public Sub addTriangle(ByRef triNum As Integer, ByRef xy() As Double)
        Dim i As Integer
        Dim newV As Integer

        For i = 1 To 3
            newV = v(i, triNum)
            contourCounter += 1
            ' Each pass writes at most 4 more values, at the counter and up to three after it, so
            ' checking counter+3 keeps every write in bounds. The array grows by 100 slots when
            ' needed.
            If contourCounter + 3 > UBound(xy) Then
                ReDim Preserve xy(contourCounter + 100)
            End If

            xy(contourCounter) = x(newV)
            contourCounter += 1
            xy(contourCounter) = y(newV)
            If i = 3 Then
                contourCounter += 1
                newV = v(1, triNum)
                xy(contourCounter) = x(newV)
                contourCounter += 1
                xy(contourCounter) = y(newV)

            End If
        Next

    End Sub
    Public Sub traceFlat(ByRef startTri As Integer, ByRef xy() As Double)
    End Sub
    Public Sub addToFlatList(ByRef triNum As Integer)

    End Sub

    ''' <summary>
    ''' Scans forward from lastSearchPosition. Triangles lying wholly below the level are flagged
    ''' finished and visited so later scans skip them. The first triangle with minLevel &lt; level
    ''' &lt; maxLevel is returned, and the scan resumes after it next time. The strict bounds mean a
    ''' triangle whose top or bottom equals the level is never chosen as a start.
    ''' </summary>
    Private Function findnextContourTriangle(ByRef level As Double, ByRef startTri As Integer) As Boolean
        'Finds the next triangle that requires the contour to be drawn in it.
        'It has already been drawn in  those triangles less than lastSearchPosition
        'It only looks at triangles not yet visited.

        Dim i As Integer

        For i = lastSearchPosition To NumTri

            If deletedINT(i) <> 0 Then Continue For
            If visited(i) Then Continue For

            If finished(i) = False Then
                'if level is greater than max level for triangle 
                If level > tridata(i).maxLevel Then
                    'Then level does not cross this triangle - flag as visited
                    finished(i) = True : visited(i) = True


                End If
            End If
            If finished(i) = False Then
                'if level is higher than the lowest level of the triangle
                If tridata(i).maxLevel + 0 > level Then
                    'if level is lower than the lowest level of the triangle
                    If tridata(i).minLevel - 0 < level Then
                        'then level crosses the triangle
                        startTri = i
                        findnextContourTriangle = True
                        lastSearchPosition = i + 1
                        Exit Function
                    End If
                End If
            End If
        Next
        findnextContourTriangle = False
    End Function

    ''' <summary>
    ''' Every flat triangle ends up visited, which keeps the contour tracer out of them. One whose
    ''' height matches contourValue within 0.0002 is handed to the caller's list, and its neighbours
    ''' are also marked visited so no trace starts or runs beside it. Nothing happens when
    ''' flatTriangles is Nothing.
    ''' </summary>
    Public Sub processFlatTriangles(ByVal flatCurrentTriangles As List(Of Integer), ByVal contourValue As Double)
        Dim i As Integer
        Dim flattriNum As Integer
        Dim adjacentTriangle As Integer
        If flatTriangles Is Nothing Then Exit Sub

        For Each flattriNum In flatTriangles.Keys
            If Math.Abs(tridata(flattriNum).maxLevel - contourValue) < 0.0002 Then
                flatCurrentTriangles.Add(flattriNum)
                visited(flattriNum) = True
                For i = 1 To 3
                    adjacentTriangle = E(i, flattriNum)
                    If adjacentTriangle > 0 Then
                        visited(adjacentTriangle) = True
                    End If

                Next

            Else
                visited(flattriNum) = True
            End If


        Next


    End Sub
    ''' <summary>
    ''' Returns True with the first other vertex whose height is at or above VertexNo's height. So
    ''' dif &lt;= 0 accepts a higher vertex as well as an equal one.
    ''' </summary>
    Public Function flatSide(ByRef triNum As Integer, ByRef VertexNo As Integer, ByRef NextVertex As Integer) As Boolean
        'sees if a side of a flat triangle is flat with the current VertexNo
        Dim i As Integer
        Dim dif As Double
        For i = 1 To 3
            If i <> VertexNo Then
                dif = z(v(VertexNo, triNum)) - z(v(i, triNum))

                If dif <= 0 Then
                    flatSide = True
                    NextVertex = i
                    Exit Function
                End If
            End If
        Next
        flatSide = False
        NextVertex = 0


    End Function
    ''' <summary>
    ''' Treats (P1X,P1Y)-(P2X,P2Y) as a line and returns Py at Px. For example, (0,0)-(10,5) at Px =
    ''' 4 gives Py = 2. A zero difx returns P1Y, which avoids dividing by zero.
    ''' </summary>
    Public Sub RoadPtsInterpolate(ByRef P1X As Double, ByRef P1Y As Double, ByRef P2X As Double, ByRef P2Y As Double, ByRef Px As Double, ByRef Py As Double)
        'this function calculates interpolated coordinates along a line.
        'Py is calculated at Px, if P1X = P2X Then Py = P1Y

        Dim difx As Double
        Dim dify As Double

        difx = P2X - P1X
        dify = P2Y - P1Y

        If difx = 0 Then
            Py = P1Y
        Else
            Py = P1Y + (Px - P1X) * dify / difx
        End If

    End Sub
    ''' <summary>
    ''' The list is reversed in place and contourCounter is left unchanged, so addPoint now compares
    ''' new points with the former first point, which is where tracing resumes.
    ''' </summary>
    Public Sub reverseContour(ByRef xy As List(Of Point2d))
        Dim L As Integer
        L = contourCounter
        Dim half As Integer
        Dim trade As Double
        Dim i As Integer
        half = (L - 1) / 2
        xy.Reverse()

    End Sub

    ''' <summary>
    ''' dataPath is joined directly to file names, so it must end with a path separator. Creating a
    ''' directory that already exists is not an error.
    ''' </summary>
    Public Sub setDataPath(ByRef tStr As String)
        dataPath = tStr
        My.Computer.FileSystem.CreateDirectory(tStr)

    End Sub
    ''' <summary>
    ''' Writes a copy of the surface raised by heightAdjust to another folder by shifting the shared
    ''' z values and dataPath, writing, and then restoring both. writeData receives False, which
    ''' becomes the text "False", so writeBreaklines writes only a zero count.
    ''' </summary>
    Public Sub copySUrface(ByVal newDataPath As String, ByVal heightAdjust As Double)
        Dim savedDataPath As String = dataPath
        dataPath = newDataPath
        Dim i As Integer
        For i = 1 To nPoints
            z(i) = z(i) + heightAdjust
        Next
        writeData(False)
        For i = 1 To nPoints
            z(i) = z(i) - heightAdjust
        Next
        dataPath = savedDataPath
    End Sub
    ''' <summary>
    ''' Writes these lines in order: point count, triangle count, x/y/z/code for each point from 1,
    ''' neighbour and vertex for each side of each triangle, four guard points, deleted flags,
    ''' visibility flags, and finally the count and items of lastPtInBreakline. The capacity is only
    ''' a starting size; the list grows if more lines are needed.
    ''' </summary>
    Public Sub writeData(ByVal modelSource As String)
        Dim dataFileName As String
        dataFileName = dataPath & "model.mshASC"
        Dim i As Integer
        Dim j As Integer
        Dim thestring As stringType

        Dim noOfLinesToWrite As Integer
        noOfLinesToWrite = 4 * nPoints + 8 * NumTri + 100
        Dim dataStringList As New List(Of String)(noOfLinesToWrite)

        dataStringList.Add(nPoints.ToString)
        dataStringList.Add(NumTri.ToString)
        For i = 1 To nPoints
            dataStringList.Add(x(i).ToString)
            dataStringList.Add(y(i).ToString)
            dataStringList.Add(z(i).ToString)
            dataStringList.Add(code(i))
        Next i

        For i = 1 To NumTri
            For j = 1 To 3
                dataStringList.Add(E(j, i).ToString)
                dataStringList.Add(v(j, i).ToString)
            Next
        Next


        For i = 1 To 4

            dataStringList.Add(guardPts(i).ToString)
        Next
        For i = 1 To NumTri
            dataStringList.Add(deletedINT(i).ToString)
        Next
        For i = 1 To NumTri
            dataStringList.Add(triangleIsVisible(i).ToString)
        Next
        dataStringList.Add(lastPtInBreakline.Count.ToString)
        For Each ptInBreakline As Integer In lastPtInBreakline
            dataStringList.Add(CStr(ptInBreakline))
        Next
        ' The model file is written before the breakline file, and each goes through its own
        ' lock-file lookup.
        writewithlock(dataStringList, dataFileName, lookupLockFile(dataFileName, ""))
        writeBreaklines(modelSource)
    End Sub
    ''' <summary>
    ''' Only the two listed sources store segments. Every other source gets a file with a single "0"
    ''' line, which readBreakLines treats as empty. Otherwise the file holds the segment count, one
    ''' makeString line per segment, a "Duplicates|n" header and then n lines of the form
    ''' "index|replacement".
    ''' </summary>
    Public Sub writeBreaklines(ByVal modelsource As String)
        Dim dataFileName As String
        dataFileName = dataPath & "model.mshBKL"
        Dim blineData As New List(Of String)
        If modelsource = "DTMAutoModel" Or modelsource = "DTMROAD" Then
            'nothing
        Else
            blineData.Add("0")

            writewithlock(blineData, dataFileName, lookupLockFile(dataFileName, ""))
            Exit Sub
        End If

        blineData.Add(CStr(polyBreak.Count))

        For Each breakLine As polyLineSegmentTYPE In polyBreak
            blineData.Add(breakLine.makeString)
        Next

        ' add the list of duplicates
        Dim duplicate As String
        Dim duplicateList As New List(Of String)
        For index As Integer = 1 To UBound(duplicates)
            If duplicates(index) <> 0 Then
                duplicate = index.ToString & "|" & duplicates(index).ToString
                duplicateList.Add(duplicate)
            End If
        Next

        blineData.Add("Duplicates" & "|" & duplicateList.Count.ToString)
        blineData.AddRange(duplicateList)


        writewithlock(blineData, dataFileName, lookupLockFile(dataFileName, ""))

    End Sub

    ''' <summary>
    ''' For the two listed sources, segments already in memory are kept and the file is not read.
    ''' Every other source only resets the cross-section list. The retry loop waits until
    ''' LockAcquire succeeds. Continue While leaves the Using block, so the helper is disposed
    ''' before each new attempt. Val turns unreadable text into 0, so a damaged count line reads as
    ''' no segments. A zero count returns before breakLineForXSect is reset.
    ''' </summary>
    Public Sub readBreakLines(ByVal modelSource As String)

        If modelSource = "DTMAutoModel" Or modelSource = "DTMROAD" Then
            If polyBreak.Count > 0 Then Exit Sub
        Else
            ReDim breakLineForXSect(0)
            Exit Sub

        End If

        Dim dataFileName As String
        dataFileName = dataPath & "model.mshBKL"
        polyBreak = New List(Of polyLineSegmentTYPE)
        ' duplicates is resized to the point array so any point number can be looked up, and every
        ' entry starts at 0, meaning not merged.
        ReDim duplicates(UBound(x))
        'Do the breaklines from the file

        If PBFileExists(dataFileName) = False Then
            'no breakline file exists
            ReDim breakLineForXSect(0)
        Else
            'the break line file exists
            Dim allData() As String

            While True
                Using sharedLock As New clsLockFileHelper(lookupLockFile(dataFileName, ""))
                    If Not sharedLock.LockAcquire(16) Then Continue While

                    allData = File.ReadAllLines(dataFileName)

                    Exit While
                End Using
            End While

            If Val(allData(0)) = 0 Then Exit Sub
            Dim nop As Integer
            Dim dataIndex As Integer

            nop = Val(allData(0))
            dataIndex = 0
            For i As Integer = 1 To nop
                dataIndex += 1
                Dim polyseg As New polyLineSegmentTYPE
                polyseg.breakString(allData(dataIndex))
                polyBreak.Add(polyseg)
            Next

            ' add the duplicates to the data
            dataIndex += 1
            Dim bits() As String
            bits = Split(allData(dataIndex), "|")
            Dim noDuplicates As Integer
            noDuplicates = Val(bits(1))
            Dim duplicate As Integer
            Dim trueData As Integer
            For i As Integer = 1 To noDuplicates
                dataIndex += 1
                bits = Split(allData(dataIndex), "|")
                duplicate = Val(bits(0))
                trueData = Val(bits(1))
                ' Entries naming a point beyond the current point array are dropped, so a file
                ' written for a larger model cannot index out of range.
                If Not duplicate > UBound(duplicates) Then
                    duplicates(duplicate) = trueData
                End If

            Next
            ReDim breakLineForXSect(0)
            createBreakLineListForXsects()
        End If
    End Sub

    ''' <summary>
    ''' Reports whether model.mshASC has changed, using timehaschanged and the stored fileDateTime.
    ''' </summary>
    Public Function fileDateTimeChanged() As Boolean
        Dim fileName As String
        fileName = dataPath & "model.mshASC"
        If timehaschanged(fileName, fileDateTime) Then Return True
        Return False
    End Function


End Class

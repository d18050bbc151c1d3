' Computes geometry on this triangulated surface from the vertex table v, the coordinate arrays x,
' y and z, the neighbour table E and the deletedINT flags. intersectTriangles gathers the 2D
' points where one triangle overlaps triangles of another surface, and pointInTriangle is the
' containment test used throughout. ProfileSection walks a section line from triangle to triangle:
' each intersectOneTriangle call receives the previous triangle's result so a crossing on a shared
' edge is reused rather than recomputed. lineIntersectTrianglenogood is a separate stepper that
' advances one triangle per call through its ByRef arguments. computeStatistics overwrites the
' class-level extent fields tinMinx to tinMaxLevel as it totals areas, volume and slopes.
Option Strict Off
Option Explicit On

Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports torriRia.modStandardRoutines

Partial Public Class clsDelaunay


    ''' <summary>
    ''' Returns the plan points where triangle triNum1 overlaps each triangle in trilist2 of
    ''' othersurface2. These are side crossings, shared collinear stretches, and vertices of either
    ''' triangle lying inside the other. Points from every listed triangle go into one list. An
    ''' empty trilist2 gives an empty list.
    ''' </summary>
    Public Function intersectTriangles(ByVal triNum1 As Integer, ByVal othersurface2 As clsDelaunay,
                                      ByVal trilist2 As List(Of Integer), ByVal tolerance As Double) As List(Of clsTrianglePoint)
        Dim ax As Double, ay As Double, bx As Double, by As Double
        Dim cx As Double, cy As Double
        Dim pt As New clsXYDistOffset
        Dim ptOther As New clsXYDistOffset
        Dim j As Integer, q As Integer
        Dim dist As Double
        Dim stp() As clsTrianglePoint
        ' returnPoints fills stp from index 1, so the corners are stp(1) to stp(3).
        returnPoints(triNum1, stp)
        Dim otherstp() As clsTrianglePoint
        Dim pL As New List(Of clsTrianglePoint)
        For Each triNum2 In trilist2
            othersurface2.returnPoints(triNum2, otherstp)
            ' Side i of triNum1 runs from corner i to corner i+1, and side 3 wraps back to corner
            ' 1; the inner k loop pairs the sides of triNum2 the same way.
            For i = 1 To 3
                If i <> 3 Then
                    j = i
                    q = i + 1
                Else
                    j = i
                    q = 1
                End If
                ax = stp(j).x 'points are named by "first line is a, b and the second line is c,d
                ay = stp(j).y
                bx = stp(q).x
                by = stp(q).y
                ' dist is reset before qDistAlong, and the code below uses the value it returns as
                ' the length from a to b; distAlong and offset place each other-side endpoint
                ' along and across that line.
                dist = 0.0
                For k = 1 To 3
                    If k <> 3 Then
                        j = k
                        q = k + 1
                    Else
                        j = k
                        q = 1
                    End If
                    pt.x = otherstp(j).x
                    pt.y = otherstp(j).y
                    ptOther.x = otherstp(q).x
                    ptOther.y = otherstp(q).y
                    Dim checklls As Boolean = True
                    'two points lie on a previous side- nothing to do, so skip checking for an intersection
                    qDistAlong(ax, ay, bx, by, pt.x, pt.y, dist, pt.distAlong, pt.offset)
                    qDistAlong(ax, ay, bx, by, ptOther.x, ptOther.y, dist, ptOther.distAlong, ptOther.offset)
                    ' Both ends of the other side lie within tolerance of this side's line, so the
                    ' sides are collinear and only their overlap is wanted, not a crossing.
                    If Math.Abs(pt.offset) < tolerance And Math.Abs(ptOther.offset) < tolerance Then
                        'both points lie on line
                        Dim xdotp As New clsXYDistOffset
                        ' After the swap pt has the smaller distAlong and is flagged 1 and ptOther
                        ' is flagged 2, while this side's own ends get 100 and 101; a flag below 9
                        ' therefore marks a point from the other triangle.
                        If pt.distAlong > ptOther.distAlong Then 'switch
                            xdotp = pt
                            pt = ptOther
                            ptOther = xdotp
                        End If
                        pt.flagNumber = 1
                        ptOther.flagNumber = 2
                        Dim lls As New List(Of clsXYDistOffset) 'now decide which two are to be returned as points of intersection
                        If inBetweenWithTolerance(pt.distAlong, 0, dist, 0) Then
                            lls.Add(pt)
                        End If
                        If inBetweenWithTolerance(ptOther.distAlong, 0, dist, 0) Then
                            lls.Add(ptOther)
                        End If
                        xdotp = New clsXYDistOffset
                        xdotp.x = ax
                        xdotp.y = ay
                        xdotp.distAlong = 0
                        xdotp.flagNumber = 100
                        lls.Add(xdotp)
                        xdotp = New clsXYDistOffset
                        xdotp.x = bx
                        xdotp.y = by
                        xdotp.distAlong = dist
                        xdotp.flagNumber = 101
                        lls.Add(xdotp)
                        ' Two entries means neither end of the other side falls within 0..dist, so
                        ' both ends of this side are taken.
                        If lls.Count = 2 Then 'no points of intersection of the two-- simple share both points 
                            Dim ptt As New clsTrianglePoint
                            ptt.x = ax
                            ptt.y = ay
                            pL.Add(ptt)
                            ptt = New clsTrianglePoint
                            ptt.x = bx
                            ptt.y = by
                            pL.Add(ptt)
                            checklls = False
                        Else
                            lls.Sort() 'sorted in ascending order of distance
                            ' With four entries both other-side ends lie within this side, and the
                            ' sorted middle pair (indices 1 and 2) is the overlap.
                            If lls.Count = 4 Then
                                Dim ptt As New clsTrianglePoint
                                ptt.x = lls(1).x
                                ptt.y = lls(1).y
                                pL.Add(ptt)
                                ptt = New clsTrianglePoint
                                ptt.x = lls(2).x
                                ptt.y = lls(2).y
                                pL.Add(ptt)
                                checklls = False
                            Else
                                ' Exactly one other-side end lies within the side. Example: side
                                ' length 10 with other ends at 4 (flag 1) and 15 sorts to [0, 4,
                                ' 10], and flag 1 in the middle picks entries 1 and 2, giving
                                ' 4..10. Ends at -3 and 6 give [0, 6(flag 2), 10] and pick entries
                                ' 0 and 1, giving 0..6.
                                Dim lx As Integer, lx1 As Integer
                                'here it can't be more than 3
                                If lls(0).flagNumber < 9 Then
                                    lx = 1 : lx1 = 2
                                ElseIf lls(2).flagNumber < 9 Then
                                    lx = 0 : lx1 = 1
                                ElseIf lls(1).flagNumber = 1 Then
                                    lx = 1 : lx1 = 2
                                ElseIf lls(1).flagNumber = 2 Then
                                    lx = 0 : lx1 = 1
                                End If
                                Dim ptt As New clsTrianglePoint
                                ptt.x = lls(lx).x
                                ptt.y = lls(lx).y
                                pL.Add(ptt)
                                ptt = New clsTrianglePoint
                                ptt.x = lls(lx1).x
                                ptt.y = lls(lx1).y
                                pL.Add(ptt) ' second intersection
                                checklls = False
                            End If
                        End If


                    ElseIf Math.Abs(pt.offset) < tolerance Then
                        ' Only one end touches this side's line, so that end is itself the meeting
                        ' point and no crossing test is run.
                        If pt.distAlong >= 0 And pt.distAlong <= dist Then
                            Dim ptt As New clsTrianglePoint
                            ptt.triangleNumber = triNum1
                            ptt.othertriangleNum = triNum2
                            ptt.x = pt.x
                            ptt.y = pt.y
                            pL.Add(ptt)
                        End If
                        checklls = False
                    ElseIf Math.Abs(ptOther.offset) < tolerance Then
                        If ptOther.distAlong >= 0 And ptOther.distAlong <= dist Then
                            Dim ptt As New clsTrianglePoint
                            ptt.triangleNumber = triNum1
                            ptt.othertriangleNum = triNum2
                            ptt.x = ptOther.x
                            ptt.y = ptOther.y
                            pL.Add(ptt)
                        End If
                        checklls = False
                    End If


                    ' Neither end lies on the line, so a proper crossing is sought with the same
                    ' tolerance.
                    If checklls = True Then
                        Dim llx As Boolean = False
                        If myUtility.LineIntersectPts(ax, ay, bx, by, pt.x, pt.y, ptOther.x, ptOther.y, cx, cy, llx, tolerance) Then
                            Dim ptt As New clsTrianglePoint
                            ptt.triangleNumber = triNum1
                            ptt.othertriangleNum = triNum2
                            ptt.x = cx
                            ptt.y = cy
                            pL.Add(ptt)
                        End If
                    End If
                Next k
            Next i
            ' Corners of the other triangle lying inside triNum1, and then corners of triNum1
            ' inside the other triangle, are added so that fully contained parts of the overlap
            ' are included.
            For j = 1 To 3
                If pointInTriangle(triNum1, otherstp(j).x, otherstp(j).y) Then
                    Dim ptt As New clsTrianglePoint
                    ptt.triangleNumber = triNum1
                    ptt.othertriangleNum = triNum2
                    ptt.x = otherstp(j).x
                    ptt.y = otherstp(j).y
                    pL.Add(ptt)
                End If
            Next j
            For j = 1 To 3
                If othersurface2.pointInTriangle(triNum2, stp(j).x, stp(j).y) Then
                    Dim ptt As New clsTrianglePoint
                    ptt.triangleNumber = triNum1
                    ptt.othertriangleNum = triNum2
                    ptt.x = stp(j).x
                    ptt.y = stp(j).y
                    pL.Add(ptt)
                End If
            Next j
        Next
        ' Each point after the first gets its bearing from the first point, ready for the Sort
        ' that follows; pL(0) keeps its default angle.
        For i = 1 To pL.Count - 1
            pL(i).angle = myUtility.calcbearing(pL(0).x, pL(0).y, pL(i).x, pL(i).y)
        Next i
        pL.Sort()
        Return pL
    End Function


    ''' <summary>
    ''' Returns True when (xp, yp) is inside or on an edge of the triangle. It takes, for each side
    ''' from vertex i to vertex i Mod 3 + 1, a cross product of the side with the point, and rejects
    ''' as soon as any is positive. Triangles are therefore expected in the winding where an
    ''' interior point gives no positive value.
    ''' </summary>
    Public Function pointInTriangle(ByVal triangleNumber As Integer, ByVal xp As Double, ByVal yp As Double) As Boolean
        Dim ia As Integer, ib As Integer
        Dim cp As Double
        For i = 1 To 3
            ia = v(i, triangleNumber)
            ib = v(i Mod 3 + 1, triangleNumber)
            ' A vertex number of 0 means the corner is absent, and the triangle is treated as not
            ' containing the point.
            If ia = 0 Or ib = 0 Then Return False
            cp = CrossProdXY(x(ia), y(ia), x(ib), y(ib), xp, yp)
            If cp > 0 Then
                Return False
            End If
        Next i
        Return True
    End Function
    ''' <summary>
    ''' Finds the triangle under the start point and seeds the list with it. It then lets triLoc
    ''' work from that triangle toward the end point with the same list, and draws whatever the list
    ''' holds.
    ''' </summary>
    Public Sub listTrianglesByLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        Dim triNum1 As Integer = findStartingTriangle(x1, y1)
        Dim triList As New List(Of Integer)
        triList.Add(triNum1)
        triLoc(x2, y2, triNum1, triList)
        drawTriangleList(triList)
    End Sub

    ''' <summary>
    ''' Outlines each listed triangle on layer "MYTRIANGLES". It draws three lines per triangle,
    ''' with corner 3 joined back to corner 1.
    ''' </summary>
    Public Sub drawTriangleList(ByVal triList As List(Of Integer))
        Dim p() As clsTrianglePoint
        For Each i In triList
            returnPoints(i, p)
            Dim ax As Double, ay As Double, bx As Double, by As Double
            Dim j As Integer
            For k = 1 To 3
                ax = p(k).x
                ay = p(k).y
                If k = 3 Then
                    j = 1
                Else
                    j = k + 1
                End If
                bx = p(j).x
                by = p(j).y
                drawAline(ax, ay, bx, by, 0, "MYTRIANGLES")
            Next k
        Next i
    End Sub


    ''' <summary>
    ''' Advances a line from (x1, y1) toward (x2, y2) by one triangle per call. It appends points to
    ''' polygonList and updates x1, y1, triNum1, checkVertex and side1ToSkip so the next call
    ''' continues from there. It returns True while the walk should continue and False once the end
    ''' point, or the edge of the surface, is reached.
    ''' </summary>
    Public Function lineIntersectTrianglenogood(ByRef x1 As Double, ByRef y1 As Double, ByVal x2 As Double,
                    ByVal y2 As Double, ByRef triNum1 As Integer, ByVal bearing As Double, ByRef checkVertex As Boolean,
                    ByVal tolerance As Double, ByVal polygonList As List(Of clsTrianglePoint),
                    ByRef side1ToSkip As Integer) As Boolean
        Dim ax As Double, ay As Double, bx As Double, by As Double
        Dim j As Integer, q As Integer, vertex As Integer, ps As Integer
        Dim dummy As New clsXYDistOffset
        Dim dummy1 As New clsXYDistOffset
        Dim dist As Double
        Dim pts() As clsTrianglePoint
        Dim vertexcheck As Boolean = False
        Dim xCross As Double, yCross As Double
        Dim interList As List(Of clsTrianglePoint)
        ' When the caller asks, and the current start sits on a vertex, the walk jumps to the
        ' triangle that nextTriangleFromVertex picks for the bearing. In that case all side
        ' crossings are gathered in interList instead of taking the first one.
        If checkVertex Then
            checkVertex = False
            vertex = PointIsAVertex(triNum1, x1, y1, tolerance)
            If vertex > 0 Then
                triNum1 = nextTriangleFromVertex(vertex, bearing, x1, y1)
                vertexcheck = True
                interList = New List(Of clsTrianglePoint)
            End If
        End If
        returnPoints(triNum1, pts)
        dist = 0
        For i = 1 To 3
            ps = i
            If i <> 3 Then
                j = i
                q = i + 1
            Else
                j = i
                q = 1
            End If
            dummy.x = pts(j).x
            dummy.y = pts(j).y
            dummy1.x = pts(q).x
            dummy1.y = pts(q).y
            Dim checklls As Boolean = True
            ' The side's first corner is tested for lying on the line; a corner on the line
            ' becomes the new start, and checkVertex is set so the next call handles leaving
            ' through that vertex.
            qDistAlong(x1, y1, x2, y2, dummy.x, dummy.y, dist, dummy.distAlong, dummy.offset)
            If (Math.Abs(dummy.offset) < tolerance) Then
                If inBetweenWithTolerance(dummy.distAlong, 0, dist, 0) Then
                    Dim xpt As New clsTrianglePoint
                    xpt.x = dummy.x
                    xpt.y = dummy.y
                    polygonList.Add(xpt)
                    x1 = dummy.x
                    y1 = dummy.y
                    side1ToSkip = 0
                    ' A corner that coincides with the end point within smcontnum ends the walk.
                    If System.Math.Abs(dummy.distAlong - dist) < smcontnum Then
                        Return False
                    End If
                    checkVertex = True
                    Return True
                ElseIf dummy.distAlong >= dist Then
                    ' A corner on the line's extension past the end means the end point lies in
                    ' this triangle, so the end point is added and the walk stops.
                    Dim xpt As New clsTrianglePoint
                    xpt.x = x2
                    xpt.y = y2
                    xpt.triangleNumber = triNum1
                    polygonList.Add(xpt)
                    Return False
                End If
            End If
            qDistAlong(x1, y1, x2, y2, dummy1.x, dummy1.y, dist, dummy1.distAlong, dummy1.offset)
            If (Math.Abs(dummy1.offset) < tolerance) Then
                dummy1.flagNumber = 2
                ' The second corner is tested the same way, but its range check uses smcontnum
                ' where the first corner's uses 0.
                If inBetweenWithTolerance(dummy1.distAlong, 0, dist, smcontnum) Then
                    Dim xpt As New clsTrianglePoint
                    xpt.x = dummy1.x
                    xpt.y = dummy1.y
                    xpt.triangleNumber = triNum1
                    polygonList.Add(xpt)
                    checkVertex = True
                    x1 = dummy1.x
                    y1 = dummy1.y
                    side1ToSkip = 0
                    If System.Math.Abs(dummy1.distAlong - dist) < smcontnum Then
                        Return False
                    End If
                    Return True
                ElseIf dummy1.distAlong > dist Then
                    Dim xpt As New clsTrianglePoint
                    xpt.x = x2
                    xpt.y = y2
                    xpt.triangleNumber = triNum1
                    polygonList.Add(xpt)
                    Return False
                End If
            End If

            If vertexcheck Then
                If myUtility.LineIntersectPts(x1, y1, x2, y2, dummy.x, dummy.y, dummy1.x, dummy1.y, xCross, yCross, False, 0) Then
                    Dim xpt As New clsTrianglePoint
                    xpt.triangleNumber = triNum1
                    xpt.x = xCross
                    xpt.y = yCross
                    xpt.side = i
                    interList.Add(xpt)
                End If
            Else
                ' side1ToSkip is the side shared with the triangle just left, so crossing it again
                ' would step backward.
                If i = side1ToSkip Then
                    ' do nothing
                ElseIf myUtility.LineIntersectPts(x1, y1, x2, y2, dummy.x, dummy.y, dummy1.x, dummy1.y, xCross, yCross, False, 0) Then
                    Dim xpt As New clsTrianglePoint
                    xpt.triangleNumber = triNum1
                    xpt.x = xCross
                    xpt.y = yCross
                    x1 = xCross
                    y1 = yCross
                    polygonList.Add(xpt)
                    ' E(i, triNum1) is the neighbour across side i. findSideForPreviousTriangle
                    ' records which of its sides leads back, so the next call skips it; a value of
                    ' 0 or less means no neighbour, and the walk ends.
                    Dim j2 As Integer = E(i, triNum1)
                    If j2 > 0 Then
                        side1ToSkip = findSideForPreviousTriangle(j2, triNum1)
                        triNum1 = j2
                        Return True
                    Else
                        Return False
                    End If

                End If
            End If
        Next i
        ' Leaving a vertex, the crossing farthest from the start is the exit, since crossings next
        ' to the vertex lie at or near distance 0.
        If vertexcheck Then
            Dim maxNum As Integer = -1
            Dim chk As Double = -1
            For i = 0 To interList.Count - 1
                interList(i).distance = distance(x1, y1, interList(i).x, interList(i).y)
                If interList(i).distance > chk Then
                    chk = interList(i).distance
                    maxNum = i
                End If
            Next i
            ' No crossing, or only ones within smcontnum of the start, means the end point lies in
            ' this triangle.
            If interList.Count = 0 Or chk < smcontnum Then
                Dim xpt As New clsTrianglePoint
                xpt.triangleNumber = triNum1
                xpt.x = x2
                xpt.y = y2
                polygonList.Add(xpt)
                Return False
            End If
            If maxNum >= 0 Then
                Dim xpt As New clsTrianglePoint
                xpt.triangleNumber = triNum1
                xpt.x = interList(maxNum).x
                xpt.y = interList(maxNum).y
                polygonList.Add(xpt)
                ps = interList(maxNum).side
                j = E(ps, triNum1)
                x1 = xpt.x
                y1 = xpt.y
                If j > 0 Then
                    side1ToSkip = findSideForPreviousTriangle(j, triNum1)
                    triNum1 = j
                    Return True
                Else
                    Return False
                End If
            Else
                '' error
            End If
        Else
            ' No side was crossed, so the end point lies in this triangle and closes the walk.
            Dim xpt As New clsTrianglePoint
            xpt.triangleNumber = triNum1
            xpt.x = x2
            xpt.y = y2
            polygonList.Add(xpt)
            Return False
        End If
    End Function


    ''' <summary>
    ''' Returns the two sides touching a vertex, using the numbering where side i joins corner i to
    ''' corner i+1 and side 3 joins corner 3 to corner 1. Corner 1 is on sides 1 and 3, corner 2 on
    ''' sides 1 and 2, and corner 3 on sides 2 and 3.
    ''' </summary>
    Public Sub findSidesWithThisVertex(ByVal triNum1 As Integer, ByVal vertexPt As Integer, ByRef side1ToSkip As Integer, ByRef side2ToSkip As Integer)
        Dim vertexNumOnTriangle As Integer
        For i = 1 To 3
            If v(i, triNum1) = vertexPt Then
                vertexNumOnTriangle = i
                Exit For
            End If
        Next i
        ' A vertex not on the triangle leaves vertexNumOnTriangle at 0, and both sides come back
        ' as 0.
        Select Case vertexNumOnTriangle
            Case 0

                side1ToSkip = 0
                side2ToSkip = 0
                'error
            Case 1
                side1ToSkip = 1
                side2ToSkip = 3

            Case 2
                side1ToSkip = 1
                side2ToSkip = 2

            Case 3
                side1ToSkip = 2
                side2ToSkip = 3

        End Select
    End Sub


    ''' <summary>
    ''' Marks newPt as a break point when the edge between sourcePt.pt1 and sourcePt.pt2 appears in
    ''' breakLineForXSect from either end. In that case it copies both vertices' codes, in pt1, pt2
    ''' order.
    ''' </summary>
    Public Sub checkBreakLine(ByVal sourcePt As clsTriLineInter0, ByVal newPt As clsSectionPoint0)
        ' An upper bound of 0 is taken to mean no break lines are loaded.
        If UBound(breakLineForXSect) = 0 Then Exit Sub
        If breakLineForXSect(sourcePt.pt1).sideList.Contains(sourcePt.pt2) Then
            newPt.isBreak = True
            newPt.code1 = code(sourcePt.pt1) : newPt.code2 = code(sourcePt.pt2)
        ElseIf breakLineForXSect(sourcePt.pt2).sideList.Contains(sourcePt.pt1) Then
            newPt.isBreak = True
            newPt.code1 = code(sourcePt.pt1) : newPt.code2 = code(sourcePt.pt2)
        End If
    End Sub


    ''' <summary>
    ''' Builds a profile from (x1, y1) to (x2, y2). The result has one clsTriLineInter1 per triangle
    ''' crossed, each holding that triangle's points with elevations interpolated on the surface. A
    ''' start point outside every triangle gives an empty list.
    ''' </summary>
    Public Function ProfileSection(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal id As String) As List(Of clsTriLineInter1)
        Dim triNum As Integer = findStartingTriangle(x1, y1)

        Dim xS As New List(Of clsTriLineInter1)
        If triNum = 0 Then Return xS
        Dim vz As Double = FindElevationinTriangle(triNum, x1, y1)
        Dim lastInter As New clsTriLineInter1
        Dim currentInter As New clsTriLineInter1
        Dim prevTriangle As Integer = 0, loopcount As Integer = 0
        Dim valid As Boolean = (Not isDeleted(triNum))
        ' The start point is seeded into the first triangle's list, with its validity taken from
        ' the triangle's deleted flag.
        Dim tLI As New clsTriLineInter0(triNum, 0, 0, x1, y1, vz, x1, y1, valid, "")
        currentInter.tempList.Add(tLI)
        Dim endPtOnSide As Boolean = False
        Dim checkTriNum As Integer = triNum
        Dim bear As Double = myUtility.calcbearing(x1, y1, x2, y2)
        Dim dist As Double = myUtility.distance(x1, y1, x2, y2)
        Dim zc As Integer = 0
        Do While endPtOnSide = False
            loopcount = loopcount + 1
            ' Reaching the triangle that holds the end point finishes the profile. On the first
            ' pass both ends share one triangle; later passes first copy in the previous
            ' triangle's last point as the entry point, then add the end point.
            If pointInTriangle(checkTriNum, x2, y2) Then

                If loopcount = 1 Then
                    valid = (Not isDeleted(checkTriNum))
                    vz = FindElevationinTriangle(checkTriNum, x2, y2)
                    tLI = New clsTriLineInter0(checkTriNum, 0, 0, x2, y2, vz, x1, y1, valid, "")

                    currentInter.tempList.Add(tLI)
                    currentInter.sortList()
                    xS.Add(currentInter)
                Else
                    tLI = lastInter.LastPoint
                    currentInter.tempList.Add(tLI)
                    valid = (Not isDeleted(checkTriNum))
                    vz = FindElevationinTriangle(checkTriNum, x2, y2)
                    tLI = New clsTriLineInter0(checkTriNum, 0, 0, x2, y2, vz, x1, y1, valid, "")


                    currentInter.tempList.Add(tLI)
                    currentInter.sortList()
                    xS.Add(currentInter)
                End If

                Exit Do
            End If
            ' Passing lastInter lets intersectOneTriangle reuse the point already found on the
            ' edge shared with the previous triangle.
            intersectOneTriangle(x1, y1, x2, y2, checkTriNum, currentInter, lastInter, endPtOnSide)

            If currentInter.interPoints.Count = 0 Then
                Exit Do
            End If
            If endPtOnSide = True Then
                xS.Add(currentInter)
                Exit Do
            Else
                xS.Add(currentInter)

                Dim x As Double, y As Double
                ' computePt uses the line's bearing to give a point that findStartingTriangle then
                ' locates. That located triangle is the next one to process.
                currentInter.computePt(bear, x, y)
                prevTriangle = checkTriNum
                checkTriNum = findStartingTriangle(x, y)
                vz = FindElevationinTriangle(checkTriNum, x, y)
                If checkTriNum = 0 Then Exit Do
                ' Locating the same triangle again means no progress. If that triangle produced
                ' fewer than two points, the end point is added from its own triangle. zc ends the
                ' loop on the third repeat.
                If checkTriNum = prevTriangle Then
                    ' all intersects are within the same triangle-- this should not happen in this program
                    'but implicit checking. This occurs when both ends of a section are outside the TIN model
                    'and the line intersects the model and " does not end in the model."'
                    If currentInter.interPoints.Count < 2 Then
                        Dim newTri As Integer = findStartingTriangle(x2, y2)
                        valid = (Not isDeleted(newTri))
                        vz = FindElevationinTriangle(newTri, x2, y2)
                        tLI = New clsTriLineInter0(newTri, 0, 0, x2, y2, vz, x1, y1, valid, "")
                        currentInter.interPoints.Add(tLI)
                    End If
                    zc = zc + 1
                    If zc > 2 Then
                        Exit Do
                    End If

                End If
                ' The finished triangle becomes the reference for the next one, and a fresh
                ' container collects the next triangle's points.
                lastInter = currentInter
                currentInter = New clsTriLineInter1
            End If
        Loop


        Return xS
    End Function


    ''' <summary>
    ''' Collects in currentInter the points where the section line meets triangle tri. These are
    ''' crossings reused from the previous triangle, corners lying on the line, the end point if it
    ''' lies on a side, and other side crossings. endPtOnSide reports whether the end point was met.
    ''' </summary>
    Public Sub intersectOneTriangle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double,
                    ByVal y2 As Double, ByVal tri As Integer, ByVal currentInter As clsTriLineInter1,
                    ByVal previousInter As clsTriLineInter1, ByRef endPtOnSide As Boolean)
        endPtOnSide = False
        Dim p1 As Integer, p2 As Integer
        Dim pts() As clsTrianglePoint
        returnPoints(tri, pts)

        Dim xi As Double, yi As Double, vzi As Double
        Dim tNew As clsTriLineInter0, xCross As Double, yCross As Double, bxy As Boolean
        ' sidesSkip is indexed 1 to 3; a 1 marks a side whose point was already taken from
        ' previousInter.
        Dim sidesSkip(3) As Integer, j As Integer, sq As Integer
        If previousInter.interPoints.Count > 0 Then
            For i = 1 To 3
                p1 = v(i, tri)
                If i = 3 Then
                    p2 = v(1, tri) : sq = 1
                Else
                    p2 = v(i + 1, tri) : sq = i + 1
                End If
                ' searchInterList looks in the previous triangle's points for one on the edge
                ' p1-p2. When found, that point is re-recorded against this triangle with its
                ' stored position and level, so both triangles share the same point.
                If previousInter.searchInterList(p1, p2, xi, yi, vzi) Then
                    bxy = (Not isDeleted(tri))
                    tNew = New clsTriLineInter0(tri, p1, p2, xi, yi, vzi, x1, y1, bxy, "")
                    currentInter.tempList.Add(tNew)
                    sidesSkip(i) = 1
                End If
            Next i

        End If
        For i = 1 To 3
            Dim g As Boolean = False
            If sidesSkip(i) = 1 Then
            Else
                If i = 3 Then j = 1 Else j = i + 1
                Dim distOnLine As Double = 0
                Dim distAlong As Double, offset As Double
                ' Here the section line is the reference: a corner with offset under smcontnum and
                ' lying within its length is on the line, and it is recorded with its own level.
                qDistAlong(x1, y1, x2, y2, pts(i).x, pts(i).y, distOnLine, distAlong, offset)
                If Math.Abs(offset) < smcontnum Then
                    If inBetweenWithTolerance(distAlong, 0, distOnLine, smcontnum) Then
                        bxy = checkVisibleTriangleAtPoint(pts(i).triangleNumber, pts(i).pointNum)
                        tNew = New clsTriLineInter0(tri, pts(i).pointNum, pts(j).pointNum, pts(i).x, pts(i).y, pts(i).z, x1, y1, bxy, "")
                        tNew.side = i
                        currentInter.tempList.Add(tNew)
                        g = True
                    End If
                End If
                distOnLine = 0
                ' The roles swap here: side i is the reference and the end point (x2, y2) is
                ' measured against it, to detect the line ending on that side.
                qDistAlong(pts(i).x, pts(i).y, pts(j).x, pts(j).y, x2, y2, distOnLine, distAlong, offset)
                If Math.Abs(offset) < smcontnum Then
                    If inBetweenWithTolerance(distAlong, 0, distOnLine, smcontnum) Then
                        bxy = (Not isDeleted(tri))
                        If bxy = False Then ' this should not be necessary
                            ' If tri is flagged deleted, the neighbour across side i is tried for
                            ' the validity flag.
                            Dim tn As Integer = returnAdjacent(pts(i).triangleNumber, i)
                            If tn > 0 Then
                                bxy = (Not isDeleted(tn))
                            End If
                        End If
                        Dim sl As List(Of String) = Nothing

                        ' computeLevel interpolates the level at the end point between the side's
                        ' two corners.
                        myUtility.computeLevel(pts(i).x, pts(i).y, pts(i).z, pts(j).x, pts(j).y, pts(j).z, x2, y2, vzi, sl)
                        tNew = New clsTriLineInter0(tri, pts(i).pointNum, pts(j).pointNum, x2, y2, vzi, x1, y1, bxy, "")
                        tNew.side = i
                        currentInter.tempList.Add(tNew)
                        g = True
                        endPtOnSide = True
                    End If

                End If
                ' Only when neither a corner nor the end point matched is an ordinary crossing
                ' with side i sought, with zero tolerance. This keeps a corner hit from being
                ' recorded twice.
                If g = False Then
                    If myUtility.LineIntersectPts(x1, y1, x2, y2, pts(i).x, pts(i).y, pts(j).x, pts(j).y, xCross, yCross, False, 0) Then
                        bxy = (Not isDeleted(tri))
                        Dim sl As List(Of String) = Nothing
                        myUtility.computeLevel(pts(i).x, pts(i).y, pts(i).z, pts(j).x, pts(j).y, pts(j).z, xCross, yCross, vzi, sl)
                        tNew = New clsTriLineInter0(tri, pts(i).pointNum, pts(j).pointNum, xCross, yCross, vzi, x1, y1, bxy, "")
                        tNew.side = i
                        currentInter.tempList.Add(tNew)
                    End If
                End If
            End If


        Next i
        If currentInter.tempList.Count = 0 Then ' This shouldn't happen
        Else
            currentInter.sortList()
        End If
    End Sub


    ''' <summary>
    ''' Copies the triangle's three vertex numbers to pts(1) to pts(3) and repeats the first in
    ''' pts(4). That way side k runs from pts(k) to pts(k+1). The caller's array needs index 4 and
    ''' receives the values, since arrays are passed as references.
    ''' </summary>
    Public Sub returnVertices(ByVal triNum As Integer, ByVal pts() As Integer)
        pts(1) = v(1, triNum)
        pts(2) = v(2, triNum)
        pts(3) = v(3, triNum)
        pts(4) = pts(1)
    End Sub

    ''' <summary>
    ''' Gives the lowest and highest levels among the triangle's vertices other than excludePoint.
    ''' Example: levels 5, 8 and 3, excluding the vertex at 8, give tmin 3 and tmax 5. If every
    ''' vertex is excluded, the ±1.0E+30 starting values come back.
    ''' </summary>
    Public Sub findVertexLevsExcludePt(ByVal triangle As Integer, ByVal excludePoint As Integer,
                                       ByRef tmin As Double, ByRef tmax As Double)
        tmin = 1.0E+30
        tmax = -1.0E+30
        Dim pt As Integer
        For i = 1 To 3
            pt = v(i, triangle)
            If pt <> excludePoint Then

                tmin = Math.Min(tmin, z(pt))
                tmax = Math.Max(tmax, z(pt))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Numbers outside 1 to UBound(deletedINT), including 0 from a failed triangle search, count as
    ''' deleted, as does any nonzero flag.
    ''' </summary>
    Public Function isDeleted(ByVal triangle As Integer) As Boolean

        If triangle < 1 Or triangle > UBound(deletedINT) Then
            Return True
        Else
            If deletedINT(triangle) = 0 Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Replaces stats with a new object and fills it from every triangle that is neither deleted
    ''' nor hidden. It also recomputes the class-level extents and level range.
    ''' </summary>
    Public Sub computeStatistics(ByRef stats As clsDTMStatistics)
        stats = New clsDTMStatistics
        ' This should be called when all information has been assembled

        tinMinx = 1.0E+30
        ' These class fields are reset and rebuilt here, so their values afterward reflect only
        ' the triangles counted below; if none qualify, the ±1.0E+30 sentinels reach stats
        ' unchanged.
        tinMinY = 1.0E+30
        tinMaxX = -1.0E+30
        tinMaxY = -1.0E+30
        tinMaxLevel = -1.0E+30
        tinMinLevel = 1.0E+30
        Dim triNum As Integer

        Dim currentTrianglePlanArea As Double = 0
        Dim currentTrianglevolume As Double = 0
        Dim averageHeight As Double
        Dim ts As Double
        Dim tminSlope As Double = 1.0E+30
        Dim tmaxSlope As Double = -1.0E+30
        Dim vv1, vv2, vv3, ux, uy, puv As Vector3D
        Dim avg As Double
        Dim i As Integer
        For triNum = 1 To NumTri

            If deletedINT(triNum) = 0 Then
                If triangleIsVisible(triNum) Then
                    For i = 1 To 3
                        findMaxMin(x(v(i, triNum)), tinMinx, tinMaxX)
                        findMaxMin(y(v(i, triNum)), tinMinY, tinMaxY)
                        findMaxMin(z(v(i, triNum)), tinMinLevel, tinMaxLevel)
                    Next i
                    ' Areas, volume and slopes are taken only when TriangleAverageHeight succeeds,
                    ' but the triangle still counts toward visibleTriangles.
                    If TriangleAverageHeight(triNum, averageHeight) Then
                        vv1 = New Vector3D(x(v(1, triNum)), y(v(1, triNum)), z(v(1, triNum)))
                        vv2 = New Vector3D(x(v(2, triNum)), y(v(2, triNum)), z(v(2, triNum)))
                        vv3 = New Vector3D(x(v(3, triNum)), y(v(3, triNum)), z(v(3, triNum)))
                        ' Half the cross product's length is the triangle's 3D surface area.
                        ' Example: corners (0,0,0), (4,0,0) and (0,3,0) give ux (0,-3,0) and uy
                        ' (4,-3,0), whose cross product is (0,0,12), so the area is 6.
                        ux = vv1 - vv3
                        uy = vv2 - vv3
                        puv = Vector3D.Cross(ux, uy)
                        avg = puv.Length * 0.5
                        stats.slopeArea += avg

                        currentTrianglePlanArea = TriangleArea(triNum)
                        ' The volume is the plan area times the mean vertex height, which is the
                        ' prism under the triangle down to level 0.
                        currentTrianglevolume = currentTrianglePlanArea * averageHeight
                        stats.planArea += currentTrianglePlanArea
                        stats.totalVolume += currentTrianglevolume
                        triangleSlope(triNum, ts)
                        findMaxMin(ts, tminSlope, tmaxSlope)
                        stats.averageSlope += ts
                    End If
                    stats.visibleTriangles += 1
                End If
            End If
        Next triNum
        With stats

            .maxHeight = tinMaxLevel
            .minHeight = tinMinLevel
            .xmin = tinMinx
            .xmax = tinMaxX
            .ymin = tinMinY
            .ymax = tinMaxY
            .numberOfPoints = nPoints
            ' Total volume over plan area is the area-weighted mean height; it is skipped when no
            ' area was counted.
            If Not .planArea = 0 Then .averageHeight = .totalVolume / .planArea
            .minSlope = tminSlope
            .maxSlope = tmaxSlope
            ' averageSlope is divided by all visible triangles, including those whose slope was
            ' not added.
            If stats.visibleTriangles > 0 Then
                stats.averageSlope /= stats.visibleTriangles
            End If

        End With


    End Sub

End Class

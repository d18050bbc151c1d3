Option Strict Off
Option Explicit On

Imports torriRia.modEnums
Imports torriRia.modNumeric
Imports torriRia.modStandardRoutines
Imports brivaRix
Imports BricscadApp
Imports BricscadDb
Imports Teigha.Geometry

Partial Public Class clsDelaunay

	'this procedure id called with a list of points sorted in increasing x order.
	'the points are looped around and added in to the triangulation one by one.

	Friend Sub insertPointsFromFileList(ByVal ptList() As clsPointBdy, ByVal useEndPoint As Boolean, ByVal exitIfOnTriangleSide As Boolean)
		' Slot 0 of ptList is not used; points are read from index 1. When useEndPoint is False
		' the last entry is taken to repeat the first, so it is not inserted and gets the first
		' point's number instead. For example, with UBound 5 only entries 1 to 4 are inserted and
		' entry 5 takes the number of entry 1.
		Dim newPoint As clsPointXY
		Dim Result As InsertPointInTrainglesExistCOndition
		Dim newPTN As Integer
		Dim lstPt As Integer

		If useEndPoint Then
			lstPt = UBound(ptList)
		Else
			lstPt = UBound(ptList) - 1
		End If
		For i As Integer = 1 To lstPt
			newPoint = ptList(i)

            ' The height passed here is replaced by the callee with one interpolated from the host
            ' triangle; 0.003 is the duplicate tolerance.
            Result = insertPointSplitTriangles(newPoint.X, newPoint.Y, 0, False, newPTN, exitIfOnTriangleSide, 0.003)
			' PN is written back in every case, so a point outside all triangles gets 0.
			ptList(i).PN = newPTN
			Select Case Result
				Case InsertPointInTrainglesExistCOndition.duplicateCoordinates
					' A duplicate keeps the existing vertex, so the point is moved onto that
					' vertex's coordinates.
					newPoint.X = x(newPTN)
					newPoint.Y = y(newPTN)
				Case InsertPointInTrainglesExistCOndition.onTriangleSide
				Case InsertPointInTrainglesExistCOndition.noTriangleFound
				Case InsertPointInTrainglesExistCOndition.pointAdded
			End Select
			newPoint = Nothing
			checkEdgesAfterPointInsert()
		Next
		If Not useEndPoint Then ptList(lstPt + 1).PN = ptList(1).PN

		checkEdgesAfterPointInsert()

	End Sub
	' insertPointSplitTriangles - function inserts a point in to the data. It starts by
	' looking for the triangle in which the point sits. It then looks for a point on one of
	' the sides (within a defined tolerance) of this triangle and if found then the divide triangle
	' process is called to fix up all the triangles connected to the line of the point insertion.
	' If no point on the side within the tolerance (0.030 in AsBuilt routines) then the three
	' triangles surrounding the point are computed, the triangle values are assigned to make
	' space for the data, and then the triangles are assigned the connectivity and values
	' of the new point.

    Public Function insertPointSplitTriangles(ByVal xp As Double, ByVal yp As Double, ByVal zp As Double,
    ByVal interpolateHeight As Boolean, ByRef PN As Integer, ByVal exitIfOnSide As Boolean, ByVal duplicateToleranceVal As Double) As InsertPointInTrainglesExistCOndition

        ' Returns noTriangleFound with PN 0 when no host triangle exists, duplicateCoordinates
        ' with PN set to the existing point, onTriangleSide when the point is snapped to a side
        ' and the triangles on that side are split, or pointAdded when the host triangle is split
        ' into three.
        Dim triangleNum As Integer
        Dim i As Integer
        Dim t1 As Integer
        Dim t2 As Integer
        Dim t3 As Integer
        Dim PNNum As Integer
        Dim side As Integer
        Dim onSide As Boolean
        Dim deleteFlagCache As Integer
        Dim visibleCache As Boolean
        Dim triNum1 As Integer, triNum2 As Integer, triNum3 As Integer
        Dim p1 As Integer, p2 As Integer, p3 As Integer


        ' Both fields take the caller's value unchanged; no scaling is applied here.
        duplicateTolerance = duplicateToleranceVal
        duplicateScaled = duplicateTolerance

        triangleNum = triLoc(xp, yp, x, y, v, E, NumTri)

        ' if tri loc is unable to locate the interior point then call a back up routine ... Jan 2007
        If triangleNum = 0 Then
            ' A second search used when triLoc returns 0; its result arrives through the
            ' startingTriangle field.
            findStartingTriangle(xp, yp)
            triangleNum = startingTriangle
        End If
        If triangleNum = 0 Then
            ' need a starting triangle for this to work
            insertPointSplitTriangles = InsertPointInTrainglesExistCOndition.noTriangleFound
            PN = 0
        Else
            ' On a match, i receives the number of the existing point and no new point is stored.
            If duplicatePoint(xp, yp, triangleNum, x, y, v, i) Then
                PN = i
                insertPointSplitTriangles = InsertPointInTrainglesExistCOndition.duplicateCoordinates

            Else
                ' The zp argument is always replaced by the height interpolated from the host
                ' triangle, whatever interpolateHeight says.
                zp = FindElevationinTriangle(triangleNum, xp, yp)
                addOnePoint(xp, yp, zp, "BDY")
                ' The point just added by addOnePoint is taken to be number nPoints.
                PNNum = nPoints
                PN = PNNum
                insertPointSplitTriangles = InsertPointInTrainglesExistCOndition.pointAdded
                If interpolateHeight Then
                End If
                If triangleNum = 917 Then
                End If
                ' *special work needed here - seems code for point is getting the point 'on the side'  when it is not around January 2007
                onSide = pointOnTriangleSide(xp, yp, triangleNum, side, 0.003)
                If onSide Then
                    Dim tempxp As Double
                    Dim tempyp As Double
                    tempxp = xp
                    tempyp = yp

                    ' The stored coordinates of the new point are replaced by the snapped ones so
                    ' the vertex lies on the shared side.
                    forcePointOntoTriangleSide(triangleNum, side, xp, yp)
                    x(PN) = xp
                    y(PN) = yp

                    ' need to revise the returned point XP yp because the forced routine adds  the point to the
                    ' list as the function changes the order and location of the points in the list
                    ' if the returned point is very close to the original line then alter .. this works for current model
                    ' *special work being done here as the routine starts call call clsDelaunay:checkAndFlipSide
                    ' *once modifed the eexpected points can change
                    If Math.Abs(tempxp - xp) > smcontnum Or Math.Abs(tempyp - yp) > smcontnum Then
                        xp = tempxp
                        yp = tempyp
                    End If

                    fixTrianglesPointOnSide(xp, yp, triangleNum, side, PNNum)
                    insertPointSplitTriangles = InsertPointInTrainglesExistCOndition.onTriangleSide
                    checkEdgesAfterPointInsert()
                Else
                    ' this bit splits the triangle into three
                    ' problem here is that one of the points 'on the side is almost on the line.'.
                    visibleCache = triangleIsVisible(triangleNum)
                    deleteFlagCache = deletedINT(triangleNum)
                    ' The host triangle keeps its number as t1 and two new numbers are appended;
                    ' NumTri must be raised before the capacity check below.
                    t1 = triangleNum
                    t2 = NumTri + 1
                    t3 = NumTri + 2
                    NumTri = t3
                    ' extend triangle array
                    If NumTri > UBound(v, 2) Then
                        redimArrays()
                    End If
                    triNum1 = E(1, t1)
                    triNum2 = E(2, t1)
                    triNum3 = E(3, t1)
                    p1 = v(1, t1)
                    p2 = v(2, t1)
                    p3 = v(3, t1)
                    'new triangle t1  assign vertexes
                    v(1, t1) = PNNum
                    v(2, t1) = p1
                    v(3, t1) = p2
                    'edges
                    E(1, t1) = t3
                    E(2, t1) = triNum1
                    E(3, t1) = t2
                    'new triangle t2  assign vertexes
                    v(1, t2) = PNNum
                    v(2, t2) = p2
                    v(3, t2) = p3
                    E(1, t2) = t1
                    E(2, t2) = triNum2
                    E(3, t2) = t3
                    'new triangle t3
                    v(1, t3) = PNNum
                    v(2, t3) = p3
                    v(3, t3) = p1
                    E(1, t3) = t2
                    E(2, t3) = triNum3
                    E(3, t3) = t1
                    ' The neighbour across p1-p2 still faces t1, which kept the host's number, so
                    ' only the other two neighbours need their back pointers moved. A 0 neighbour
                    ' is the outer edge and has nothing to update.
                    If triNum2 <> 0 Then
                        E(Edg(triNum2, t1, E), triNum2) = t2
                    End If
                    If triNum3 <> 0 Then
                        E(Edg(triNum3, t1, E), triNum3) = t3
                    End If
                    visible(t1) = visibleCache
                    visible(t2) = visibleCache
                    visible(t3) = visibleCache
                    deletedINT(t1) = deleteFlagCache
                    deletedINT(t2) = deleteFlagCache
                    deletedINT(t3) = deleteFlagCache
                    If zdat.checkTrianglesAfterInsert Then
                        checkEdgesAfterPointInsert()
                    End If

                End If
            End If
        End If

    End Function

	Public Sub checkEdgesAfterPointInsert()
		' Walks every triangle and, for each neighbour, finds the neighbour's side holding this
		' triangle's points and compares its back pointer with the triangle number. The arrays are
		' only read. Returns at once unless zdat.checkTrianglesAfterInsert is set.
		Dim i As Integer
		Dim triNum1 As Integer, triNum2 As Integer, triNum3 As Integer
		Dim p1 As Integer, p2 As Integer, p3 As Integer
		Dim side As Integer
		Dim backTriangle As Integer
		Dim area As Double
		Dim sign As Double

		If Not zdat.checkTrianglesAfterInsert Then Exit Sub

		For i = 1 To NumTri
			area = TriangleArea(i)
			If area >= 0 Then
			End If
			If Math.Abs(area) < 0.00001 Then
			End If
			triNum1 = E(1, i)
			triNum2 = E(2, i)
			triNum3 = E(3, i)
			p1 = v(1, i)
			p2 = v(2, i)
			p3 = v(3, i)
			If triNum1 > 0 Then
				side = findSideForPoints(triNum1, p1, p2, p3)
				backTriangle = E(side, triNum1)
				If backTriangle <> i Then
					sign = 1
				End If
			End If
			If triNum2 > 0 Then
				side = findSideForPoints(triNum2, p1, p2, p3)
				backTriangle = E(side, triNum2)
				If backTriangle <> i Then
					sign = 1
				End If
			End If
			If triNum3 > 0 Then
				side = findSideForPoints(triNum3, p1, p2, p3)
				backTriangle = E(side, triNum3)
				If backTriangle <> i Then
					sign = 1
				End If
			End If
		Next
	End Sub

    Public Sub forcePointOntoTriangleSide(ByVal triNum As Integer, ByVal side As Integer, ByRef xp As Double, ByRef yp As Double)
        ' The new xp, yp come from interpolating the side's end coordinates by the distances
        ' returned from qDistAlong. A side number outside 1 to 3 leaves both end points as 0.
        Dim p1 As Integer
        Dim p2 As Integer
        Select Case side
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
        Dim distAlong As Double, along1 As Double, along2 As Double
        qDistAlong(x(p1), y(p1), x(p2), y(p2), xp, yp, distAlong, along2, along1)
        myUtility.RoadPtsInterpolate(0, x(p1), distAlong, x(p2), along2, xp)
        myUtility.RoadPtsInterpolate(0, y(p1), distAlong, y(p2), along2, yp)

    End Sub
    Public Function pointOnTriangleSide(ByVal xp As Double, ByVal yp As Double, ByVal triNum As Integer, ByRef side As Integer, ByVal tolerance As Double) As Boolean
        ' The nearest of the three sides is returned in side even when the result is False. Ties
        ' keep the lower side number because only a strictly smaller distance replaces the current
        ' one.
        Dim minDistVal As Double
        Dim distVal As Double

        minDistVal = 1.0E+30
        side = 0
        distVal = distFromTriangleSide(xp, yp, v(1, triNum), v(2, triNum))
        If distVal < minDistVal Then
            side = 1
            minDistVal = distVal
        End If
        distVal = distFromTriangleSide(xp, yp, v(2, triNum), v(3, triNum))
        If distVal < minDistVal Then
            side = 2
            minDistVal = distVal
        End If
        distVal = distFromTriangleSide(xp, yp, v(3, triNum), v(1, triNum))
        If distVal < minDistVal Then
            side = 3
            minDistVal = distVal
        End If
        If minDistVal < tolerance Then
            pointOnTriangleSide = True
        Else
            pointOnTriangleSide = False
        End If
    End Function
    'distFromTriangleSide - computes the distance from an side formed by the points p1 and p2
    'to the point xp, yp.

    Private Function distFromTriangleSide(ByVal xp As Double, ByVal yp As Double, ByVal p1 As Integer, ByVal p2 As Integer) As Double
        ' The result is made non-negative so points on either side of a line compare by size
        ' alone.
        Dim r As Double

        lPerp(x(p1), y(p1), x(p2), y(p2), xp, yp, r)
        r = Math.Abs(r)
        distFromTriangleSide = r

    End Function
    'addPointOnSide - routine called od try to compute an elevation for a point lying on the side
    'of a triangle. the elevation is computed and the point is added in to the triangulation list.

    Public Sub addPointOnSide(ByVal trinum As Integer, ByVal xp As Double, ByVal yp As Double, ByRef PN As Double)
        ' PN receives nPoints, taken as the number of the point just added.
        Dim zp As Double

        zp = FindElevationinTriangle(trinum, xp, yp)
        addOnePoint(xp, yp, zp, "BDY")
        PN = nPoints

    End Sub
    ' fixTrianglesPointOnSide - new routine to split up triangles
    ' it starts by assigning the details of the base triangle into
    ' a new triangle data structure. The point on line is added in from the two tri2
    ' triangles on the side and the four triangles on the end are processed.


    'baseTriangle points the the triangle in which the point is located. The three pointers to the adjacent
    'triangles are assigned to t1, t2, & t3

	'SideNumber indicates on which side of the triangle the point is sitting. SideNumber = 1 indicates that the point
	' is on the side formed by the p1 and p2 points.

	'point is not yet entered into the point data structure, but is  posized in the parameters xp and yp, and
	'the number in parameter PN

	Public Sub fixTrianglesPointOnSide(ByVal xp As Double, ByVal yp As Double, ByVal triangle As Integer,
	ByVal SideNumber As Integer, ByVal PN As Integer)

		' Slots 1 and 2 of newTriangleBdy1 hold the two halves of the host triangle, slot 1
		' keeping its number and slot 2 taking NumTri + 1. When a neighbour shares the split side,
		' slots 3 and 4 hold its halves, reusing its number and NumTri + 2. tf1 ends as the
		' highest triangle number used and tf2 as the count of filled slots, 2 or 4. When called
		' from insertPointSplitTriangles, point PN is already stored in x and y.
		Dim tf1 As Integer, tf2 As Integer
		Dim otherNewTri As Integer, otherSide As Integer
		Dim otherTriangle As Integer
		Dim cross As Double
		Dim bcount As Integer
		Dim tri As Integer, otherTri As Integer
		Dim sideB As Integer
		Dim i As Integer
		Dim side As Integer
		Dim triNum1 As Integer, triNum2 As Integer, triNum3 As Integer
		Dim p1 As Integer, p2 As Integer, p3 As Integer
		Dim area As Double
		Dim visibleCache As Boolean
		Dim deleteFlagCache As Integer
		Dim tmpptr() As clsTrianglePoint

		'this will be an extremely rare event

		bcount = 0
		' ReDim clears all slots on each call, so entries from an earlier split cannot be matched
		' by searchNewTriForSide. Slot 0 is never filled.
		ReDim newTriangleBdy1(4)
		newTriangleBdy1(1).triNum = triangle
		newTriangleBdy1(2).triNum = NumTri + 1
		tf1 = newTriangleBdy1(2).triNum
		tf2 = 2
		p1 = v(1, triangle)
		p2 = v(2, triangle)
		p3 = v(3, triangle)
		visibleCache = triangleIsVisible(triangle)
		deleteFlagCache = deletedINT(triangle)
		' Each half keeps one original side as its side 2, with PN as vertex 1, so e2 is the old
		' neighbour across that side. The split side itself is skipped.
		If SideNumber <> 1 Then
			bcount = bcount + 1
			newTriangleBdy1(bcount).visible = visibleCache
			newTriangleBdy1(bcount).deleteFlag = deleteFlagCache
			cross = -1
			newTriangleBdy1(bcount).e2 = E(1, triangle)
			If cross <= 0 Then
				newTriangleBdy1(bcount).p1 = PN
				newTriangleBdy1(bcount).p2 = p1
				newTriangleBdy1(bcount).p3 = p2
			Else
				newTriangleBdy1(bcount).p1 = PN
				newTriangleBdy1(bcount).p2 = p2
				newTriangleBdy1(bcount).p3 = p1
			End If
		End If
		If SideNumber <> 2 Then
			bcount = bcount + 1
			newTriangleBdy1(bcount).visible = visibleCache
			newTriangleBdy1(bcount).deleteFlag = deleteFlagCache
			cross = -1
			newTriangleBdy1(bcount).e2 = E(2, triangle)
			If cross <= 0 Then
				newTriangleBdy1(bcount).p1 = PN
				newTriangleBdy1(bcount).p2 = p2
				newTriangleBdy1(bcount).p3 = p3
			Else
				newTriangleBdy1(bcount).p1 = PN
				newTriangleBdy1(bcount).p2 = p3
				newTriangleBdy1(bcount).p3 = p2
			End If
		End If

		If SideNumber <> 3 Then
			bcount = bcount + 1
			newTriangleBdy1(bcount).visible = visibleCache
			newTriangleBdy1(bcount).deleteFlag = deleteFlagCache
			cross = -1
			newTriangleBdy1(bcount).e2 = E(3, triangle)
			If cross <= 0 Then
				newTriangleBdy1(bcount).p1 = PN
				newTriangleBdy1(bcount).p2 = p3
				newTriangleBdy1(bcount).p3 = p1
			Else
				newTriangleBdy1(bcount).p1 = PN
				newTriangleBdy1(bcount).p2 = p1
				newTriangleBdy1(bcount).p3 = p3
			End If
		End If

		otherTriangle = E(SideNumber, triangle)
		' responce  occurs here  when triangle is joined and out of boundary
		If otherTriangle > 0 Then
			' otherside now found works if on boundary.
			'the point is added if the side is comprised of two points
			visibleCache = triangleIsVisible(otherTriangle)
			deleteFlagCache = deletedINT(otherTriangle)
			' A result of 0 leaves only the two host halves, as at the outer edge.
			otherSide = findSideForPoints(otherTriangle, p1, p2, p3)
			If otherSide > 0 Then
				newTriangleBdy1(3).triNum = otherTriangle
				newTriangleBdy1(4).triNum = NumTri + 2
				tf1 = newTriangleBdy1(4).triNum
				tf2 = 4
				triNum1 = v(1, otherTriangle)
				triNum2 = v(2, otherTriangle)
				triNum3 = v(3, otherTriangle)
				If otherSide <> 1 Then         'add triangles
					bcount = bcount + 1
					newTriangleBdy1(bcount).visible = visibleCache
					newTriangleBdy1(bcount).deleteFlag = deleteFlagCache
					cross = -1
					newTriangleBdy1(bcount).e2 = E(1, otherTriangle)
					If cross <= 0 Then
						newTriangleBdy1(bcount).p1 = PN
						newTriangleBdy1(bcount).p2 = triNum1
						newTriangleBdy1(bcount).p3 = triNum2
					Else
						newTriangleBdy1(bcount).p1 = PN
						newTriangleBdy1(bcount).p2 = triNum2
						newTriangleBdy1(bcount).p3 = triNum1
					End If

				End If
				If otherSide <> 2 Then
					bcount = bcount + 1
					newTriangleBdy1(bcount).visible = visibleCache
					newTriangleBdy1(bcount).deleteFlag = deleteFlagCache
					cross = -1
					newTriangleBdy1(bcount).e2 = E(2, otherTriangle)
					If cross <= 0 Then
						newTriangleBdy1(bcount).p1 = PN
						newTriangleBdy1(bcount).p2 = triNum2
						newTriangleBdy1(bcount).p3 = triNum3
					Else
						newTriangleBdy1(bcount).p1 = PN
						newTriangleBdy1(bcount).p2 = triNum3
						newTriangleBdy1(bcount).p3 = triNum2
					End If
				End If
				If otherSide <> 3 Then
					bcount = bcount + 1
					newTriangleBdy1(bcount).visible = visibleCache
					newTriangleBdy1(bcount).deleteFlag = deleteFlagCache
					cross = -1
					newTriangleBdy1(bcount).e2 = E(3, otherTriangle)
					If cross <= 0 Then
						newTriangleBdy1(bcount).p1 = PN
						newTriangleBdy1(bcount).p2 = triNum3
						newTriangleBdy1(bcount).p3 = triNum1
					Else
						newTriangleBdy1(bcount).p1 = PN
						newTriangleBdy1(bcount).p2 = triNum1
						newTriangleBdy1(bcount).p3 = triNum3
					End If
				End If
			Else

			End If
		End If

		' Sides 1 and 3 of each slot are the spokes to PN; each is matched to the sibling slot
		' sharing it and both are linked. On no match foundLoc is 0, so the link is read from or
		' written to slot 0, which is never copied out.
		For i = 1 To tf2
			side = 1
			Call searchNewTriForSide(i, newTriangleBdy1(i).p1, newTriangleBdy1(i).p2, otherNewTri, otherSide)
			newTriangleBdy1(i).e1 = newTriangleBdy1(otherNewTri).triNum
			Call assignEdgeNewTri(otherNewTri, newTriangleBdy1(i).triNum, otherSide)
			side = 3
			Call searchNewTriForSide(i, newTriangleBdy1(i).p3, newTriangleBdy1(i).p1, otherNewTri, otherSide)
			newTriangleBdy1(i).e3 = newTriangleBdy1(otherNewTri).triNum
			Call assignEdgeNewTri(otherNewTri, newTriangleBdy1(i).triNum, otherSide)
		Next

		' The linking above touches only newTriangleBdy1, so NumTri is raised and the arrays grown
		' only now, before the slots are written back.
		NumTri = tf1
		' extend triangle array
		If NumTri > UBound(v, 2) Then
			redimArrays()
		End If
		For i = 1 To tf2
			tri = newTriangleBdy1(i).triNum
			v(1, tri) = newTriangleBdy1(i).p1
			v(2, tri) = newTriangleBdy1(i).p2
			v(3, tri) = newTriangleBdy1(i).p3
			E(1, tri) = newTriangleBdy1(i).e1
			E(2, tri) = newTriangleBdy1(i).e2
			E(3, tri) = newTriangleBdy1(i).e3
			visible(tri) = newTriangleBdy1(i).visible
			deletedINT(tri) = newTriangleBdy1(i).deleteFlag
			area = TriangleArea(tri)
			If area > 0 Then
				Call returnPoints(tri, tmpptr)
			End If
			'do the back triangle for side e2
			otherTri = newTriangleBdy1(i).e2
			' The old neighbour across side 2 pointed at the host or the split neighbour; its back
			' pointer is moved to the new half.
			If otherTri <> 0 Then
				sideB = findSideForPoints(otherTri, newTriangleBdy1(i).p2, newTriangleBdy1(i).p3)
				E(sideB, otherTri) = tri
			End If
		Next
	End Sub
    'assignEdgeNewTri - assigns the edge pointer in the newTriangleBdy1 data structure

    Private Sub assignEdgeNewTri(ByVal position As Integer, ByVal otherTriangle As Integer, ByVal side As Integer)
        Select Case side
            Case 1
                newTriangleBdy1(position).e1 = otherTriangle
            Case 2
                newTriangleBdy1(position).e2 = otherTriangle
            Case 3
                newTriangleBdy1(position).e3 = otherTriangle
        End Select
    End Sub
    'searchNewTriForSide - searches the newTriangleBdy1 data structure for a triangle (other than
    'the one indicated in currentPos) which uses the side formed by the points pt1 and pt2.
    'the other triangle which sits on the side is returned in foundLoc, foundSide indicates the
    'side number in the other triangle to which the triangle in currentPos is connected.


    Private Sub searchNewTriForSide(ByVal currentPos As Integer, ByVal pt1 As Integer, ByVal pt2 As Integer,
    ByRef foundLoc As Integer, ByRef foundSide As Integer)
        ' Matches the side in either direction and returns the first slot in order 1 to 4.
        ' foundSide keeps its previous value when nothing matches.
        foundLoc = 0
        For k As Integer = 1 To 4
            If k <> currentPos Then
                If newTriangleBdy1(k).p1 = pt1 And newTriangleBdy1(k).p2 = pt2 Then
                    foundLoc = k
                    foundSide = 1
                    Exit For
                End If
                If newTriangleBdy1(k).p1 = pt2 And newTriangleBdy1(k).p2 = pt1 Then
                    foundLoc = k
                    foundSide = 1
                    Exit For

                End If
                If newTriangleBdy1(k).p2 = pt1 And newTriangleBdy1(k).p3 = pt2 Then
                    foundLoc = k
                    foundSide = 2
                    Exit For
                End If
                If newTriangleBdy1(k).p2 = pt2 And newTriangleBdy1(k).p3 = pt1 Then
                    foundLoc = k
                    foundSide = 2
                    Exit For
                End If
                If newTriangleBdy1(k).p3 = pt1 And newTriangleBdy1(k).p1 = pt2 Then
                    foundLoc = k
                    foundSide = 3
                    Exit For
                End If
                If newTriangleBdy1(k).p3 = pt2 And newTriangleBdy1(k).p1 = pt1 Then
                    foundLoc = k
                    foundSide = 3
                    Exit For
                End If
            End If
        Next

    End Sub
    'returnTriangleInsidePoint - computes a point which sits inside the the triangle indicated by the
    'triangle number

    Public Sub returnTriangleInsidePoint(ByVal triNum As Integer, ByRef xv As Double, ByRef yv As Double)
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer

        ' The centroid lies inside any triangle of non-zero area. For example, points (0,0), (3,0)
        ' and (0,3) give (1,1).
        p1 = v(1, triNum)
        p2 = v(2, triNum)
        p3 = v(3, triNum)
        xv = (x(p1) + x(p2) + x(p3)) / 3
        yv = (y(p1) + y(p2) + y(p3)) / 3

    End Sub
    ' contours two step code must now be revised as it writes the contour to the file as it is
    ' found. It now needs to create a contour Object for possible use by the drag a line tool and then compute the
    ' output file from this.

    Public Sub computeContoursOLD(ByVal contourValue As Double, ByVal majorContour As Double,
    ByVal dtmLab As clsDTMLabelling, someObj As clsMyObjectCollection, ByVal layerName As String)
        ' Traces each contour at contourValue through contourTriangles and adds every polyline of
        ' two or more points to someObj on layerName. Nothing is added when the level is outside
        ' tinMinLevel to tinMaxLevel.
        Dim triangleIndex As Integer
        Dim startTriangle As Integer
        Dim temp As Integer
        Dim lineClosed As Boolean
        Dim oneCoordinate() As clsDTMContourPoint
        Dim contourStartPt As New clsDTMContourPoint
        Dim loopForNextSection As Boolean
        Dim startOpposite As Boolean
        Dim nextSectionFound As Boolean
        Dim triangleIndex2 As Integer
        Dim dtmContour1 As clsDTMContourPoint
        Dim dtmContour2 As clsDTMContourPoint
        Dim resultcount As Integer
        Dim linePoints As List(Of Point2d)

        Dim acadDoc As AcadDocument

        acadDoc = clsACW.acadDWG()

        ' clipped here 18 jan. Its now needing to create multiple polylines !
        contourValue = Math.Round(contourValue, 5)

        ' The comparison uses the level rounded to five decimals, so 100.0000004 counts as 100.
        If contourValue < tinMinLevel Then
            Exit Sub
        End If
        If contourValue > tinMaxLevel Then
            Exit Sub
        End If

        ' only output contour lines if contour level line within level
        resetVisited()

        ' Slot 1 holds the start of the current section and slot 2 its end, which the walk keeps
        ' advancing.
        ReDim oneCoordinate(2)
        oneCoordinate(1) = New clsDTMContourPoint
        oneCoordinate(2) = New clsDTMContourPoint

        temp = GetTickCount()
        resetVisited()
        For Each triangleIndex In contourTriangles
            If Not visited(triangleIndex) Then
                visited(triangleIndex) = True
                ' A slack of 0.00001 lets a level equal to a vertex height still select the
                ' triangle.
                If contourValue >= minimumContourValue(triangleIndex) - 0.00001 And
                        contourValue <= maximumContourValue(triangleIndex) + 0.00001 Then
                    resultcount = 0
                    startTriangle = triangleIndex
                    ' the list collection will hold the contour
                    linePoints = New List(Of Point2d)
                    If Not findFirstContourSection(startTriangle, contourValue, oneCoordinate) Then
                        Continue For
                    End If
                    contourStartPt = New clsDTMContourPoint
                    ' A copy of the start is kept so the line can later be extended backwards from
                    ' it.
                    oneCoordinate(1).deepClone(contourStartPt)
                    contourCounter = -1
                    addPoint(linePoints, oneCoordinate(1).X, oneCoordinate(1).Y)
                    addPoint(linePoints, oneCoordinate(2).X, oneCoordinate(2).Y)
                    startOpposite = False
                    loopForNextSection = False
                    lineClosed = False
                    triangleIndex2 = startTriangle
                    Do Until loopForNextSection  'Do until we get back to the beginning or to a side with no contour crossing
                        triangleIndex2 = E(oneCoordinate(2).sideNumber, triangleIndex2)
                        ' The walk stops at the outer edge or at a deleted, already traced or
                        ' hidden triangle; the line is then treated as open.
                        If triangleIndex2 = 0 Or
                                deletedINT(triangleIndex2) > 0 Or
                                visited(triangleIndex2) Or Not triangleIsVisible(triangleIndex2) Then
                            startOpposite = True
                            Exit Do
                        End If
                        If triangleIndex2 = triangleIndex Then
                            loopForNextSection = True
                            Exit Do
                        Else
                            ' The side number is recomputed in the new triangle's own numbering
                            ' from the side's two points.
                            oneCoordinate(2).sideNumber = findSideForPoints(triangleIndex2,
                                oneCoordinate(2).sideP1, oneCoordinate(2).sideP2)
                            visited(triangleIndex2) = True
                            Select Case oneCoordinate(2).pointType
                                Case contourVertexOrSideIndicator.side
                                    dtmContour2 = New clsDTMContourPoint
                                    nextSectionFound = findNextSectionFromSide(triangleIndex2,
                                        oneCoordinate(2).sideNumber, contourValue, dtmContour2)
                                    If nextSectionFound Then
                                        addPoint(linePoints, dtmContour2.X, dtmContour2.Y)
                                        oneCoordinate(2) = dtmContour2
                                    Else
                                        startOpposite = True
                                        loopForNextSection = True
                                    End If
                                Case contourVertexOrSideIndicator.vertex
                                    dtmContour1 = New clsDTMContourPoint
                                    nextSectionFound = Me.findNextSectionFromVertex(triangleIndex2,
                                        oneCoordinate(2).pointType, contourValue, dtmContour1)
                                    If nextSectionFound Then
                                        addPoint(linePoints, dtmContour1.X, dtmContour1.Y)
                                        oneCoordinate(2) = dtmContour1
                                    Else
                                        startOpposite = True
                                        loopForNextSection = True
                                    End If
                            End Select

                        End If

                    Loop
                    ' check if loop is open - if it is then start line going to other way

                    If startOpposite Then
                        ' reverse collection
                        reverseContour(linePoints)
                        ' The points gathered so far were reversed so that continuing from the
                        ' saved start keeps one direction along the whole polyline.
                        oneCoordinate(2) = contourStartPt
                        loopForNextSection = False
                        startOpposite = False
                        triangleIndex2 = triangleIndex
                        Do Until loopForNextSection  'Do until we get back to the beginning or to a side with no contour crossing
                            triangleIndex2 = E(oneCoordinate(2).sideNumber, triangleIndex2)
                            If triangleIndex2 = 0 Or
                               deletedINT(triangleIndex2) > 0 Or
                               visited(triangleIndex2) Or Not triangleIsVisible(triangleIndex2) Then
                                startOpposite = True
                                Exit Do
                            End If
                            If triangleIndex2 = triangleIndex Then
                                loopForNextSection = True
                                Exit Do
                            Else
                                oneCoordinate(2).sideNumber = findSideForPoints(triangleIndex2,
                                    oneCoordinate(2).sideP1, oneCoordinate(2).sideP2)
                                visited(triangleIndex2) = True
                                Select Case oneCoordinate(2).pointType
                                    Case contourVertexOrSideIndicator.side
                                        dtmContour2 = New clsDTMContourPoint
                                        nextSectionFound = findNextSectionFromSide(triangleIndex2, oneCoordinate(2).sideNumber,
                                            contourValue, dtmContour2)
                                        If nextSectionFound Then
                                            addPoint(linePoints, dtmContour2.X, dtmContour2.Y)
                                            oneCoordinate(2) = dtmContour2
                                        Else
                                            startOpposite = True
                                            loopForNextSection = True
                                        End If
                                    Case contourVertexOrSideIndicator.vertex
                                        dtmContour1 = New clsDTMContourPoint
                                        nextSectionFound = findNextSectionFromVertex(triangleIndex2, oneCoordinate(2).pointType,
                                            contourValue, dtmContour1)
                                        If nextSectionFound Then
                                            addPoint(linePoints, dtmContour1.X, dtmContour1.Y)
                                            oneCoordinate(2) = dtmContour1
                                        Else
                                            startOpposite = True
                                            loopForNextSection = True
                                        End If
                                End Select

                            End If

                        Loop

                    End If
                    loopForNextSection = True
                    ' A line of one point or none is dropped.
                    If linePoints.Count >= 2 Then
                        ' Add the pline to collection
                        Dim acPoly As New clsAutocadPolyLine
                        acPoly.coords = linePoints
                        acPoly.polyLineLayer = layerName
                        someObj.polylines.Add(acPoly)
                    End If
                    linePoints = New List(Of Point2d)
                End If
            End If
        Next


        temp = GetTickCount - temp

    End Sub

    ' this is the new processing technique to compute contours... 13 Feb 2018
    ' Revised feb 2021
    ' it incorporates the testing for contours on triangle sides that was included in the old code 
    ' **ReSharper disable InconsistentNaming
    Public Sub computeContoursREVISED(contourValue As Double, contourLines As List(Of clsAutocadPolyLine))

        ' Traces contours at contourValue and appends them to contourLines, each with elevation
        ' set to contourValue. Outlines of the triangles returned by processFlatTriangles are
        ' output first, then the traced lines.
        Dim triangle As Integer
        Dim triNumB As Integer
        Dim nextSideNumber As Integer
        Dim contSection As clsContourLine1
        Dim LastEntry As clsContourLine1
        Dim contourLine As New clsAutocadPolyLine
        Dim triList As List(Of Integer)
        Dim matchFound As Boolean
        Dim StackLevVertex As Integer

        resetVisited()

        Dim vertexLowLev As Double
        Dim vertexHighLev As Double

        Dim cBoundaryLineListNow As List(Of clsContourLine2)     ' Boundary Line that is currently being processed
        Dim cContourLine1Now As clsContourLine2
        Dim nwLineEntry As clsContourLine1
        Dim newLine As Boolean

        Dim someTrianglepointdata(2) As modStructFromRoads.BelneNia
        startTime = GetTickCount
        triNumB = -1
        newLine = True
        cContourLine1Now = New clsContourLine2
        cBoundaryLineListNow = New List(Of clsContourLine2)
        cBoundaryLineListNow.Add(cContourLine1Now)

        Dim triList2 As New List(Of Integer)

        processFlatTriangles(triList2, contourValue)

        Dim polygon As New clsPolygonFromTriangles2
        Dim polygons As List(Of clsPolygonFromTriangles3) = New List(Of clsPolygonFromTriangles3)

        If triList2.Count > 0 Then
            For Each triangle In triList2
                ' add triangles to polyline class
                polygon.addTriangle(Me, triangle)
            Next

            polygon.removeCommonSidesCall1()
            polygons = polygon.joinUpCall2
        End If

        ' An exception ends tracing at that point; lines gathered so far are still output.
        Try
            For Each triangle In contourTriangles

                StackLevVertex = 1                    ' initialise stack level of vertex stack
                triNumB = triangle

                If deletedINT(triNumB) = 0 Then
                    If Not visited(triNumB) Then
                        visited(triNumB) = True
                        ' smcontnum is the slack on the triangle's level range.
                        If inBetweenWithTolerance(contourValue, tridata(triNumB).minLevel, tridata(triNumB).maxLevel, smcontnum) Then
                            Do
                                If newLine Then
                                    newLine = False
                                    nwLineEntry = New clsContourLine1
                                    calcCont(triNumB, contourValue, nwLineEntry, Nothing)
                                    ' A section that starts and ends on the same non-zero point
                                    ' gives no line; its holder is removed and the Exit Do below
                                    ' starts a fresh one.
                                    If nwLineEntry.startPt.pt = nwLineEntry.endpt.pt And nwLineEntry.startPt.pt <> 0 Then
                                        cBoundaryLineListNow.Remove(cContourLine1Now)
                                        Exit Do
                                    Else
                                        cContourLine1Now.lineList.Add(nwLineEntry)
                                    End If
                                Else
                                    If Not cContourLine1Now.lastEntry(LastEntry) Then Exit Do
                                    Select Case LastEntry.endCondition
                                        ' code current line
                                        Case contLineEnds.aVertex
                                            ' A section ending on a vertex continues into an
                                            ' unvisited triangle round that vertex whose other two
                                            ' vertices span the level.
                                            triList = listTrianglesForAPoint(LastEntry.triangleNumber, LastEntry.endpt.pt)
                                            matchFound = False
                                            For Each thisTriangle As Integer In triList
                                                If thisTriangle <> triNumB Then  ' not sure why this sits here
                                                    If Not visited(thisTriangle) Then
                                                        findVertexLevsExcludePt(thisTriangle, LastEntry.endpt.pt,
                                                                vertexLowLev, vertexHighLev)
                                                        ' found.. if the next triangle has a boundary ...
                                                        If inBetweenWithTolerance(contourValue, vertexLowLev, vertexHighLev, smcontnum) Then
                                                            matchFound = True
                                                            triNumB = thisTriangle
                                                            Exit For
                                                        End If
                                                    End If ' visited
                                                End If     ' not triNumB
                                            Next

                                            If Not matchFound Then
                                                ' try next triangle p
                                                LastEntry.endCondition = contLineEnds.noMoreData
                                            Else
                                                contSection = New clsContourLine1
                                                visited(triNumB) = True
                                                ' Reaching the triangle the line started from closes
                                                ' it.
                                                If cContourLine1Now.lineListBackToStart(triNumB) Then Exit Do
                                                calcCont(triNumB, contourValue, contSection, LastEntry.endpt)
                                                cContourLine1Now.lineList.Add(contSection)
                                            End If

                                        Case contLineEnds.aTriangle
                                            triNumB = LastEntry.nextTriangle
                                            visited(triNumB) = True
                                            contSection = New clsContourLine1
                                            If cContourLine1Now.lineListBackToStart(triNumB) Then Exit Do
                                            calcCont(triNumB, contourValue, contSection, LastEntry.endpt)
                                            cContourLine1Now.lineList.Add(contSection)

                                        Case contLineEnds.noMoreData

                                            ' The first dead end reverses the line so it can grow
                                            ' from its other end; a second dead end finishes it.
                                            If Not cContourLine1Now.reversed Then ' need to transfer start to end
                                                cContourLine1Now.totalReverse()

                                                If cContourLine1Now.lastEntry(LastEntry) Then
                                                    If LastEntry.endpt.ptType = contLineEnds.aVertex Then
                                                        triNumB = LastEntry.triangleNumber
                                                    End If

                                                    If LastEntry.endpt.ptType = contLineEnds.aTriangle Then

                                                        ' When the new end lies on a side, the triangle
                                                        ' across it is used only if it exists, is visible,
                                                        ' untraced and not deleted.
                                                        nextSideNumber = E(LastEntry.endpt.side, LastEntry.triangleNumber)
                                                        LastEntry.nextTriangle = nextSideNumber
                                                        If nextSideNumber = 0 Then
                                                            LastEntry.endCondition = contLineEnds.noMoreData
                                                            LastEntry.nextTriangle = 0
                                                        End If

                                                        If triangleIsVisible(nextSideNumber) = False Then
                                                            LastEntry.endCondition = contLineEnds.noMoreData
                                                            LastEntry.nextTriangle = 0
                                                        End If
                                                        If visited(nextSideNumber) Then
                                                            LastEntry.endCondition = contLineEnds.noMoreData
                                                            LastEntry.nextTriangle = 0
                                                        End If
                                                        If deletedINT(nextSideNumber) > 0 Then
                                                            LastEntry.endCondition = contLineEnds.noMoreData
                                                            LastEntry.nextTriangle = 0
                                                        End If

                                                    End If
                                                End If

                                            Else
                                                Exit Do
                                            End If


                                        Case Else

                                    End Select
                                End If
                            Loop While True
                            ' Each finished or abandoned line leaves an empty holder for the next
                            ' one; empty holders are skipped on output.
                            newLine = True
                            cContourLine1Now = New clsContourLine2
                            cBoundaryLineListNow.Add(cContourLine1Now)
                        End If
                    End If
                End If

            Next
        Catch ex2 As Exception
        End Try

        If Not polygons Is Nothing Then
            For Each polygonI As clsPolygonFromTriangles3 In polygons
                contourLine = New clsAutocadPolyLine
                contourLine.elevation = contourValue
                contourLines.Add(contourLine)

                For Each ptnum As Integer In polygonI.polygon
                    contourLine.addNextPoint(New Point2d(x(ptnum), y(ptnum)))
                Next

                ' An open polygon gets its first point repeated so every outline is drawn closed.
                If Not polygonI.closed Then
                    contourLine.addNextPoint(New Point2d(x(polygonI.polygon(0)), y(polygonI.polygon(0))))
                End If


            Next

        End If

        Dim newLine2 As Boolean = False

        For Each cBoundaryLine As clsContourLine2 In cBoundaryLineListNow

            If cBoundaryLine.lineList.Count > 0 Then
                contourLine = New clsAutocadPolyLine
                contourLine.elevation = contourValue
                contourLines.Add(contourLine)
                newLine2 = True

                ' Sections are taken to join end to start: the first gives both its points and
                ' each later one only its end. For example, sections A-B and B-C give A, B, C.
                For Each clsLine As clsContourLine1 In cBoundaryLine.lineList
                    If newLine2 = True Then
                        contourLine.addNextPoint(New Point2d(clsLine.startPt.x, clsLine.startPt.y))
                        newLine2 = False
                    End If
                    contourLine.addNextPoint(New Point2d(clsLine.endpt.x, clsLine.endpt.y))
                Next
            End If

        Next

        startTime = GetTickCount - startTime


    End Sub


	' ** ReSharper restore InconsistentNaming


End Class

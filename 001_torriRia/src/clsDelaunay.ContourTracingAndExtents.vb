' Traces contour lines across a triangulated surface and keeps track of its level and coordinate
' extents. makeTriangleListsForContours collects candidate triangles into contourTriangles using
' the tridata levels that computeTriangleMaxMin(drawContours) stores, so that method must run
' first. computeContours then clears the shared visited flags and chains cuts from firstContourCut
' and nextContourCut into polylines, labelling major contours through setUpLabels and
' labelContour. calcCont and fixEnds build and orient one segment per triangle and choose where
' the trace goes next. The visited, deletedINT and visible arrays are read and written by most of
' these methods, so the order of calls matters.
Imports ardAssemblyOne
Imports Dijkstra.NET.Graph
Imports Dijkstra.NET.ShortestPath

Imports EyeshotProfessional = devDept.Eyeshot
Imports GeoAPI.Geometries
Imports NetTopologySuite
Imports NetTopologySuite.Geometries

Partial Public Class clsDelaunay


    ''' <summary>
    ''' Builds one segment of aCut across a triangle. The case depends on how many vertices have a z
    ''' value within smcontnum of contourValue. With three, the segment runs from vertex 1 to vertex
    ''' 2. With two, it runs along the side joining them. With one, it runs from that vertex to a
    ''' crossing on the opposite side, if there is one. With none, it joins two interpolated side
    ''' crossings. Each branch that yields a usable segment finishes in fixEnds with previousPt.
    ''' </summary>
    Public Sub calcCont(triangle As Integer, contourValue As Double, aCut As clsContourLine1, previousPt As clsContourLine0)


        Dim ptr() As clsTrianglePoint
        ' ptr is read with indexes 1 to 3 only, one entry per corner of the triangle.
        Call returnPoints(triangle, ptr)

        Dim sideFound As Integer
        Dim side1 As Integer
        Dim side2 As Integer

        Dim pt1 As Integer
        Dim pt2 As Integer
        Dim ptext1 As Double
        Dim ptext2 As Double

        Dim sides As New List(Of Integer)

        Dim ptc As Integer

        ' Vertices are tested in order 1, 2, 3, so sides always holds ascending vertex indexes and
        ' sides(0) < sides(1) in the two-vertex case.
        For ptc = 1 To 3
            If Math.Abs(contourValue - ptr(ptc).z) < smcontnum Then
                sides.Add(ptc)
            End If
        Next ptc

        Dim newContourLine As List(Of clsContourLine0)
        Dim tempPt As clsContourLine0

        Dim tempA As Double
        Dim tempB As Double
        Dim track As Integer

        ' Every corner is on the level. The segment is taken between vertices 1 and 2 and ends on
        ' a vertex, so fixEnds will not look up a next triangle.
        If sides.Count = 3 Then

            aCut.triangleNumber = triangle

            aCut.startPt.pt = ptr(1).pointNum
            aCut.startPt.x = ptr(1).x
            aCut.startPt.y = ptr(1).y
            aCut.startPt.side = 1
            aCut.startPt.ptType = contLineEnds.aVertex

            aCut.triangleNumber = triangle

            aCut.endpt.pt = ptr(2).pointNum
            aCut.endpt.x = ptr(2).x
            aCut.endpt.y = ptr(2).y
            aCut.endpt.ptType = contLineEnds.aVertex

            aCut.endCondition = aCut.endpt.ptType

            Call fixEnds(aCut, previousPt)

        ElseIf sides.Count = 2 Then

            side1 = sides(0)
            side2 = sides(1)

            ' findSideForPoints gives the side of this triangle that holds both vertices, with a
            ' value above 0 meaning it was found. The triangle read from E for that side is then
            ' marked visited, so computeContours will skip it and the shared edge is not traced a
            ' second time from that side.
            sideFound = findSideForPoints(triangle, ptr(side1).pointNum, ptr(side2).pointNum)

            If sideFound > 0 Then
                ' got it
                ' set the changed side to visited
                If E(sideFound, triangle) > 0 Then
                    visited(E(sideFound, triangle)) = True
                End If

            End If

            aCut.triangleNumber = triangle

            aCut.startPt.pt = ptr(side1).pointNum
            aCut.startPt.x = ptr(side1).x
            aCut.startPt.y = ptr(side1).y
            ' This repeats the lookup above. Both endpoints carry the same side number because the
            ' whole segment lies on that edge.
            aCut.startPt.side = findSideForPoints(triangle, ptr(side1).pointNum, ptr(side2).pointNum)
            aCut.startPt.ptType = contLineEnds.aVertex

            aCut.triangleNumber = triangle


            aCut.endpt.pt = ptr(side2).pointNum
            aCut.endpt.x = ptr(side2).x
            aCut.endpt.y = ptr(side2).y
            aCut.endpt.side = aCut.startPt.side
            aCut.endpt.ptType = contLineEnds.aVertex

            aCut.endCondition = aCut.endpt.ptType

            Call fixEnds(aCut, previousPt)

        ElseIf sides.Count = 1 Then

            side1 = sides(0)

            aCut.triangleNumber = triangle

            aCut.startPt.pt = ptr(side1).pointNum
            aCut.startPt.x = ptr(side1).x
            aCut.startPt.y = ptr(side1).y
            aCut.startPt.side = side1
            aCut.startPt.ptType = contLineEnds.aVertex

            ' Side k runs from vertex k to vertex k+1, with side 3 closing back to vertex 1, which
            ' is the same numbering the loop over track uses further down. So the side opposite
            ' vertex 1 is side 2 (vertices 2 and 3), opposite vertex 2 is side 3, and opposite
            ' vertex 3 is side 1.
            Select Case side1
                Case 1

                    pt1 = ptr(2).pointNum
                    pt2 = ptr(3).pointNum

                    aCut.endpt.side = 2

                Case 2

                    pt1 = ptr(3).pointNum
                    pt2 = ptr(1).pointNum

                    aCut.endpt.side = 3


                Case 3

                    pt1 = ptr(1).pointNum
                    pt2 = ptr(2).pointNum

                    aCut.endpt.side = 1


            End Select

            ' The two z values are ordered low then high, which is the order
            ' inBetweenWithTolerance is called with. For example, z values of 12 and 8 give ptext1
            ' = 8 and ptext2 = 12, and a contour at 10 lies between them.
            If z(pt1) < z(pt2) Then
                ptext1 = z(pt1)
                ptext2 = z(pt2)
            Else
                ptext2 = z(pt1)
                ptext1 = z(pt2)
            End If

            If inBetweenWithTolerance(contourValue, ptext1, ptext2, smcontnum) = False Then

                ' The level touches only the one vertex, so the segment collapses to that point.
                ' noMoreData is set and fixEnds is not called, which leaves nextTriangle as it
                ' was.
                aCut.endpt = aCut.startPt
                aCut.endCondition = contLineEnds.noMoreData

            Else

                ' interpolateHeight returns the plan position of the level crossing on the edge
                ' pt1 to pt2 in tempA and tempB.
                Call interpolateHeight(pt1, pt2, contourValue, tempA, tempB)

                aCut.endpt.linePt1 = pt1
                aCut.endpt.linePt2 = pt2
                aCut.endpt.x = tempA
                aCut.endpt.y = tempB
                ' A pt of 0 marks an interpolated point rather than a vertex. linePt1 and linePt2
                ' record the edge it lies on, and fixEnds compares these edges to join segments.
                aCut.endpt.pt = 0
                aCut.endpt.ptType = contLineEnds.aTriangle

                aCut.endCondition = aCut.endpt.ptType

                Call fixEnds(aCut, previousPt)

            End If

        Else

            ' locate the two points which have the contour between and make them to the line

            newContourLine = New List(Of clsContourLine0)

            ' The loop visits the edges 1 to 2, 2 to 3 and 3 to 1, and each crossing records its
            ' edge number in side.
            For track = 1 To 3

                side1 = track

                If track = 3 Then
                    side2 = 1
                Else
                    side2 = track + 1
                End If
                ' The lower end is always passed first to inBetweenWithTolerance and
                ' interpolateHeight. Equal z values fall to the Else branch. In both branches
                ' linePt1 and linePt2 keep vertex order, so the same edge produces the same pair
                ' either way.
                If ptr(side1).z < ptr(side2).z Then


                    If inBetweenWithTolerance(contourValue, ptr(side1).z,
                                              ptr(side2).z, smcontnum) Then

                        tempPt = New clsContourLine0

                        Call interpolateHeight(ptr(side1).pointNum, ptr(side2).pointNum, contourValue,
                                               tempA, tempB)

                        tempPt.pt = 0
                        tempPt.linePt1 = ptr(side1).pointNum
                        tempPt.linePt2 = ptr(side2).pointNum

                        tempPt.x = tempA
                        tempPt.y = tempB
                        tempPt.side = track
                        tempPt.ptType = contLineEnds.aTriangle

                        newContourLine.Add(tempPt)

                    End If

                Else

                    If inBetweenWithTolerance(contourValue, ptr(side2).z, ptr(side1).z, smcontnum) Then

                        tempPt = New clsContourLine0

                        Call interpolateHeight(ptr(side2).pointNum, ptr(side1).pointNum,
                                               contourValue, tempA, tempB)

                        tempPt.linePt1 = ptr(side1).pointNum
                        tempPt.linePt2 = ptr(side2).pointNum
                        tempPt.pt = 0
                        tempPt.x = tempA
                        tempPt.y = tempB
                        tempPt.side = track
                        tempPt.ptType = contLineEnds.aTriangle


                        newContourLine.Add(tempPt)

                    End If

                End If

            Next track

            ' With fewer than two crossings there is no segment, so every end is marked noMoreData
            ' and fixEnds is skipped.
            If newContourLine.Count < 2 Then
                aCut.triangleNumber = triangle

                aCut.startPt.ptType = contLineEnds.noMoreData
                aCut.endpt.ptType = contLineEnds.noMoreData
                aCut.endCondition = contLineEnds.noMoreData

                Return

            End If

            aCut.triangleNumber = triangle

            ' Only the first two crossings in edge order are used. fixEnds may swap them so that
            ' startPt joins the previous point.
            aCut.startPt = newContourLine(0)
            aCut.startPt.ptType = contLineEnds.aTriangle

            aCut.endpt = newContourLine(1)
            aCut.endpt.ptType = contLineEnds.aTriangle

            aCut.endCondition = aCut.endpt.ptType

            Call fixEnds(aCut, previousPt)

        End If

    End Sub

    ''' <summary>
    ''' Orients thisCut against the previous point and decides whether tracing continues. With no
    ''' previous point the order is kept. Otherwise startPt becomes the end that lies on the same
    ''' edge as previous. If neither end shares that edge, the end nearer previous becomes startPt.
    ''' When the resulting end lies on a triangle side, nextTriangle is read from E for that side,
    ''' and it is reset to 0 with noMoreData if the value is 0, not visible, deleted or already
    ''' visited.
    ''' </summary>
    Public Sub fixEnds(thisCut As clsContourLine1, previous As clsContourLine0)

        Dim triNumTemp As Integer

        If previous Is Nothing Then
            'first point of the contour line

            If thisCut.endCondition = contLineEnds.aTriangle Then

                triNumTemp = E(thisCut.endpt.side, thisCut.triangleNumber)

                thisCut.nextTriangle = triNumTemp

                If triNumTemp = 0 Then
                    thisCut.endCondition = contLineEnds.noMoreData
                    thisCut.nextTriangle = 0
                End If

                ' triangleIsVisible returns True for 0 and other out-of-range numbers, which is
                ' why the 0 case needs its own test above.
                If Me.triangleIsVisible(triNumTemp) = False Then
                    thisCut.endCondition = contLineEnds.noMoreData
                    thisCut.nextTriangle = 0
                End If

                If deletedINT(triNumTemp) > 0 Then
                    thisCut.endCondition = contLineEnds.noMoreData
                    thisCut.nextTriangle = 0
                End If

                If visited(triNumTemp) Then
                    thisCut.endCondition = contLineEnds.noMoreData
                    thisCut.nextTriangle = 0
                End If


            End If


            Return

        End If


        ' compare the contour line just defined with
        ' the last one in the list
        If linePointsMatch(previous.linePt1, previous.linePt2, thisCut.startPt.linePt1, thisCut.startPt.linePt2) Then

            ' The start already lies on the previous edge, so the order is kept as it is.
            thisCut.endCondition = thisCut.endpt.ptType


        Else

            ' Edges match in either vertex order. An end with a 0 vertex never matches, so vertex
            ' endings always fall through to the distance test.
            If linePointsMatch(previous.linePt1, previous.linePt2, thisCut.endpt.linePt1, thisCut.endpt.linePt2) Then

                Dim tempPt As clsContourLine0

                tempPt = thisCut.startPt
                thisCut.startPt = thisCut.endpt
                thisCut.endpt = tempPt

                thisCut.endCondition = thisCut.endpt.ptType

            Else
                ' reverse end points if necessary
                Dim DB As Double
                Dim DE As Double
                ' This compares the distances from the previous point to each end. For example,
                ' previous at (0,0), start at (3,4) and end at (1,0) give DB = 5 and DE = 1, so
                ' the ends are swapped. Equal distances also cause a swap.
                DB = distance(previous.x, previous.y, thisCut.startPt.x, thisCut.startPt.y, True)
                DE = distance(previous.x, previous.y, thisCut.endpt.x, thisCut.endpt.y, True)

                If DB < DE Then
                    thisCut.endCondition = thisCut.endpt.ptType
                Else
                    Dim tempPt As clsContourLine0

                    tempPt = thisCut.startPt
                    thisCut.startPt = thisCut.endpt
                    thisCut.endpt = tempPt

                    thisCut.endCondition = thisCut.endpt.ptType
                End If

            End If

        End If

        ' These are the same four stop tests as in the first-segment branch. Each one sets the
        ' same result, so their order does not change the outcome.
        If thisCut.endCondition = contLineEnds.aTriangle Then

            triNumTemp = E(thisCut.endpt.side, thisCut.triangleNumber)

            thisCut.nextTriangle = triNumTemp

            If triNumTemp = 0 Then
                thisCut.endCondition = contLineEnds.noMoreData
                thisCut.nextTriangle = 0
            End If

            If Me.triangleIsVisible(triNumTemp) = False Then
                thisCut.endCondition = contLineEnds.noMoreData
                thisCut.nextTriangle = 0
            End If

            If visited(triNumTemp) Then
                thisCut.endCondition = contLineEnds.noMoreData
                thisCut.nextTriangle = 0
            End If


            If deletedINT(triNumTemp) > 0 Then
                thisCut.endCondition = contLineEnds.noMoreData
                thisCut.nextTriangle = 0
            End If

        End If

        Return

    End Sub
    ''' <summary>
    ''' Compares two edges as unordered vertex pairs, so (4,7) matches (7,4). Any 0 vertex, which
    ''' marks an interpolated or unset point, makes the result False.
    ''' </summary>
    Public Function linePointsMatch(lastp1 As Integer, lastp2 As Integer, thisp1 As Integer, thisp2 As Integer) As Boolean

        If lastp1 = 0 Or lastp2 = 0 Or thisp1 = 0 Or thisp2 = 0 Then
            Return False
        End If

        If lastp1 = thisp1 And lastp2 = thisp2 Then
            Return True
        ElseIf lastp1 = thisp2 And lastp2 = thisp1 Then
            Return True
        End If

        Return False

    End Function


    ''' <summary>
    ''' Traces every contour line at one contourValue and appends each polyline with at least two
    ''' points to contourLines. It walks contourTriangles, so makeTriangleListsForContours must have
    ''' filled that list. Each unvisited, undeleted triangle within range starts a new trace. Any
    ''' exception is caught and tracing stops quietly: lines already added stay in contourLines, but
    ''' the polyline in progress is lost.
    ''' </summary>
    Public Sub computeContours(contourSettings As clsContourSettings, contourValue As Double,
                               contourLines As List(Of clsAutocadPolyLine), storeLabels As Boolean,
                               textObj As clsMyObjectCollection, textlayer As String)

        Dim code As Integer
        Dim contourLine As clsAutocadPolyLine

        Dim cMinor As Double

        contourLine = New clsAutocadPolyLine

        If contourSettings Is Nothing Then
            Return
        End If

        ' The interval that is later passed to contourisMajor comes from txtMajorInt.
        cMinor = contourSettings.txtMajorInt

        ' visited is shared with calcCont, fixEnds and the cut routines. Clearing it first keeps
        ' triangles traced at an earlier contour level from being skipped at this one.
        Call resetVisited()

        Dim pts(2) As BelneNia

        Dim spiralGo As Boolean
        Dim aRepeatCut As Boolean

        Dim triangle As Integer
        Dim nextPtr As Integer
        Dim nextTriangle As Integer
        Dim nextTriSideUsed As Integer

        Dim oldCut As BelneNia
        Dim newCut As BelneNia

        Dim triangleCheck As Integer
        ' After the final subtraction, startTime holds the elapsed tick count of this call rather
        ' than a start time.
        startTime = GetTickCount()
        code = -1
        Try
            ' track contour triangles already listed
            For Each triangle In contourTriangles

                code = 1

                triangleCheck = triangle

                ' has triangle been deleted
                If deletedINT(triangle) = 0 Then

                    If visited(triangle) Then

                    Else

                        ' set that the triangle has been visited
                        visited(triangle) = True

                        '** check ignore values above and below the triangle's contour range
                        If contourValue >= minimumContourValue(triangle) - 0.00001 And
                           contourValue <= maximumContourValue(triangle) + 0.00001 Then

                            code = 2
                            ' firstContourCut fills pts(1) and pts(2) and returns nextTriangle and
                            ' nextPtr. nextPtr is passed to nextContourCut as the side to skip.
                            ' Only the pts(2) end is extended afterwards.
                            spiralGo = firstContourCut(triangle, contourValue, pts, nextTriangle, nextPtr)

                            If spiralGo = True Then

                                contourLine = New clsAutocadPolyLine

                                ' oldCut holds the last point added, so nextContourCut can reject
                                ' a crossing within 0.0002 of it and the trace does not double
                                ' back.
                                oldCut = pts(2)

                                contourLine.coords.Add(New Teigha.Geometry.Point2d(pts(1).X, pts(1).Y))
                                contourLine.coords.Add(New Teigha.Geometry.Point2d(pts(2).X, pts(2).Y))

                                If nextTriangle > 0 Then
                                    ' triangle has already been included in the list
                                    ' stop this cut
                                    ' could be a closed loop
                                    If triangleIsVisible(nextTriangle) Then

                                        If deletedINT(nextTriangle) = 0 Then

                                            If visited(nextTriangle) = False Then

                                                ' Each pass marks the triangle being entered as
                                                ' visited before cutting it. The loop ends when no
                                                ' new crossing is found, when nextTriangle comes
                                                ' back 0 (no further triangle or a deleted one), or
                                                ' when the next triangle is already visited or
                                                ' hidden. Meeting an already visited triangle also
                                                ' ends a closed loop.
                                                Do Until spiralGo = False

                                                    ' only repeat a cut if the triangle 
                                                    ' has not already been included

                                                    visited(nextTriangle) = True

                                                    code = 3
                                                    ' if this is the cut repeat it
                                                    aRepeatCut = nextContourCut(nextTriangle, nextPtr, _
                                                                contourValue, oldCut, newCut, _
                                                                nextTriangle, nextTriSideUsed)

                                                    If aRepeatCut = True Then


                                                        code = 4
                                                        contourLine.coords.Add(New Teigha.Geometry.Point2d(newCut.X, newCut.Y))

                                                        ' test for exit

                                                        If nextTriangle = 0 Then
                                                            ' triangle return = 0, we have no further triangle
                                                            ' so stop cut
                                                            Exit Do
                                                        End If

                                                        oldCut = newCut
                                                        ' nextTriSideUsed is the side of the new triangle
                                                        ' that it shares with the one just left. Passing it
                                                        ' as the side to skip makes the next cut leave
                                                        ' through a different side.
                                                        nextPtr = nextTriSideUsed

                                                    Else
                                                        spiralGo = False
                                                    End If

                                                    ' check triangle has not already been added to list
                                                    If visited(nextTriangle) Then
                                                        Exit Do
                                                    End If

                                                    If triangleIsVisible(nextTriangle) = False Then
                                                        Exit Do
                                                    End If

                                                Loop

                                            End If

                                        End If

                                    End If

                                End If

                            Else
                                ' No first cut was found, so an empty polyline is used and the
                                ' count test below rejects it.
                                contourLine = New clsAutocadPolyLine
                            End If

                            ' check that there are at least two points 

                            code = 5
                            If contourLine.coords.Count >= 2 Then

                                contourLines.Add(contourLine)

                                If contourisMajor(contourValue, cMinor) Then

                                    If storeLabels Then
                                        code = 6
                                        ' Labelling stops once 5000 mText items exist, which caps
                                        ' the label count across all contours.
                                        If textObj.mText.Count < 5000 Then
                                            Call setUpLabels(contourSettings, contourLine, contourValue, textObj, textlayer)
                                        End If

                                    End If
                                End If

                            End If

                        End If

                    End If

                End If

            Next triangle
        Catch ex As Exception
        End Try

        startTime = GetTickCount() - startTime

    End Sub
    ''' <summary>
    ''' Labels one polyline. xy must hold at least two coordinates, which the caller ensures. The
    ''' first label is centred on the first vertex. The last vertex gets one if 1.4 times the total
    ''' length exceeds labelDistance. Further labels go at segment midpoints each time the length
    ''' travelled since the last label point passes labelDistance. Placement stops once less than
    ''' 0.4 labelDistance of the line remains.
    ''' </summary>
    Private Sub setUpLabels(dtmSettings As clsContourSettings, ByRef xy As clsAutocadPolyLine,
                            ByRef cValue As Double, textObj As clsMyObjectCollection, textLayer As String)

        ' in theory labels for contours
        ' find length of the full contour
        ' if it is big enough, label start.

        Dim contourLength As Double = 0
        Dim coordCheck As Integer
        Dim labelString As String = Format(cValue, "#####0.000")
        Dim firstPos As Integer
        Dim labelDistance As Double
        Dim newAngle As Double
        Dim travelPt As Double
        Dim interpoValX As Double

        For coordCheck = 0 To xy.coords.Count - 2
            contourLength += distance(xy.coords(coordCheck).X, xy.coords(coordCheck).Y, _
            xy.coords(coordCheck + 1).X, xy.coords(coordCheck + 1).Y)
        Next coordCheck

        'place first label
        Call labelContour(dtmSettings, xy.coords(0).X, xy.coords(0).Y, xy.coords(1).X, xy.coords(1).Y, _
                        -1, labelString, textObj, textLayer)

        ' calc when next position one should go straight on
        ' if text to short
        labelDistance = dtmSettings.txtLabelScale * dtmSettings.txtLabelSpacing / 1000

        ' For example, txtLabelScale 500 and txtLabelSpacing 100 give labelDistance = 50. A
        ' contour of length 40 gives 56 > 50, so it gets an end label as well.
        If contourLength * 1.4 > labelDistance Then
            firstPos = xy.coords.Count - 1
            Call labelContour(dtmSettings, xy.coords(firstPos).X, xy.coords(firstPos).Y, _
                            xy.coords(firstPos - 1).X, xy.coords(firstPos - 1).Y, _
                            1, labelString, textObj, textLayer)
        End If

        ' add positions until you reach the end
        travelPt = 0
        interpoValX = 0
        For coordCheck = 0 To xy.coords.Count - 2
            newAngle = distance(xy.coords(coordCheck).X, xy.coords(coordCheck).Y, _
                           xy.coords(coordCheck + 1).X, xy.coords(coordCheck + 1).Y)
            travelPt += newAngle
            ' newAngle holds the segment length. Taking segments of 30, 30 and 30 with
            ' labelDistance 50: after the second segment travelPt = 60 > 50, so interpoValX = 60 -
            ' 15 = 45. The remaining length is 90 - 45 = 45, which is not below 20, so a label
            ' goes at the middle of segment two. After the third segment 90 - 45 = 45 is not above
            ' 50, so nothing more is added.
            If travelPt - interpoValX > labelDistance Then
                interpoValX = travelPt - newAngle / 2
                If contourLength - interpoValX < 0.4 * labelDistance Then
                    Exit Sub
                End If
                Call labelContour(dtmSettings, xy.coords(coordCheck).X, xy.coords(coordCheck).Y, _
                            xy.coords(coordCheck + 1).X, xy.coords(coordCheck + 1).Y, _
                            0, labelString, textObj, textLayer)
            End If
        Next coordCheck

    End Sub
    ''' <summary>
    ''' Builds one MText label on the segment from (x1,y1) to (x2,y2). pos -1 places it on the first
    ''' point, 1 on the second and 0 at the midpoint. Any other pos leaves the position at 0,0. The
    ''' text angle is derived from calcbearing of the segment.
    ''' </summary>
    Private Sub labelContour(ByVal dtmSettings As clsContourSettings, ByVal x1 As Double,
                             ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double,
                             ByVal pos As Integer, ByVal label As String,
                             textObj As clsMyObjectCollection, textLayer As String)

        Dim interpoValX As Double
        Dim interpoValY As Double
        Dim anAngle As Double
        Dim theDistance As Double
        Dim textSize As Double
        Dim contLabel(2) As Double

        anAngle = calcbearing(x1, y1, x2, y2)
        theDistance = distance(x1, y1, x2, y2)
        ' The text size scales with txtLabelScale. For example, a height of 2.5 at scale 500 gives
        ' 2.5 * 500 / 1000 = 1.25.
        textSize = dtmSettings.txtLabelHeight * dtmSettings.txtLabelScale / 1000

        ' Work out which position it should go
        Select Case pos

            Case -1
                ' text should be centered on x1 and y1
                contLabel(0) = x1
                contLabel(1) = y1


            Case 1
                ' text should be centered on x2 and y2
                contLabel(0) = x2
                contLabel(1) = y2

            Case 0
                ' Draw it in the middle of the two points
                interpoValX = (x1 + x2) / 2
                interpoValY = (y1 + y2) / 2
                contLabel(0) = interpoValX
                contLabel(1) = interpoValY

        End Select


        ' create labels
        ' place at required position
        ' set angle, text and size


        Dim newMText As New clsautocadMText
        With newMText
            .x = contLabel(0)
            .y = contLabel(1)
            .textStyle = dtmSettings.cboLabelFont
            .text = label
            .textSize = textSize
            .textAngle = 1.570796326794895 - anAngle
            .backGroundFill = True
            .attachmentPoint = Teigha.DatabaseServices.AttachmentPoint.MiddleCenter
            .textHeight = 0.01
            .textLayer = textLayer

        End With


        ' setUpLabels can add several labels after the caller's single count check, so this check
        ' is what holds the collection at 5000.
        If textObj.mText.Count < 5000 Then
            textObj.mText.Add(newMText)
        End If

    End Sub
    Private Sub perturbateZ()


    End Sub
    Public Sub turnOnOffBoundaries(startVisible As Integer, mybdy As clsDTMBOundary1)

    End Sub

    ''' <summary>
    ''' Deletion is tested first and always wins. Numbers outside 1 to UBound(visible) count as
    ''' visible. deletedINT is indexed before the range test, so triNum must be within that array's
    ''' bounds.
    ''' </summary>
    Public Function triangleVisibleNotDeleted(triNum As Integer) As Boolean

        If deletedINT(triNum) <> 0 Then

            Return False

        End If

        If triNum > UBound(visible) Or triNum < 1 Then
            Return True
        End If

        Return visible(triNum)

    End Function
    ''' <summary>
    ''' Triangle numbers outside 1 to UBound(visible), including 0, are treated as visible.
    ''' </summary>
    Public Function triangleIsVisible(triNum As Integer) As Boolean

        If triNum > UBound(visible) Or triNum < 1 Then
            Return True
        End If

        triangleIsVisible = visible(triNum)

        Return triangleIsVisible


    End Function
    ''' <summary>
    ''' Rebuilds contourTriangles as the visible, undeleted triangles whose stored min and max
    ''' levels overlap the requested contour range, using a slack of 0.0002. It reads tridata
    ''' levels, so computeTriangleMaxMin(drawContours) must run first. contourSpecification must
    ''' have at least two entries, or the reads below fail. Every triangle starts with noContour
    ''' True until it qualifies.
    ''' </summary>
    Public Sub makeTriangleListsForContours(minimumContourLevel As Double,
                                            maximumContourLevel As Double, dtmLabelling As clsDTMLabelling)

        ' routine finds all triangles within a tin that may hold contours
        Dim T0 As Integer
        Dim i As Integer
        Dim contourSkip As Double
        Dim majorInterval As Double
        Dim minorInterval As Double


        contourSkip = 0.0002

        majorInterval = dtmLabelling.contourSpecification(0).value
        minorInterval = dtmLabelling.contourSpecification(1).value

        contourTriangles = New List(Of Integer)

        T0 = GetTickCount()
        T0 = GetTickCount() - T0

        T0 = GetTickCount()
        T0 = GetTickCount() - T0

        '..make triangle list

        ReDim noContour(0 To NumTri)
        ' ReDim throws away the earlier contents of these per-triangle arrays and zero-fills them.
        ReDim minimumContourValue(NumTri)
        ReDim maximumContourValue(NumTri)


        T0 = GetTickCount()

        For i = 1 To NumTri

            noContour(i) = True

            If triangleIsVisible(i) Then
                If deletedINT(i) = 0 Then

                    If levelsInRange(minimumContourLevel, maximumContourLevel, _
                                     tridata(i).minLevel, tridata(i).maxLevel, contourSkip) Then

                        noContour(i) = False
                        contourTriangles.Add(i)

                    End If

                End If
            End If

        Next i

        T0 = GetTickCount() - T0

    End Sub

    ''' <summary>
    ''' Rounds minimumLevel up and maximumLevel down to whole multiples of the interval, and returns
    ''' False if no level fits between them. For example, min 10.3, max 12.7 and interval 0.5 give
    ''' 10.0, stepped up to 10.5, and 12.5. Because Truncate rounds toward zero, a negative min such
    ''' as -3.2 with interval 1 gives -3, which needs no step.
    ''' </summary>
    Public Function containsContour(minimumLevel As Double, maximumLevel As Double,
                                    minorContourInterval As Double, tolerance As Double,
                                    ByRef lowcontourlevel As Double, ByRef highContourlevel As Double,
                                    dtmlabelling As clsDTMLabelling) As Boolean

        lowcontourlevel = Math.Truncate(minimumLevel / minorContourInterval) * minorContourInterval

        ' make the contour level round to the next higher round interval
        If lowcontourlevel < minimumLevel Then
            lowcontourlevel = lowcontourlevel + minorContourInterval
        End If

        ' round the highest contour level down
        highContourlevel = Math.Truncate(maximumLevel / minorContourInterval) * minorContourInterval

        If highContourlevel > maximumLevel Then
            highContourlevel = highContourlevel - minorContourInterval
        End If

        ' test if there are any labels here
        If lowcontourlevel > highContourlevel Then
            lowcontourlevel = 0
            highContourlevel = 0
            Return False
        End If

        ' test if there are any labels here
        If Math.Abs(highContourlevel - lowcontourlevel) < tolerance Then
            ' low and high have the same values
            ' test that they are different from the min value
            ' if (high - low) < tolerance and (low - minimumLevel) < tolerance
            ' then return false (False will mean no contours)
            If Math.Abs(lowcontourlevel - minimumLevel) < tolerance Then
                lowcontourlevel = 0
                highContourlevel = 0
                Return False
            End If

        End If

        Return True

    End Function
    ''' <summary>
    ''' Interval overlap test widened by tolerance on both sides. For example, a triangle spanning
    ''' 5.0 to 5.9 against contours from 6.0 with tolerance 0.0002 gives 5.9002 &lt; 6.0, so the
    ''' result is False.
    ''' </summary>
    Public Function levelsInRange(minContourLevel As Double, maxContourLevel As Double,
                           triMinLevel As Double, triMaxLevel As Double,
                           tolerance As Double) As Boolean

        If triMinLevel - tolerance > maxContourLevel Then
            Return False
        End If

        If triMaxLevel + tolerance < minContourLevel Then
            Return False
        End If

        levelsInRange = True

    End Function
    ''' <summary>
    ''' Overwrites the shared z values of points 1 to nPoints with copies rounded to 4 decimals. Any
    ''' later level comparison sees the rounded values.
    ''' </summary>
    Public Sub roundPointsZ()

        Dim i As Integer
        ' Round to 4 decimal places
        For i = 1 To nPoints
            z(i) = Math.Round((z(i)), 4)
        Next i

    End Sub
    ''' <summary>
    ''' Copies the stored extents out. Returns False when the width or height is under 0.001, or
    ''' when any x or y magnitude is above 1e29. That catches the ±1e30 starting values left in
    ''' place when no triangle contributed. The z values are returned but not tested.
    ''' </summary>
    Public Function returnExtents(ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double,
                        ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double) As Boolean

        ' return maximum and minimum point levels

        x1 = Me.tinMinx
        y1 = Me.tinMinY
        z1 = Me.tinMinLevel

        x2 = Me.tinMaxX
        y2 = Me.tinMaxY
        z2 = Me.tinMaxLevel

        If Math.Abs(x1 - x2) < 0.001 Then
            Return False
        End If
        If Math.Abs(y1 - y2) < 0.001 Then
            Return False
        End If

        If Math.Abs(x1) > 1.0E+29 Then
            Return False
        End If

        If Math.Abs(y1) > 1.0E+29 Then
            Return False
        End If

        If Math.Abs(x2) > 1.0E+29 Then
            Return False
        End If

        If Math.Abs(y2) > 1.0E+29 Then
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Recomputes only the x and y extents, over every undeleted triangle whether visible or not.
    ''' Each vertex coordinate goes to findMaxMin with the running bounds, which start at ±1e30.
    ''' </summary>
    Public Sub computeTriangleMaxMin()

        Dim triID As Integer
        Dim pointID As Integer

        tinMinx = 1.0E+30
        tinMinY = 1.0E+30
        tinMaxX = -1.0E+30
        tinMaxY = -1.0E+30

        For triID = 1 To NumTri

            If deletedINT(triID) = 0 Then
                For pointID = 1 To 3
                    findMaxMin(x(v(pointID, triID)), tinMinx, tinMaxX)
                    findMaxMin(y(v(pointID, triID)), tinMinY, tinMaxY)
                Next pointID
            End If

        Next triID

    End Sub

    ''' <summary>
    ''' Lists each visible, undeleted triangle with its area. Any triangle with a side shorter than
    ''' 0.001 is dropped.
    ''' </summary>
    Public Function allTrianglesForVolumes() As List(Of clsTriVolumes0)


        ' produce a list of triangles 
        allTrianglesForVolumes = New List(Of clsTriVolumes0)

        Dim newItem As clsTriVolumes0
        Dim triID As Integer

        For triID = 1 To NumTri
            If deletedINT(triID) = 0 Then
                If triangleIsVisible(triID) Then
                    newItem = New clsTriVolumes0
                    newItem.TriangleNumber = triID
                    newItem.thisArea = TriangleArea(triID)
                    ' ignore triangles with bad dimensions
                    ' an edge of less than a 1/1000th of metre
                    Dim badSide As Boolean = False
                    For side = 1 To 3
                        If sideLength(triID, side) < 0.001 Then
                            badSide = True
                            Exit For
                        End If
                    Next
                    If Not badSide Then
                        allTrianglesForVolumes.Add(newItem)
                    End If
                End If
            End If
        Next triID

    End Function

    ''' <summary>
    ''' Same extents pass as above, limited to the triangles in triangleList and written to the
    ''' ByRef arguments instead of the class fields. Deletion is checked again for each entry.
    ''' </summary>
    Public Sub computeTriangleMaxMin(triangleList As List(Of clsTriVolumes0),
                                     ByRef tinMinxL As Double, ByRef tinMinyL As Double,
                                     ByRef tinMaxxL As Double, ByRef tinMaxyL As Double)

        Dim triVolumeItem As clsTriVolumes0
        Dim triID As Integer
        Dim pointID As Integer

        tinMinxL = 1.0E+30
        tinMinyL = 1.0E+30
        tinMaxxL = -1.0E+30
        tinMaxyL = -1.0E+30

        For Each triVolumeItem In triangleList
            triID = triVolumeItem.TriangleNumber
            If deletedINT(triID) = 0 Then
                For pointID = 1 To 3
                    findMaxMin(x(v(pointID, triID)), tinMinxL, tinMaxxL)
                    findMaxMin(y(v(pointID, triID)), tinMinyL, tinMaxyL)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the level and plan extents over visible, undeleted triangles. For each triangle
    ''' the first vertex seeds mnNew and mxNew, and the other two widen them. The result is stored
    ''' in tridata, which makeTriangleListsForContours reads, and folded into tinMinLevel and
    ''' tinMaxLevel. Triangles whose level range is under smcontnum go into flatTriangles, keyed by
    ''' number, so each triangle is added at most once per call.
    ''' </summary>
    Public Sub computeTriangleMaxMin(drawContours As Boolean)

        Dim triID As Integer
        Dim pointID As Integer
        Dim mxNew As Double
        Dim mnNew As Double

        tinMaxLevel = -1.0E+30
        tinMinLevel = 1.0E+30
        tinMinx = 1.0E+30
        tinMinY = 1.0E+30
        tinMaxX = -1.0E+30
        tinMaxY = -1.0E+30

        flatTriangles = New Dictionary(Of Integer, Integer)

        For triID = 1 To NumTri
            If deletedINT(triID) = 0 Then
                If Me.triangleIsVisible(triID) Then

                    '   work out max and min
                    For pointID = 1 To 3

                        If drawContours Then
                            If pointID = 1 Then
                                mxNew = z(v(1, triID))
                                mnNew = mxNew
                            Else
                                findMaxMin(z(v(pointID, triID)), mnNew, mxNew)
                            End If
                        Else
                            If pointID = 1 Then
                                mxNew = z(v(1, triID))
                                mnNew = mxNew
                            Else
                                findMaxMin(z(v(pointID, triID)), mnNew, mxNew)
                            End If

                        End If

                        findMaxMin(x(v(pointID, triID)), tinMinx, tinMaxX)
                        findMaxMin(y(v(pointID, triID)), tinMinY, tinMaxY)

                    Next pointID

                    If Math.Abs(mxNew - mnNew) < smcontnum Then
                        flatTriangles.Add(triID, triID)
                    End If

                    tridata(triID).maxLevel = mxNew
                    tridata(triID).minLevel = mnNew

                    findMaxMin(mnNew, tinMinLevel, tinMaxLevel)
                    findMaxMin(mxNew, tinMinLevel, tinMaxLevel)

                End If
            End If
        Next triID

    End Sub
    ''' <summary>
    ''' Finds where a contour leaving a vertex of startTri continues. It turns around that vertex
    ''' from triangle to triangle, marking each one visited. If it reaches a 0 triangle it restarts
    ''' from startTri and turns the other way. It then returns the first other vertex of those
    ''' triangles at the level. Failing that, it returns the interpolated crossing on the side of
    ''' startTri opposite the vertex, or False if there is none.
    ''' </summary>
    Public Function findNextSectionFromVertex(startTri As Integer, startVertexNumber As Integer,
        level As Double, pt As clsDTMContourPoint) As Boolean

        Dim sideEnd As Integer
        Dim sideStart As Integer
        Dim vertexNumber As Integer
        Dim indicatorSides As Integer

        ' need to go up one side and down the next until a triangle or the boundary is reached then
        ' go back to the first triangle and work in the opposite direction until it comes to a stop
        Dim triList As New List(Of Integer)

        Dim vertexNumberSTD As Integer
        Dim end2 As Integer
        Dim end3 As Integer
        Dim startTriKEEP As Integer

        vertexNumber = v(startVertexNumber, startTri)

        startTriKEEP = startTri


        ' For vertex k, sideStart is side k (from vertex k onward), sideEnd is the side that ends
        ' at k, and end2 and end3 are the other two vertices. vertexNumberSTD is the number of the
        ' opposite side under the same numbering.
        Select Case startVertexNumber
            Case 1
                sideStart = 1
                sideEnd = 3
                vertexNumberSTD = 2
                end2 = v(2, startTri)
                end3 = v(3, startTri)
            Case 2
                sideStart = 2
                sideEnd = 1
                vertexNumberSTD = 3
                end2 = v(3, startTri)
                end3 = v(1, startTri)
            Case 3
                sideStart = 3
                sideEnd = 2
                vertexNumberSTD = 1
                end2 = v(1, startTri)
                end3 = v(2, startTri)

        End Select

        Dim hitEdge As Boolean
        Dim hitStart As Boolean

        Dim v1 As Integer
        Dim v2 As Integer
        Dim v3 As Integer

        hitStart = False
        hitEdge = False

        ' go up one side
        Do Until hitStart Or hitEdge

            Call findPointsForSide(startTri, sideStart, v1, v2)

            startTri = E(sideStart, startTri)
            visited(startTri) = True

            If startTri = 0 Then
                hitEdge = True
                Exit Do
            End If

            If startTri = startTriKEEP Then
                hitStart = True
                Exit Do
            End If

            ' In the new triangle, this finds the side shared with the previous one, its third
            ' vertex v3, and then the side joining v3 to the pivot vertex. That side is crossed
            ' next, which keeps the walk turning around the pivot.
            sideStart = findSideForPoints(startTri, v1, v2)
            Call findPointNotOnSide(startTri, sideStart, v3)
            sideStart = findSideForPoints(startTri, v3, vertexNumber)
            triList.Add(startTri)

        Loop

        If hitEdge Then

            ' work down the other side
            ' reset from the first triangle
            startTri = startTriKEEP
            sideStart = sideEnd
            hitStart = False

            ' This pass stops only at a 0 triangle or on returning to the start triangle. On
            ' return, the start triangle is still added to triList before the loop test ends the
            ' walk.
            Do Until hitStart

                Call findPointsForSide(startTri, sideStart, v1, v2)

                startTri = E(sideStart, startTri)
                visited(startTri) = True

                If startTri = 0 Then
                    hitStart = True
                    Exit Do
                End If

                If startTri = startTriKEEP Then
                    hitStart = True
                End If

                sideStart = findSideForPoints(startTri, v1, v2)
                Call findPointNotOnSide(startTri, sideStart, v3)
                sideStart = findSideForPoints(startTri, v3, vertexNumber)
                triList.Add(startTri)

            Loop
        End If

        For Each listTri As Integer In triList

            For indicatorSides = 1 To 3
                If v(indicatorSides, listTri) <> vertexNumber Then
                    ' A vertex counts as lying on the level within 0.00001, and the first match in
                    ' triList order is returned.
                    If Math.Abs(level - z(v(indicatorSides, listTri))) < 0.00001 Then

                        pt.pointNumber = v(indicatorSides, listTri)
                        pt.x = x(v(indicatorSides, listTri))
                        pt.y = y(v(indicatorSides, listTri))
                        pt.sideNumber = indicatorSides
                        pt.pointType = contourVertexOrSideIndicator.vertex
                        pt.vertexNumber1to3 = indicatorSides
                        Return True
                    End If
                End If
            Next
        Next

        Dim a As Double
        Dim b As Double

        ' Falls back to the side of the start triangle opposite the pivot, with its end levels
        ' ordered low then high.
        If z(end2) < z(end3) Then
            a = z(end2)
            b = z(end3)
        Else
            a = z(end3)
            b = z(end2)
        End If

        If level >= a And level <= b Then
            'create a point between them
            Dim v1I As Double
            Dim v2I As Double
            Call interpolateHeight(end2, end3, level, v1I, v2I)

            With pt
                .pointNumber = end2
                .sideNumber = vertexNumberSTD
                .sideP1 = end2
                .sideP2 = end3
                .x = v1I
                .y = v2I
                .pointType = contourVertexOrSideIndicator.side
            End With

            Return True

        End If

        Return False

    End Function
    ''' <summary>
    ''' Looks for the crossing on the two sides of startTri other than startSide, with side i
    ''' running from vertex i to the next vertex. The first side whose z range contains the level,
    ''' bounds included, gives the point through interpolateHeightZT. Returns False if neither side
    ''' does.
    ''' </summary>
    Public Function findNextSectionFromSide(startTri As Integer, startSide As Integer, level As Double, pt As clsDTMContourPoint) As Boolean

        ' this routine finds 
        ' on the same triangle
        ' on another side the first crossing
        ' It returns with the vertex numbers
        Dim checkCount As Integer
        Dim i As Integer

        Dim v1 As Integer
        Dim v2 As Integer
        Dim v1x As Double
        Dim v1y As Double

        Dim a1 As Double
        Dim a2 As Double


        checkCount = 0
        For i = 1 To 3

            If i <> startSide Then

                v1 = v(i, startTri)

                If i = 3 Then
                    v2 = v(1, startTri)
                Else
                    v2 = v(i + 1, startTri)
                End If

                If z(v1) < z(v2) Then

                    a1 = z(v1)
                    a2 = z(v2)

                Else

                    a1 = z(v2)
                    a2 = z(v1)

                End If

                If level >= a1 And level <= a2 Then

                    'find point
                    Call interpolateHeightZT(v1, v2, level, v1x, v1y)

                    'got it
                    checkCount = checkCount + 1

                    With pt
                        .pointNumber = v1
                        .sideNumber = i
                        .sideP1 = v1
                        .sideP2 = v2
                        .x = v1x
                        .y = v1y
                        .pointType = contourVertexOrSideIndicator.side
                    End With
                    Exit For

                End If


            End If

        Next i

        If checkCount < 1 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fills pts(1) and pts(2) with the first two sides, in side order, whose z range contains the
    ''' level. Returns True only when two are found. A level exactly at a vertex matches both sides
    ''' that meet there and gives the same position twice.
    ''' </summary>
    Public Function findFirstContourSection(startTri As Integer, level As Double, pts() As clsDTMContourPoint) As Boolean

        ' this routine finds two intercepts
        ' on a triangle
        Dim checkCount As Integer
        Dim i As Integer

        Dim v1 As Integer
        Dim v2 As Integer
        Dim v1x As Double
        Dim v1y As Double

        Dim a1 As Double
        Dim a2 As Double

        For i = 1 To 3

            v1 = v(i, startTri)

            If i = 3 Then
                v2 = v(1, startTri)
            Else
                v2 = v(i + 1, startTri)
            End If

            If z(v1) < z(v2) Then

                a1 = z(v1)
                a2 = z(v2)

            Else

                a1 = z(v2)
                a2 = z(v1)

            End If

            If level >= a1 And level <= a2 Then

                'find point
                Call interpolateHeightZT(v1, v2, level, v1x, v1y)

                'got it
                checkCount = checkCount + 1

                With pts(checkCount)
                    .pointNumber = v1
                    .sideNumber = i
                    .sideP1 = v1
                    .sideP2 = v2
                    .x = v1x
                    .y = v1y
                    .pointType = contourVertexOrSideIndicator.side
                End With
                If checkCount = 2 Then
                    Return True
                End If


            End If

        Next i

        Return False

    End Function

    ''' <summary>
    ''' Stores the section end points in 3D and also in offset form, where x is the distance along
    ''' the section (0 at the start) and y is the level. It then sets checkIntercept and clears
    ''' interceptFound.
    ''' </summary>
    Public Sub passInInterCepts(x1 As Double, y1 As Double, z1 As Double,
                                x2 As Double, y2 As Double, z2 As Double)

        With interceptStart
            .x = x1
            .y = y1
            .z = z1
        End With

        With interceptEnd
            .x = x2
            .y = y2
            .z = z2
        End With

        With interceptStartOffset
            .x = 0
            .y = z1
        End With

        With interceptEndOffset
            .x = distance(x1, y1, x2, y2)
            .y = z2
        End With

        checkIntercept = True
        interceptFound = False


    End Sub
    ''' <summary>
    ''' Looks for the contour's exit from a triangle on the sides other than lastSide. The first
    ''' side where contourCoords reports a crossing more than 0.0002 from lastPt is used. It returns
    ''' that point in cut, the triangle read from E for that side, and the matching side number in
    ''' that triangle. Returns False when no such side exists.
    ''' </summary>
    Public Function nextContourCut(triangle As Integer, lastSide As Integer, _
                                contour As Double, lastPt As BelneNia, _
                                ByRef cut As BelneNia, ByRef nextTriangle As Integer, _
                                ByRef nextTriSideUsed As Integer) As Boolean


        ' checks triangles other sides for cuts
        Dim sidestart As Integer
        Dim sideend As Integer
        Dim cutX As Double
        Dim cutY As Double
        Dim svar As Integer

        For svar = 1 To 3

            If svar <> lastSide Then

                sidestart = v(svar, triangle)

                If svar < 3 Then
                    sideend = v(svar + 1, triangle)
                Else
                    sideend = v(1, triangle)
                End If


                If contourCoords(sidestart, sideend, contour, cutX, cutY) Then

                    ' check cut is new point
                    ' if it is a cut to the cut reject it
                    If samePt(lastPt.X, lastPt.Y, cutX, cutY, 0.0002) = False Then

                        ' got a new point
                        nextTriangle = E(svar, triangle)
                        nextTriSideUsed = findSideForPoints(nextTriangle, sidestart, sideend)
                        cut.X = cutX
                        cut.Y = cutY

                        ' test to see if triangle is deleted
                        If deletedINT(nextTriangle) > 0 Then
                            nextTriangle = 0
                        End If

                        Return True

                    End If


                End If


            End If

        Next svar

        Return False

    End Function

End Class

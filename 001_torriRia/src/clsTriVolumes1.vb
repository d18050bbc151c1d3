''' <summary>
''' Computes cut and fill volumes between a design surface and an existing triangulated surface.
''' clsTriVolumes0 wraps one triangle. It reads the triangle's vertices, finds which triangles of
''' the other surface hold them, decides whether it lies wholly inside one, and otherwise lists the
''' triangles its edges cross. clsTriVolumes2.processVolumes first groups existing triangles under
''' the design triangles containing them (as clsTriVolumes1 records), then classifies each design
''' triangle. calculateVolumes then splits every overlap into pieces and sums their signed heights,
''' design minus existing, into cut and fill totals. designSurface, existingSurface and
''' designTriangleList must be set before processVolumes runs.
''' </summary>
Public Class clsTriVolumes0
    Public TriangleNumber As Integer
    Public ContainingTriangle As Integer
    ''' <summary>
    ''' Existing triangles lying wholly inside this design triangle; processVolumes replaces this
    ''' list with the list held by the matching clsTriVolumes1 record.
    ''' </summary>
    Public includedExistingTriangles As New List(Of Integer)
    ''' <summary>
    ''' Vertices at indices 1 to 3, filled by checkValidReadPoints from the surface passed to it
    ''' first.
    ''' </summary>
    Public p() As clsTrianglePoint
    ''' <summary>
    ''' Existing triangles crossed by this triangle's edges, filled by makeCrossingList.
    ''' </summary>
    Public underLyingTriangles As New List(Of Integer)
    ''' <summary>
    ''' For vertices 1 to 3, the other surface's triangle containing that vertex, or 0 when that
    ''' triangle is hidden or deleted; element 0 is unused.
    ''' </summary>
    Dim XtRI(3) As Integer
    Public thisArea As Double
    Public Sub New()


    End Sub
    ''' <summary>
    ''' The first surface supplies the vertices and the second is searched for each one. Returns
    ''' True when at least one vertex falls in a visible, undeleted triangle. processVolumes calls
    ''' it with the surfaces in either order, depending on which surface this object's triangle
    ''' belongs to.
    ''' </summary>
    Public Function checkValidReadPoints(designSurf As clsDelaunay, existSurf As clsDelaunay) As Boolean

        Dim XtT As Integer
        designSurf.returnPoints(TriangleNumber, p)
        Dim valid As Boolean = False
        For i As Integer = 1 To 3
            XtT = existSurf.findStartingTriangle(p(i).x, p(i).y)
            If existSurf.triangleVisibleNotDeleted(XtT) = True Then
                XtRI(i) = XtT
                valid = True
            Else
                XtRI(i) = 0
            End If
        Next
        Return valid

    End Function
    ''' <summary>
    ''' Sets ContainingTriangle as follows: the shared triangle when all three vertices landed in
    ''' the same one; -999 when the probe point finds triangle 0, or finds a hidden or deleted one;
    ''' 0, returning False, when any vertex lies outside the probe triangle beyond the 0.001
    ''' tolerance; otherwise the probe triangle, returning True. It relies on checkValidReadPoints
    ''' having filled XtRI and p first.
    ''' </summary>
    Public Function isContained(designSUrf As clsDelaunay, existSurf As clsDelaunay) As Boolean
        If theSameTriangle() = True Then
            ContainingTriangle = XtRI(1)
            Return True
        End If
        Dim maxX, maxY As Double
        ' The point from computePointInTriangle picks a candidate triangle even when the vertices
        ' resolved to different triangles or to none.
        designSUrf.computePointInTriangle(TriangleNumber, maxX, maxY)
        Dim PT As Integer = existSurf.findStartingTriangle(maxX, maxY)
        If PT = 0 Then
            ContainingTriangle = -999
            Return True
        End If

        For i As Integer = 1 To 3

            If existSurf.BELVETECPointInTriangle(PT, New BELVETECGeom.point(p(i).x, p(i).y), 0.001) = False Then
                ContainingTriangle = 0
                Return False
            End If

        Next
        If existSurf.triangleVisibleNotDeleted(PT) Then
            ContainingTriangle = PT
        Else
            ContainingTriangle = -999
        End If
        Return True

    End Function
    Public Sub makeCrossingList(existingSurface As clsDelaunay)

        Dim sourceTri As New List(Of clsTriLineInter1)
        Dim start As Integer
        Dim endP As Integer
        Dim triList As List(Of clsTriLineInter1)


        For start = 1 To 3

            If start = 3 Then
                endP = 1
            Else
                endP = start + 1
            End If
            ' Each edge, including the closing edge 3 to 1, is traced in both directions with code
            ' "cr", and the results of all six calls are pooled.
            triList = existingSurface.ProfileSection(p(start).x, p(start).y, p(endP).x, p(endP).y, "cr")
            sourceTri.AddRange(triList)
            triList = existingSurface.ProfileSection(p(endP).x, p(endP).y, p(start).x, p(start).y, "cr")
            sourceTri.AddRange(triList)

        Next


        ' Only the triangle of each result's first crossing is taken. Hidden, deleted and repeated
        ' triangles are skipped, as are those in includedExistingTriangles, which is still empty
        ' when processVolumes calls this.
        For Each elem As clsTriLineInter1 In sourceTri

            If elem.interPoints.Count > 0 Then

                Dim TN As Integer = elem.interPoints(0).triNum
                If existingSurface.triangleVisibleNotDeleted(TN) = True Then
                    If includedExistingTriangles.Contains(TN) = False Then
                        If underLyingTriangles.Contains(TN) = False Then
                            underLyingTriangles.Add(TN)
                        End If
                    End If
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Returns False whenever vertex 1 found no triangle, so a shared 0 never counts as
    ''' containment.
    ''' </summary>
    Private Function theSameTriangle() As Boolean
        If XtRI(1) = 0 Then Return False

        If XtRI(1) = XtRI(2) And XtRI(1) = XtRI(3) Then Return True
        Return False


    End Function
End Class
Public Class clsTriVolumes1
    Public designTriangleNumber As Integer
    ''' <summary>
    ''' Existing triangles that resolved, through isContained, to designTriangleNumber.
    ''' </summary>
    Public containsExistingTriangles As New List(Of Integer)
End Class
Public Class clsTriVolumes2

    ''' <summary>
    ''' Band limits for the subdivider; indices 1 to 3 hold 1E+30, 0 and -1E+30.
    ''' </summary>
    Public cutfillBand() As Double

    Public totalCut As Double

    Public totalFill As Double

    Public cutArea As Double

    Public fillArea As Double

    Public designSurface As clsDelaunay
    Public existingSurface As clsDelaunay
    Public designTriangleList As New List(Of clsTriVolumes0)
    ''' <summary>
    ''' Bounding box of designTriangleList, used to fetch the existing triangles in the same region.
    ''' </summary>
    Public tinMinxL, tinMinyL, tinMaxxL, tinMaxyL As Double
    Public computedvoltriangles As New List(Of clsTriangle)
    Private existingTriangleList As New List(Of Integer)
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Keyed by the ContainingTriangle found in the first pass; -999 can also appear as a key.
    ''' </summary>
    Private designTriangleCOntains As New Dictionary(Of Integer, clsTriVolumes1)

    Public Sub processVolumes()

        designSurface.computeTriangleMaxMin(designTriangleList, tinMinxL, tinMinyL, tinMaxxL, tinMaxyL)
        existingSurface.triangleListInRegion(tinMinxL, tinMinyL, tinMaxxL, tinMaxyL,
                                                              existingTriangleList)

        ' First pass, with the surfaces swapped: each existing triangle reads its points from
        ' existingSurface and looks them up in designSurface. A contained existing triangle is
        ' therefore grouped under the number of the design triangle that holds it.
        For Each TN As Integer In existingTriangleList
            Dim tVolt0 As New clsTriVolumes0
            tVolt0.TriangleNumber = TN
            If tVolt0.checkValidReadPoints(existingSurface, designSurface) = True Then
                If tVolt0.isContained(existingSurface, designSurface) = True Then
                    Dim tVolt1 As clsTriVolumes1
                    If designTriangleCOntains.ContainsKey(tVolt0.ContainingTriangle) = True Then
                        tVolt1 = designTriangleCOntains.Item(tVolt0.ContainingTriangle)
                        tVolt1.containsExistingTriangles.Add(TN)
                    Else
                        tVolt1 = New clsTriVolumes1
                        tVolt1.designTriangleNumber = tVolt0.ContainingTriangle
                        tVolt1.containsExistingTriangles.Add(TN)
                        designTriangleCOntains.Add(tVolt0.ContainingTriangle, tVolt1)
                    End If
                End If
            End If
        Next

        ' Second pass: a design triangle that isContained accepts needs nothing more. Any other
        ' design triangle gets its crossed existing triangles listed and receives the existing
        ' triangles grouped under it in the first pass.
        For Each tVol0 As clsTriVolumes0 In designTriangleList

            ' The return value is ignored, but isContained still needs the XtRI and p that this
            ' call fills.
            tVol0.checkValidReadPoints(designSurface, existingSurface)
            If tVol0.isContained(designSurface, existingSurface) = True Then
            Else
                tVol0.makeCrossingList(existingSurface)
                Dim tVolc As clsTriVolumes1
                If designTriangleCOntains.ContainsKey(tVol0.TriangleNumber) Then
                    tVolc = designTriangleCOntains.Item(tVol0.TriangleNumber)
                    tVol0.includedExistingTriangles = tVolc.containsExistingTriangles
                End If

            End If

        Next


        calculateVolumes()

    End Sub

    ''' <summary>
    ''' Resets the totals and computedvoltriangles, so it can be rerun after processVolumes. Each
    ''' design triangle contributes through one of the branches below.
    ''' </summary>
    Public Sub calculateVolumes()

        totalCut = 0
        totalFill = 0
        cutArea = 0
        fillArea = 0
        computedvoltriangles.Clear()
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double


        Dim a1, b1, c1, d1 As Double


        Dim p1() As clsTrianglePoint
        Dim existPts() As clsTrianglePoint = Nothing

        Dim sd As clsSubdivideTriangle
        Dim computedVolumes As New List(Of clsTriangle)
        Dim midPt As clsXyzPointBear
        Dim i1, i2, xp, yp As Double
        Dim finalPt As clsXyzPointBear
        Dim cutColour As modStructFromRoads.myColourRec
        makeRed(cutColour)
        Dim fillColour As modStructFromRoads.myColourRec
        makeGreen(fillColour)
        Dim middleColour As modStructFromRoads.myColourRec
        makeYellow(middleColour)

        ReDim p1(3)
        Dim layeredCuts As List(Of clsTriangle)
        Dim ss As Integer
        Dim endP As Integer
        Dim start As Integer
        Dim innerEnd As Integer
        For ss = 1 To 3
            p1(ss) = New clsTrianglePoint
        Next
        ReDim cutfillBand(3)
        cutfillBand(1) = 1.0E+30
        cutfillBand(2) = 0
        cutfillBand(3) = -1.0E+30

        sd = New clsSubdivideTriangle

        For Each tVolct As clsTriVolumes0 In designTriangleList
            layeredCuts = New List(Of clsTriangle)


            ' The whole design triangle lies over one existing triangle. Height at each design
            ' vertex is design z minus the existing plane's z there, so a lower design gives
            ' negative heights, which addUpVolumes counts as cut.
            If tVolct.ContainingTriangle > 0 Then

                ' The plane coefficients come back in the order c1, a1, b1, d1 and are passed to
                ' computeZfromABCD in that same order; the two calls must stay matched.
                existingSurface.computeABCDForPlane(tVolct.ContainingTriangle, c1, a1, b1, d1)

                For DS As Integer = 1 To 3
                    p1(DS).x = tVolct.p(DS).x
                    sd.pts(DS).x = tVolct.p(DS).x
                    p1(DS).y = tVolct.p(DS).y
                    sd.pts(DS).y = tVolct.p(DS).y
                    p1(DS).z = existingSurface.computeZfromABCD(tVolct.p(DS).x, tVolct.p(DS).y, c1, a1, b1,
                                                                        d1)
                    sd.pts(DS).z = tVolct.p(DS).z - p1(DS).z
                Next

                computedVolumes = New List(Of clsTriangle)
                sd.computeCutsHeightShading(cutfillBand, computedVolumes)

                addUpVolumes(computedVolumes)
                layeredCuts.AddRange(computedVolumes.ToArray)
            Else

                ' Existing triangles wholly inside the design triangle: height at each existing
                ' vertex is the design plane's z there minus that vertex's z.
                If tVolct.includedExistingTriangles.Count > 0 Then
                    designSurface.computeABCDForPlane(tVolct.TriangleNumber, a, b, c, d)

                    For Each TN As Integer In tVolct.includedExistingTriangles
                        ' Removing each included triangle from underLyingTriangles keeps the
                        ' partial-overlap branch below from counting the same area again;
                        ' makeCrossingList could not exclude them, because the included list was
                        ' attached after it ran.
                        tVolct.underLyingTriangles.Remove(TN)
                        existingSurface.returnPoints(TN, existPts)

                        For DS As Integer = 1 To 3
                            p1(DS).x = existPts(DS).x
                            sd.pts(DS).x = existPts(DS).x
                            p1(DS).y = existPts(DS).y
                            sd.pts(DS).y = existPts(DS).y
                            p1(DS).z = designSurface.computeZfromABCD(existPts(DS).x, existPts(DS).y, a, b, c, d)
                            sd.pts(DS).z = p1(DS).z - existPts(DS).z

                        Next

                        computedVolumes = New List(Of clsTriangle)
                        sd.computeCutsHeightShading(cutfillBand, computedVolumes)
                        addUpVolumes(computedVolumes)
                        layeredCuts.AddRange(computedVolumes.ToArray)
                    Next


                End If


                ' Partial overlaps: for each crossed existing triangle, the overlap polygon is
                ' gathered from three sources. These are existing vertices inside the design
                ' triangle, design vertices inside the existing triangle, and edge-to-edge
                ' crossings, each with height design minus existing. A triangle whose
                ' ContainingTriangle is -999 never reaches this branch with triangles, because
                ' makeCrossingList was not run for it.
                If tVolct.underLyingTriangles.Count > 0 Then
                    designSurface.computeABCDForPlane(tVolct.TriangleNumber, a, b, c, d)

                    For Each TN As Integer In tVolct.underLyingTriangles


                        existingSurface.returnPoints(TN, existPts)
                        Dim intersectingpts As New List(Of clsXyzPointBear)
                        existingSurface.computeABCDForPlane(TN, c1, a1, b1, d1)
                        For i As Integer = 1 To 3

                            If designSurface.pointInTriangle(tVolct.TriangleNumber, existPts(i).x, existPts(i).y) Then
                                finalPt = New clsXyzPointBear
                                finalPt.x = existPts(i).x
                                finalPt.y = existPts(i).y
                                finalPt.z = designSurface.computeZfromABCD(finalPt.x, finalPt.y, a, b, c, d) -
                                               existPts(i).z
                                intersectingpts.Add(finalPt)
                            End If

                        Next

                        For i As Integer = 1 To 3
                            If existingSurface.pointInTriangle(TN, tVolct.p(i).x, tVolct.p(i).y) Then

                                finalPt = New clsXyzPointBear
                                finalPt.x = tVolct.p(i).x
                                finalPt.y = tVolct.p(i).y
                                finalPt.z = tVolct.p(i).z - existingSurface.computeZfromABCD(finalPt.x,
                                                                                                       finalPt.y,
                                                                                                       c1, a1, b1, d1)
                                intersectingpts.Add(finalPt)
                            End If
                        Next



                        ' Each design edge (ss to endP) is tested against each existing edge
                        ' (start to innerEnd), nine tests in all, with index 3 wrapping to 1 to
                        ' close each triangle.
                        For i As Integer = 1 To 3
                            ss = i
                            If i = 3 Then
                                endP = 1
                            Else
                                endP = i + 1
                            End If
                            For j As Integer = 1 To 3
                                start = j
                                If j = 3 Then
                                    innerEnd = 1
                                Else
                                    innerEnd = j + 1
                                End If


                                If myUtility.LineIntersectPts(tVolct.p(ss).x, tVolct.p(ss).y, tVolct.p(endP).x,
                                                              tVolct.p(endP).y, existPts(start).x, existPts(start).y, existPts(innerEnd).x,
                                                              existPts(innerEnd).y, i1, i2, False) =
                                    True Then
                                    finalPt = New clsXyzPointBear
                                    finalPt.x = i1
                                    finalPt.y = i2
                                    finalPt.z = designSurface.computeZfromABCD(i1, i2, a, b, c, d) -
                                                   existingSurface.computeZfromABCD(i1, i2, c1, a1, b1, d1)
                                    intersectingpts.Add(finalPt)
                                End If

                            Next
                        Next

                        ' Fewer than three points enclose no area, so that triangle is skipped;
                        ' this also keeps calcMid from dividing by zero.
                        If intersectingpts.Count < 3 Then
                            Continue For
                        End If
                        ' Bearings from the centroid are set on every point before the sort; Sort
                        ' uses clsXyzPointBear's own ordering.
                        midPt = calcMid(intersectingpts)
                        For Each bpt As clsXyzPointBear In intersectingpts
                            bpt.bearing = myUtility.calcbearing(midPt.x, midPt.y, bpt.x, bpt.y)
                        Next
                        xp = midPt.x
                        yp = midPt.y

                        ' calcMid leaves z unset, so the centroid's height is worked out here from
                        ' both planes.
                        midPt.z = designSurface.computeZfromABCD(xp, yp, a, b, c, d) -
                                            existingSurface.computeZfromABCD(midPt.x, midPt.y, c1, a1, b1, d1)


                        intersectingpts.Sort()
                        ' Fans triangles from the centroid to each consecutive pair of sorted
                        ' points, wrapping the last point to the first. Four points give
                        ' centroid-0-1, centroid-1-2, centroid-2-3 and centroid-3-0.
                        For i As Integer = 0 To intersectingpts.Count - 1
                            ss = i
                            endP = i + 1
                            If endP = intersectingpts.Count Then
                                endP = 0
                            End If

                            sd.pts(1).x = midPt.x
                            sd.pts(1).y = midPt.y
                            sd.pts(1).z = midPt.z
                            sd.pts(2).x = intersectingpts(ss).x
                            sd.pts(2).y = intersectingpts(ss).y
                            sd.pts(2).z = intersectingpts(ss).z
                            sd.pts(3).x = intersectingpts(endP).x
                            sd.pts(3).y = intersectingpts(endP).y
                            sd.pts(3).z = intersectingpts(endP).z
                            computedVolumes = New List(Of clsTriangle)
                            sd.computeCutsHeightShading(cutfillBand, computedVolumes)
                            addUpVolumes(computedVolumes)
                            layeredCuts.AddRange(computedVolumes.ToArray)
                        Next

                    Next


                End If

            End If


        Next

        ' Flags the drawing and redraws it once, after every design triangle has been processed.
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()


    End Sub
    Public Function addUpAreas(list As List(Of clsTriangle)) As Double
        Dim triarea As Double

        Dim totalArea As Double = 0
        Return totalArea


    End Function

    ''' <summary>
    ''' Averages only x and y; the caller must pass a nonempty list and set z itself.
    ''' </summary>
    Private Function calcMid(ll As List(Of clsXyzPointBear)) As clsXyzPointBear
        Dim mid As New clsXyzPointBear
        For Each it As clsXyzPointBear In ll
            mid.x += it.x
            mid.y += it.y
        Next
        mid.x = mid.x / ll.Count
        mid.y = mid.y / ll.Count
        Return mid

    End Function

    ''' <summary>
    ''' Each piece is kept for drawing, and its volume is its absolute area times its average
    ''' height. Area 10 with average height -0.5 adds -5 to totalCut and 10 to cutArea, while a
    ''' volume of exactly zero counts as fill.
    ''' </summary>
    Public Sub addUpVolumes(triList As List(Of clsTriangle))


        Dim tempArea As Double
        Dim tempVolume As Double
        For Each tri As clsTriangle In triList
            computedvoltriangles.Add(tri)

            tempArea = Math.Abs(tri.area)

            tempVolume = tempArea * tri.averageHt

            If tempVolume < 0 Then

                totalCut += tempVolume
                cutArea += tempArea
            Else
                totalFill += tempVolume
                fillArea += tempArea
            End If

        Next

    End Sub
End Class

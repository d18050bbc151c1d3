''' <summary>
''' Works out where an existing ground line meets a design cross-section region, turning the result
''' into closed polygons and a lower-boundary profile. Callers load point lists through the add
''' methods, which order each list by increasing x. calculateRegions then counts existing points
''' against the bottom line and its maximum-depth offset, builds the design polygon with
''' makeDesignPolyGon, and cuts the existing line by it in intersectWithSurface, storing the results
''' in finalPoly and finalp3. datumList reads finalp3 and keeps the lowest vertices of each polygon
''' as profile sections. intersectWithSurfaceF is a second path that hands the design polygon and
''' the region above the existing line to a polygon clipper, while the two insert methods adjust a
''' line against the top line and tag points through lineNo.
''' </summary>
Public Class clsSubGradeCopySurface

    ''' <summary>
    ''' Set True by both intersection methods and by the stop branch of calculateRegions; nothing
    ''' here clears it.
    ''' </summary>
    Public copyHasBeenRun As Boolean
    Public alterNateMaterial As String
    ''' <summary>
    ''' Empty from the constructor and given alterNateMaterial only when makeDesignPolyGon runs with
    ''' lowerBottomForMax set; it is not cleared again here.
    ''' </summary>
    Public applyAlternateMaterial As String
    ''' <summary>
    ''' Result polygons as clipper vertex lists, filled either by the clipper in
    ''' intersectWithSurfaceF or from finalPoly in calculateRegions, and read by datumList.
    ''' </summary>
    Public finalp3 As List(Of polygonTools.Common.Vertices)
    ''' <summary>
    ''' Polygons built by intersectWithSurface, or the whole design region in calculateRegions; a
    ''' closed polygon's last point repeats its first.
    ''' </summary>
    Public finalPoly As List(Of clsSUbGradeCopySurface0)

    Public maximumDepth As Double
    Public minimumDepth As Double
    ''' <summary>
    ''' When True, makeDesignPolyGon drops the bottom by maximumDepth; calculateRegions recomputes
    ''' it only in its second branch, so the first branch uses whatever value it already holds.
    ''' </summary>
    Public lowerBottomForMax As Boolean

    ''' <summary>
    ''' Only the first two points are used, as the bottom corners of the design polygon and as the
    ''' line for existBelowLine.
    ''' </summary>
    Public bottom As List(Of clsSubGradeCopySurfacePt)
    ''' <summary>
    ''' Walked from last to first in makeDesignPolyGon to form the top of the design polygon.
    ''' </summary>
    Public topSurfExtended As List(Of clsSubGradeCopySurfacePt)
    ''' <summary>
    ''' Its first two points define the line that extendTopLine stretches.
    ''' </summary>
    Public top As List(Of clsSubGradeCopySurfacePt)

    Public side As String 'both/left/right
    Public existSurf As List(Of clsSubGradeCopySurfacePt)
    Public originalExist As List(Of clsSubGradeCopySurfacePt)
    ''' <summary>
    ''' 1-based: makeDesignPolyGon fills indices 1 to UBound and leaves index 0 empty, and the last
    ''' vertex repeats the first, so edge j runs from vertex j to j+1 for j = 1 to UBound - 1.
    ''' </summary>
    Public designRegionPolygon() As clsSubGradeCopySurfacePt
    ''' <summary>
    ''' Pieces of the existing line lying inside the design polygon, in the order met along the
    ''' existing line, rebuilt on each intersectWithSurface call.
    ''' </summary>
    Dim lineSegments As List(Of clsSubGrLine)
    Public poly As clsSubGradeCopySurfacePoly

    Dim maxExistingLevel As Double


    '****************************************************************************************************
    '1. Organise all the lists and Polygon
    '****************************************************************************************************
    Public Sub addexistSurf(ByVal tempList As List(Of clsSubGradeCopySurfacePt))
        Me.existSurf = Me.addList(tempList, True)
        If Me.existSurf.Count = 0 Then Exit Sub 'EXIT SUB
        ' Scan for the highest y, e.g. levels 3.2, 4.5, 4.1 give 4.5; with no points the previous
        ' value is kept.
        Me.maxExistingLevel = Me.existSurf(0).y
        For j As Integer = 1 To Me.existSurf.Count - 1
            If Me.existSurf(j).y > Me.maxExistingLevel Then Me.maxExistingLevel = Me.existSurf(j).y
        Next
    End Sub
    Public Sub addOriginalexistSurf(ByVal tempList As List(Of clsSubGradeCopySurfacePt))
        Me.originalExist = Me.addList(tempList, True)
    End Sub
    Public Sub addTop(ByVal tempList As List(Of clsSubGradeCopySurfacePt))
        Me.top = Me.addList(tempList, True)
    End Sub
    Public Sub addTopSurfExtended(ByVal tempList As List(Of clsSubGradeCopySurfacePt))
        Me.topSurfExtended = Me.addList(tempList, True)
    End Sub
    ''' <summary>
    ''' Builds a list of new point objects from aList and reverses it when its first x exceeds its
    ''' last, so a list given right to left ends up left to right; only the two end points are
    ''' compared, so the order is otherwise as given.
    ''' </summary>
    Private Function addList(ByVal aList As List(Of clsSubGradeCopySurfacePt), ByVal reverse As Boolean) As List(Of clsSubGradeCopySurfacePt)
        Dim newlist As New List(Of clsSubGradeCopySurfacePt)
        For Each pt In aList
            Dim newPt As New clsSubGradeCopySurfacePt(pt)
            newlist.Add(newPt)
        Next
        If newlist.Count = 0 Then Return newlist
        If newlist(0).x > newlist(newlist.Count - 1).x Then newlist.Reverse()
        Return newlist
    End Function
    Public Sub addBottom(ByVal tempList As List(Of clsSubGradeCopySurfacePt))
        Me.bottom = Me.addList(tempList, True)
    End Sub

    ''' <summary>
    ''' Returns the two ends of the line through the first two top points, stretched 100 beyond each
    ''' in x and shifted down by lowerBy; x1,y1 is the left end and x2,y2 the right, e.g. top x
    ''' values 20 and 5 give x1 = -95 and x2 = 120. The y values come from RoadPtsInterpolate on
    ''' that line, and top must hold at least two points.
    ''' </summary>
    Public Sub extendTopLine(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByVal lowerBy As Double)
        Dim xa As Double = Me.top(0).x
        Dim xb As Double = Me.top(1).x
        If xa > xb Then Call myUtility.Swap(xa, xb)
        x1 = xa - 100 : x2 = xb + 100
        myUtility.RoadPtsInterpolate(Me.top(0).x, Me.top(0).y, Me.top(1).x, Me.top(1).y, x1, y1) : y1 -= lowerBy
        myUtility.RoadPtsInterpolate(Me.top(0).x, Me.top(0).y, Me.top(1).x, Me.top(1).y, x2, y2) : y2 -= lowerBy
    End Sub

    Public Sub adjustExistForMinDepth(ByRef existAlwaysAbove As Boolean)
    End Sub
    ''' <summary>
    ''' Clips with YuPengClipper instead of walking edges: poly1 is the design polygon and poly2 is
    ''' the existing line closed upward into the region above it. Mode 1 keeps the design part above
    ''' the existing line, 2 the union, 3 the design part not above it, 4 the above-existing part
    ''' outside the design; any other mode leaves finalp3 empty. makeDesignPolyGon and addexistSurf
    ''' must have run first.
    ''' </summary>
    Public Sub intersectWithSurfaceF(ByVal mode As Integer)
        'external poly in Array() poly1 = Me.designRegionPolygon
        Dim poly1 As New polygonTools.Common.Vertices
        'existing line in list() poly2
        Dim poly2 As New polygonTools.Common.Vertices
        Me.finalp3 = New List(Of polygonTools.Common.Vertices)
        Me.copyHasBeenRun = True
        Dim resultError As polygonTools.Common.PolygonManipulation.PolyClipError
        ' Starts at 1 because designRegionPolygon is 1-based; the repeated closing vertex goes in
        ' as well.
        For j As Integer = 1 To UBound(Me.designRegionPolygon)
            poly1.Add(New Microsoft.Xna.Framework.Vector2(Me.designRegionPolygon(j).x, Me.designRegionPolygon(j).y))
        Next
        Dim nudge As Double = 0.0001
        ' poly2 rises to 200 above the highest existing point at each end, with x moved 0.0001
        ' outward so the closing sides are not exactly vertical over the first and last points.
        poly2.Add(New Microsoft.Xna.Framework.Vector2(Me.existSurf(0).x - nudge, Me.maxExistingLevel + 200))
        For Each pt In Me.existSurf
            poly2.Add(New Microsoft.Xna.Framework.Vector2(pt.x, pt.y))
        Next
        poly2.Add(New Microsoft.Xna.Framework.Vector2(Me.existSurf(Me.existSurf.Count - 1).x + nudge, Me.maxExistingLevel + 200))
        'Final Poly is a list of vertices of the region

        Select Case mode
            Case 1
                Me.finalp3 = polygonTools.Common.PolygonManipulation.YuPengClipper.Intersect(poly1, poly2, resultError)
            Case 2
                Me.finalp3 = polygonTools.Common.PolygonManipulation.YuPengClipper.Union(poly1, poly2, resultError)
            Case 3
                Me.finalp3 = polygonTools.Common.PolygonManipulation.YuPengClipper.Difference(poly1, poly2, resultError)
            Case 4
                Me.finalp3 = polygonTools.Common.PolygonManipulation.YuPengClipper.Difference(poly2, poly1, resultError)
        End Select
        Dim stopHere As Boolean = False
    End Sub

    ''' <summary>
    ''' Splits each existing segment at its crossings with the design polygon edges, keeps the
    ''' sub-pieces whose midpoint is inside the polygon and not along one of its sides, chains the
    ''' kept pieces into finalPoly, and closes each chain by walking the polygon's vertices.
    ''' makeDesignPolyGon must run first.
    ''' </summary>
    Public Sub intersectWithSurface()
        '*************************************************************************************
        '1. subGradeCopy: intersects the existing surface with the design polygon
        '******************************************************************************************
        Me.lineSegments = New List(Of clsSubGrLine)
        Me.copyHasBeenRun = True
        For i As Integer = 0 To Me.existSurf.Count - 2
            Dim x1 As Double = Me.existSurf(i).x
            Dim y1 As Double = Me.existSurf(i).y
            Dim x2 As Double = Me.existSurf(i + 1).x
            Dim y2 As Double = Me.existSurf(i + 1).y

            Dim List As New List(Of clsSubGradeCopySurfacePt)
            List.Add(New clsSubGradeCopySurfacePt(x1, y1))
            List.Add(New clsSubGradeCopySurfacePt(x2, y2))
            Dim x5 As Double, y5 As Double
            'add in points from intersection of line 1 with DESIGN POLYGON
            For j As Integer = 1 To UBound(Me.designRegionPolygon) - 1
                If myUtility.LineIntersectPts(x1, y1, x2, y2, Me.designRegionPolygon(j).x, Me.designRegionPolygon(j).y, Me.designRegionPolygon(j + 1).x, Me.designRegionPolygon(j + 1).y, x5, y5, False, 0.001) Then
                    Dim newpt As New clsSubGradeCopySurfacePt(x5, y5) : newpt.lineNo = j
                    List.Add(newpt)
                End If
            Next
            ' Distances from the segment start put the points in order along it once sorted, e.g.
            ' a segment from (0,0) to (10,0) crossed at x = 7 and x = 2 gives the order 0, 2, 7,
            ' 10.
            x1 = List(0).x : y1 = List(0).y
            For k As Integer = 1 To List.Count - 1
                List(k).dist = myUtility.distance(x1, y1, List(k).x, List(k).y)
            Next
            List.Sort()
            'the poly is in increasing distance now with the original line segments linking the points
            Me.poly = New clsSubGradeCopySurfacePoly 'adds D-P in Poly 1 to end
            Me.poly.addPoly(Me.designRegionPolygon)
            For j As Integer = 0 To List.Count - 2
                x1 = List(j).x : y1 = List(j).y
                x2 = List(j + 1).x : y2 = List(j + 1).y
                ' The midpoint stands for the whole sub-piece, since no polygon edge crosses
                ' between two consecutive sorted points.
                x5 = (x1 + x2) / 2
                y5 = (y1 + y2) / 2
                If Me.poly.InPoly(x5, y5) Then
                    ' Pieces running along a polygon side are dropped, so the boundary is not
                    ' taken twice.
                    If Not (isLineonPolyGonSide(x1, y1, x2, y2)) Then
                        Dim sbL As New clsSubGrLine
                        sbL.p1.x = x1 : sbL.p1.y = y1 : sbL.p1.lineNo = List(j).lineNo
                        sbL.p2.x = x2 : sbL.p2.y = y2 : sbL.p2.lineNo = List(j + 1).lineNo
                        Me.lineSegments.Add(sbL)
                    End If
                End If
            Next
        Next
        ' No existing piece inside the design polygon: finalPoly is left empty, which
        ' calculateRegions turns into a stop result.
        If Me.lineSegments.Count = 0 Then
            Me.finalPoly = New List(Of clsSUbGradeCopySurface0)
            Exit Sub 'EXIT SUB
        End If
        Dim finalone As New clsSUbGradeCopySurface0 : Me.finalPoly = New List(Of clsSUbGradeCopySurface0) : Me.finalPoly.Add(finalone)
        ' Number of polygon edges, passed to addNextPt.
        Dim lineNumberOfNode As Integer = UBound(Me.designRegionPolygon) - 1
        For Each seg In Me.lineSegments
            ' End points that were original existing points get the edge they lie on, or 0 when
            ' they lie inside the polygon.
            If seg.p1.lineNo = 0 Then
                seg.p1.lineNo = Me.sideNoForPoint(seg.p1.x, seg.p1.y)
            End If
            If seg.p2.lineNo = 0 Then
                seg.p2.lineNo = Me.sideNoForPoint(seg.p2.x, seg.p2.y)
            End If
            ' Pieces are chained while addNextPt accepts them; a refusal starts a new polygon with
            ' that piece.
            If finalone.poly.Count = 0 Then
                finalone.poly.Add(seg.p1) : finalone.poly.Add(seg.p2)
            Else
                If Not (finalone.addNextPt(seg, lineNumberOfNode)) Then
                    finalone = New clsSUbGradeCopySurface0 : Me.finalPoly.Add(finalone) : finalone.poly.Add(seg.p1) : finalone.poly.Add(seg.p2)
                End If
            End If
        Next
        Dim lastIndex As Integer
        For Each sec In Me.finalPoly
            lastIndex = sec.poly.Count - 1
            ' Both ends on the same edge: the polygon closes straight back to its first point.
            If sec.poly(lastIndex).lineNo = sec.poly(0).lineNo Then
                sec.poly.Add(sec.poly(0))
            Else
                ' Otherwise walk forward through the design vertices from the last point's edge to
                ' the first point's edge, wrapping past UBound to 1. E.g. with UBound 5, last
                ' point on edge 2 and first on edge 4: add vertex 3, add vertex 4, then the first
                ' point. The loop is capped at UBound steps.
                Dim n As Integer = sec.poly(lastIndex).lineNo
                For cntr As Integer = 1 To UBound(Me.designRegionPolygon)
                    n += 1
                    If n > UBound(Me.designRegionPolygon) Then n = 1
                    sec.poly.Add(Me.designRegionPolygon(n))
                    If n = sec.poly(0).lineNo Then
                        sec.poly.Add(sec.poly(0)) : Exit For
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the first edge j on which the point lies: its distance along the edge from
    ''' qDistAlong must be between 0 and the returned LenAlong, and its offset from the edge under
    ''' 0.001. Returns 0 when no edge holds it, which intersectWithSurface treats as an inside
    ''' point.
    ''' </summary>
    Public Function sideNoForPoint(ByVal x5 As Double, ByVal y5 As Double) As Integer
        Dim LenAlong As Double = 0
        Dim lenFrom, normDist As Double
        For i As Integer = 1 To UBound(Me.designRegionPolygon) - 1
            LenAlong = 0
            qDistAlong(Me.designRegionPolygon(i).x, Me.designRegionPolygon(i).y, Me.designRegionPolygon(i + 1).x, Me.designRegionPolygon(i + 1).y, x5, y5, LenAlong, lenFrom, normDist)
            If (lenFrom >= 0) And (lenFrom <= LenAlong) Then
                If Math.Abs(normDist) < 0.001 Then Return i
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' True when the segment is shorter than 0.0001 or both ends lie on the same edge under the
    ''' sideNoForPoint tests; ends on two different edges give False, so a chord across a corner is
    ''' kept.
    ''' </summary>
    Public Function isLineonPolyGonSide(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Boolean
        Dim LenAlong As Double = myUtility.distance(x1, y1, x2, y2)
        If LenAlong < 0.0001 Then Return True 'line has no length
        Dim lenFrom, normDist, lenFrom2, normdist2 As Double
        For i As Integer = 1 To UBound(Me.designRegionPolygon) - 1
            LenAlong = 0
            qDistAlong(Me.designRegionPolygon(i).x, Me.designRegionPolygon(i).y, Me.designRegionPolygon(i + 1).x, Me.designRegionPolygon(i + 1).y, x1, y1, LenAlong, lenFrom, normDist)
            If (lenFrom >= 0) And (lenFrom <= LenAlong) Then
                If Math.Abs(normDist) < 0.001 Then
                    qDistAlong(Me.designRegionPolygon(i).x, Me.designRegionPolygon(i).y, Me.designRegionPolygon(i + 1).x, Me.designRegionPolygon(i + 1).y, x2, y2, LenAlong, lenFrom2, normdist2)
                    If (lenFrom2 >= 0) And (lenFrom2 <= LenAlong) Then
                        If Math.Abs(normdist2) < 0.001 Then Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Fills designRegionPolygon from bottom(1), up to the last topSurfExtended point, back along
    ''' the top to its first point, down to bottom(0), and back to bottom(1) to close. With
    ''' lowerBottomForMax both corners drop by maximumDepth, extra points at the original corner
    ''' levels are kept, and the alternate material is chosen. E.g. two top points and no lowering
    ''' give vertices 1 to 5, with vertex 5 equal to vertex 1.
    ''' </summary>
    Public Sub makeDesignPolyGon()
        Dim count As Integer = 0
        Dim myLoweringOfBottom As Double
        Dim incudeMaxLine As Boolean
        Dim List As New List(Of clsSubGradeCopySurfacePt)
        If Me.lowerBottomForMax Then
            myLoweringOfBottom = Me.maximumDepth
            incudeMaxLine = True
            applyAlternateMaterial = Me.alterNateMaterial
        Else
            myLoweringOfBottom = 0
            incudeMaxLine = False
        End If
        List.Add(New clsSubGradeCopySurfacePt(Me.bottom(1).x, Me.bottom(1).y - myLoweringOfBottom))
        If incudeMaxLine Then
            List.Add(New clsSubGradeCopySurfacePt(Me.bottom(1).x, Me.bottom(1).y - 0))
        End If

        For j As Integer = Me.topSurfExtended.Count - 1 To 0 Step -1
            List.Add(New clsSubGradeCopySurfacePt(Me.topSurfExtended(j).x, Me.topSurfExtended(j).y))
        Next
        If incudeMaxLine Then
            List.Add(New clsSubGradeCopySurfacePt(Me.bottom(0).x, Me.bottom(0).y - 0))
        End If

        List.Add(New clsSubGradeCopySurfacePt(Me.bottom(0).x, Me.bottom(0).y - myLoweringOfBottom))

        List.Add(New clsSubGradeCopySurfacePt(Me.bottom(1).x, Me.bottom(1).y - myLoweringOfBottom))

        ' ReDim to List.Count gives indices 0 to Count; filling from 1 keeps the array 1-based
        ' with index 0 empty.
        ReDim Me.designRegionPolygon(List.Count)
        count = 0
        For Each bt In List
            count += 1 : Me.designRegionPolygon(count) = bt
        Next
    End Sub
    Public Function existBelowMaximum() As Integer
        Return Me.existBelowLine(Me.maximumDepth)
    End Function
    Public Function existBelowBottom() As Integer
        Return Me.existBelowLine(0)
    End Function
    ''' <summary>
    ''' Drops the bottom points by Lineoffset and counts existing points whose offset from the line
    ''' through the first two of them, as qDistAlong signs it, exceeds 0.001; points within 0.001 of
    ''' the line are not counted. calculateRegions compares the count with existSurf.Count and with
    ''' 0.
    ''' </summary>
    Private Function existBelowLine(ByVal Lineoffset As Double) As Integer
        Dim List As New List(Of clsSubGradeCopySurfacePt)


        For Each bt In Me.bottom
            Dim newpt As New clsSubGradeCopySurfacePt(bt.x, bt.y - Lineoffset)
            List.Add(newpt)
        Next
        Dim count As Integer = 0
        Dim d0, x5, y5 As Double
        d0 = 0
        For Each pt In Me.existSurf
            qDistAlong(List(0).x, List(0).y, List(1).x, List(1).y, pt.x, pt.y, d0, x5, y5)
            If y5 > 0.001 Then count += 1
        Next
        Return count
    End Function
    ''' <summary>
    ''' Inserts after each segment's start point any crossing with the top line lowered by
    ''' minimumDepth, tagged lineNo 99, and replaces line with the new list, reusing the original
    ''' point objects. alwaysbelow is False when a crossing was found or any point has a negative
    ''' offset from the lowered line per qDistAlong, and True otherwise.
    ''' </summary>
    Public Sub insertIntersectMinPtsIntoExist(ByRef line As List(Of clsSubGradeCopySurfacePt), ByRef alwaysbelow As Boolean)
        Dim newList As New List(Of clsSubGradeCopySurfacePt)
        Dim newPt As clsSubGradeCopySurfacePt
        Dim found As Boolean = False
        Dim xint, yint As Double

        Dim d0, x5, y5 As Double, xn, yn As Double, normDist As Double
        Me.extendTopLine(xn, yn, x5, y5, Me.minimumDepth)
        For j As Integer = 0 To line.Count - 2
            newList.Add(line(j))
            If myUtility.LineIntersectPts(xn, yn, x5, y5, line(j).x, line(j).y, line(j + 1).x, line(j + 1).y, xint, yint, False, 0) Then
                newPt = New clsSubGradeCopySurfacePt(xint, yint) : newPt.lineNo = 99 : newList.Add(newPt)
                found = True
            End If
        Next
        newList.Add(line(line.Count - 1))
        line = newList
        If found Then
            alwaysbelow = False
            Exit Sub 'EXIT SUB
        End If
        Dim dtoThisPt As Double = 0
        For Each pt In line
            qDistAlong(xn, yn, x5, y5, pt.x, pt.y, dtoThisPt, d0, normDist)
            If normDist < 0 Then
                alwaysbelow = False
                Exit Sub
            End If
        Next
        'there are no intersections so the existing is always below
        'just need to know if it is always below or always above and drop accordingly
        alwaysbelow = True
    End Sub
    ''' <summary>
    ''' Inserts each crossing of line with the extended top line, then moves any point lying less
    ''' than minimumDepth below the top line down to exactly minimumDepth below it and tags it 55,
    ''' and finally drops untagged points that follow a 55 point. alwaysAbove ends True only when
    ''' there was no crossing and no point lies more than 0.001 below the top line.
    ''' </summary>
    Public Sub insertIntersectTOPPtsIntoExist(ByRef line As List(Of clsSubGradeCopySurfacePt), ByRef alwaysAbove As Boolean)
        Dim newList As New List(Of clsSubGradeCopySurfacePt)
        Dim newPt As clsSubGradeCopySurfacePt
        Dim found As Boolean = False
        Dim xint, yint As Double, xint1 As Double, yint1 As Double
        Dim x7, y7 As Double, xLast, yLast As Double, xn, yn As Double, cutAboveDist As Double
        Dim vD As Double

        Me.extendTopLine(x7, y7, xLast, yLast, 0)
        For j As Integer = 0 To line.Count - 2
            newList.Add(line(j))
            If myUtility.LineIntersectPts(x7, y7, xLast, yLast, line(j).x, line(j).y, line(j + 1).x, line(j + 1).y, xint, yint, False, 0) Then
                ' Flanking points are interpolated on the existing segment 0.002 left and right of
                ' the crossing, tagged -1, and skipped when they would pass the segment's end.
                xint1 = xint - 0.002
                If xint1 > line(j).x Then
                    myUtility.RoadPtsInterpolate(line(j).x, line(j).y, line(j + 1).x, line(j + 1).y, xint1, yn)
                    newPt = New clsSubGradeCopySurfacePt(xint1, yn) : newPt.lineNo = -1
                    newList.Add(newPt)
                End If
                newPt = New clsSubGradeCopySurfacePt(xint, yint)
                newList.Add(newPt)
                found = True
                xint1 = xint + 0.002
                If xint1 < line(j + 1).x Then
                    myUtility.RoadPtsInterpolate(line(j).x, line(j).y, line(j + 1).x, line(j + 1).y, xint1, yn)
                    newPt = New clsSubGradeCopySurfacePt(xint1, yn) : newPt.lineNo = -1
                    newList.Add(newPt)
                End If
            End If
        Next
        newList.Add(line(line.Count - 1))
        line = newList
        For Each pt In newList

        Next
        alwaysAbove = True
        If found Then
            alwaysAbove = False
        End If
        ' vD is how far the point lies below the top line at its x. E.g. minimumDepth 0.3, top at
        ' 10.00, point at 9.85: vD is 0.15, so the point moves to 9.70 and is tagged 55; a point
        ' at 9.50 (vD 0.5) is left alone. Flanking points need only vD > 0 and others more than
        ' 0.002, so the crossing point itself does not move.
        For Each pt In line
            myUtility.RoadPtsInterpolate(x7, y7, xLast, yLast, pt.x, yint1)
            vD = yint1 - pt.y
            If vD > 0.001 Then alwaysAbove = False
            If pt.lineNo = -1 Then
                If vD > 0.0 And vD <= Me.minimumDepth Then pt.y = yint1 - Me.minimumDepth : pt.lineNo = 55
            Else
                If vD > 0.002 And vD <= Me.minimumDepth Then pt.y = yint1 - Me.minimumDepth : pt.lineNo = 55
            End If
        Next
        For Each pt In line

        Next

        ' After a 55 point, following points with lineNo 0 are skipped until a point tagged 99,
        ' the tag insertIntersectMinPtsIntoExist gives its crossings, ends the run; tagged points
        ' are always kept.
        newList = New List(Of clsSubGradeCopySurfacePt)
        Dim yesToAdd As Boolean = False
        For Each pt In line
            If yesToAdd AndAlso pt.lineNo = 0 Then
            Else
                newList.Add(pt)
                If pt.lineNo = 55 Then yesToAdd = True
                If pt.lineNo = 99 Then yesToAdd = False
            End If
        Next
        line = newList
    End Sub
    ''' <summary>
    ''' Chooses the design polygon and its cut by the existing line from point counts against the
    ''' maximum-depth and bottom lines, and tells the caller whether to continue or stop.
    ''' </summary>
    Public Function calculateRegions(ByVal mode As Integer) As subgradeCopyResult
        Dim aboveMaximum As Integer = Me.existBelowMaximum


        ' Every existing point counted against the maximum-depth line: the whole design region
        ' becomes the single polygon in finalPoly, and finalp3 is not refreshed on this path.
        If aboveMaximum = Me.existSurf.Count Then
            Call Me.makeDesignPolyGon()
            Me.finalPoly = New List(Of clsSUbGradeCopySurface0)
            Dim finalone As New clsSUbGradeCopySurface0 : Me.finalPoly.Add(finalone)
            For i As Integer = 1 To UBound(Me.designRegionPolygon)
                finalone.poly.Add(Me.designRegionPolygon(i))
            Next
            Dim runSubGradeCopy As Boolean = False
            Return subgradeCopyResult.polyMadeContinue 'all existing line below max no action

        Else 'IS ANY EXISITNG BELOW THE BOTTOM - 'make the bottom at the existing level
            ' lowerBottomForMax ends True only when no existing point was counted against the
            ' maximum line and at least one was counted against the bottom line.
            Dim belowBottom As Integer = Me.existBelowBottom
            Me.lowerBottomForMax = False
            If aboveMaximum > 0 Then 'part above , so ignore it this region
                Me.lowerBottomForMax = False
            Else ' existing below max 
                If belowBottom > 0 Then Me.lowerBottomForMax = True
            End If

            Dim existAlwaysAbove As Boolean
            Call Me.adjustExistForMinDepth(existAlwaysAbove) 'existAlwaysAbove: STOP subgrade copy if existing is always above
            If existAlwaysAbove Then
                Call Me.makeDesignPolyGon()
                Dim runSubGradeCopy As Boolean = False
                Me.finalPoly = New List(Of clsSUbGradeCopySurface0)
                Me.copyHasBeenRun = True
                Return subgradeCopyResult.existingAboveStop
            Else
                ' Builds the design polygon with the lowering chosen above, cuts the existing line
                ' by it, then copies each finalPoly polygon into finalp3 as vertex lists for
                ' datumList.
                Me.makeDesignPolyGon()
                Call Me.intersectWithSurface()
                Me.finalp3 = New List(Of polygonTools.Common.Vertices)
                For Each sc In Me.finalPoly
                    Dim p3 As New polygonTools.Common.Vertices : Me.finalp3.Add(p3)
                    Dim v0 As Microsoft.Xna.Framework.Vector2
                    For Each pt In sc.poly
                        v0 = New Microsoft.Xna.Framework.Vector2 : v0.X = pt.x : v0.Y = pt.y : p3.Add(v0)
                    Next
                Next
                If Me.lowerBottomForMax Then Return subgradeCopyResult.polyMadeStop  'since as bottommoved up to the existing left and right points 
                If Me.finalp3.Count = 0 Then Return subgradeCopyResult.polyMadeStop 'for minimum sub grade depth, all existing within the poly
                'do not bring the bottom up if there is no exist below the bottom
                If belowBottom = 0 Then Return subgradeCopyResult.polyMadeStop
                ' so at least one left or right part of the region is below the bottom
                Return subgradeCopyResult.polyMadeContinue

            End If
        End If
    End Function
    ''' <summary>
    ''' finalp3 starts empty, so datumList before any region is calculated yields no sections.
    ''' </summary>
    Public Sub New()
        Me.finalp3 = New List(Of polygonTools.Common.Vertices)
        applyAlternateMaterial = ""
    End Sub
    ''' <summary>
    ''' Replaces datUmFromRegions with new profile segments holding, for each finalp3 polygon, its
    ''' lower-side vertices sorted by sortXsect; polygons with none are skipped. E.g. rectangle
    ''' (0,0),(10,0),(10,5),(0,5): the vertical sides are left out, (0,5) and (10,5) lie above the
    ''' bottom edge and are removed, and (0,0) and (10,0) are kept.
    ''' </summary>
    Public Sub datumList(ByRef datUmFromRegions As clsProfileSegments)
        Dim newList As New qList2
        Dim newline As qLine1

        datUmFromRegions = New clsProfileSegments
        Dim cnt As Integer, cntn As Integer
        For Each aSubGradeCopy In Me.finalp3
            Dim newSection As New clsSection1
            newList = New qList2
            For cnt = 0 To aSubGradeCopy.Count - 2

                newList.addALine(cnt, aSubGradeCopy(cnt), cnt + 1, aSubGradeCopy(cnt + 1))
            Next
            cnt = 0 : cntn = aSubGradeCopy.Count - 1

            ' Closing edge from the last vertex back to the first; when the last vertex repeats
            ' the first it has no length and addALine leaves it out.
            newList.addALine(cnt, aSubGradeCopy(cnt), cntn, aSubGradeCopy(cntn))
            For cnt = 0 To aSubGradeCopy.Count - 1
                If newList.calcPointBelowY(cnt, aSubGradeCopy(cnt).X, aSubGradeCopy(cnt).Y) Then
                    Dim newProPT As New sectionTYPEQZ
                    newProPT.offsetQZ = aSubGradeCopy(cnt).X : newProPT.levelQZ = aSubGradeCopy(cnt).Y
                    newSection.addPoint(newProPT)
                End If
            Next
            newSection.sortXsect()
            If newSection.ptCount > 0 Then datUmFromRegions.segList.Add(newSection)
        Next
    End Sub
    ''' <summary>
    ''' Edge end with its vertex index and coordinates.
    ''' </summary>
    Private Class qpt0
        Public pn As Integer, x As Double, y As Double
    End Class
    Private Class qLine1
        Public p1 As qpt0, p2 As qpt0
    End Class
    ''' <summary>
    ''' Holds the non-vertical edges of one polygon for the below-test in datumList.
    ''' </summary>
    Private Class qList2
        Public lines As List(Of qLine1)
        ''' <summary>
        ''' Stores the edge with its smaller-x end as p1 so calcPointBelowY can test x against the
        ''' p1.x to p2.x range; edges whose ends differ in x by 0.001 or less are left out, so
        ''' vertical sides never decide whether a point is kept.
        ''' </summary>
        Public Sub addALine(ByVal pn1 As Integer, ByVal p1v As Microsoft.Xna.Framework.Vector2, ByVal pn2 As Integer, ByVal p2v As Microsoft.Xna.Framework.Vector2)
            Dim q1 As New qpt0, q2 As New qpt0
            q1.pn = pn1 : q1.x = p1v.X : q1.y = p1v.Y
            q2.pn = pn2 : q2.x = p2v.X : q2.y = p2v.Y
            If Math.Abs(q1.x - q2.x) > 0.001 Then
                Dim newLine As New qLine1
                If q1.x < q2.x Then
                    newLine.p1 = q1 : newLine.p2 = q2 : lines.Add(newLine)
                Else
                    newLine.p1 = q2 : newLine.p2 = q1 : lines.Add(newLine)
                End If
            End If
        End Sub
        ''' <summary>
        ''' False as soon as any stored edge spanning x, as inBetweenWithTolerance judges with
        ''' 0.0003, lies more than 0.0003 below y; a point on or under every spanning edge, or
        ''' spanned by none, gives True.
        ''' </summary>
        Public Function calcPointBelowY(ByVal pn As Integer, ByVal x As Double, ByVal y As Double) As Boolean
            Dim Y0 As Double
            For Each line In lines
                If inBetweenWithTolerance(x, line.p1.x, line.p2.x, 0.0003) Then
                    myUtility.RoadPtsInterpolate(line.p1.x, line.p1.y, line.p2.x, line.p2.y, x, Y0)
                    If Math.Abs(y - Y0) > 0.0003 Then
                        If y > Y0 Then Return False 'above line remove 
                    End If
                End If
            Next
            Return True 'below every line
        End Function
        Public Sub New()
            Me.lines = New List(Of qLine1)
        End Sub
    End Class
End Class

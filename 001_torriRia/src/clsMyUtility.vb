Option Compare Text
Imports Teigha.Geometry

Public Class clsMyUtility
    ''' <summary>
    ''' Added to coordinate differences in distance, sPBBandD, sPBUpAlong, checkDirection and
    ''' dirCheck. At 0 it has no effect.
    ''' </summary>
    Private xAdj As Double = 0


    Private Enum DataT
        stringt = -2
        integert = -1
    End Enum

    ''' <summary>
    ''' Intersects a circle with the infinite line through Line's two points; clipping to a segment
    ''' or arc is left to the callers. The line's points must differ, because dr is a divisor.
    ''' Example: centre (0,0), r = 5, line (-10,3)-(10,3) gives dr = 20, D = -60, DD = 3, Iy = 0.2,
    ''' so the points are (4,3) and (-4,3).
    ''' </summary>
    Private Function DoIntersectCircleLine(ByVal Circle As clsUCircle, ByVal Line As clsULine, ByRef point1 As clsXYPoint, ByRef point2 As clsXYPoint, ByRef onesolution As Boolean) As Boolean
        Dim r As Double
        Dim D As Double
        Dim dx As Double, dy As Double, dr As Double, DD As Double
        Dim xx1 As Double, yy1 As Double, xx2 As Double, yy2 As Double

        r = Circle.radius
        point1 = New clsXYPoint
        point2 = New clsXYPoint


        'vector to the line from the center of the circle
        point1.x = Line.point1.x - Circle.centre.x
        point1.y = Line.point1.y - Circle.centre.y

        point2.x = Line.point2.x - Circle.centre.x
        point2.y = Line.point2.y - Circle.centre.y

        dx = point2.x - point1.x

        dy = point2.y - point1.y

        dr = Math.Sqrt(dx ^ 2 + dy ^ 2)
        D = point1.x * point2.y - point2.x * point1.y

        'deal with tangent case
        DD = Math.Abs(D / dr)
        ' DD is the perpendicular distance from the centre to the line. A line more than 0.0001
        ' outside the radius has no intersection.
        If DD > r + 0.0001 Then
            DoIntersectCircleLine = False
            Exit Function
        End If

        If r - 0.0001 < DD And DD < r + 0.0001 Then
            ' onesolution is only ever set True here, never reset, so the caller must pass False.
            onesolution = True
        End If

        'intersection frequently resolves to a point right at the tip
        'of the perpendicular. This throws off successive nearby
        'intersections. Best fix is to add some jitter.
        If DD > r Then
            ' Inside the tangent band with DD > r, the square root argument r²dr² - D² would be
            ' negative. Growing r by 0.0001 keeps it positive.
            r = r + 0.0001
        End If


        Dim xx As Double, yy As Double, Iy As Double
        Dim Dxy2 As Double = dr ^ 2

        'compute the intersection
        Dim Ix1 As Double
        Dim Iy1 As Double

        Ix1 = D * dy / Dxy2
        Iy1 = -D * dx / Dxy2
        Iy = Math.Sqrt(r ^ 2 * dr ^ 2 - D ^ 2) / Dxy2


        xx1 = Ix1 + sgn(dy) * dx * Iy + Circle.centre.x
        xx2 = Ix1 - sgn(dy) * dx * Iy + Circle.centre.x
        yy1 = Iy1 + Math.Abs(dy) * Iy + Circle.centre.y
        yy2 = Iy1 - Math.Abs(dy) * Iy + Circle.centre.y

        point1.x = xx1
        point1.y = yy1
        point2.x = xx2
        point2.y = yy2
        DoIntersectCircleLine = True

    End Function

    ''' <summary>
    ''' Returns 1 for zero, not 0. The intersection formula needs a nonzero sign so that a
    ''' horizontal line still yields two distinct points.
    ''' </summary>
    Private Function sgn(ByVal x As Double) As Double
        sgn = 1
        If x < 0 Then sgn = -1
    End Function


    ''' <summary>
    ''' Keeps only the circle-circle points that lie on both arcs. Points are appended to finallist,
    ''' which is not cleared first.
    ''' </summary>
    Public Function circleCircleIntersect(ByVal curve1 As clsCurvePipeGeometry, ByVal curve2 As clsCurvePipeGeometry, ByVal finallist As List(Of clsXYPoint)) As Boolean
        circleCircleIntersect = False

        Dim ilist As New List(Of clsXYPoint)
        Dim ok1 As Boolean = circleCircleIntersect(curve1.cx, curve1.cy, curve1.radius, curve2.cx, curve2.cy, curve2.radius, ilist)
        If Not ok1 Then
            circleCircleIntersect = False
        Else
            For Each p1 As clsXYPoint In ilist
                If modStandardRoutines.fPBPointInArc(curve1.cx, curve1.cy, curve1.x1ds, curve1.y1ds, curve1.x2us, curve1.y2us, curve1.radius, p1.x, p1.y, curve1.hand) Then
                    If modStandardRoutines.fPBPointInArc(curve2.cx, curve2.cy, curve2.x1ds, curve2.y1ds, curve2.x2us, curve2.y2us, curve2.radius, p1.x, p1.y, curve2.hand) Then
                        finallist.Add(p1)
                    End If
                End If
            Next


            If finallist.Count > 0 Then
                circleCircleIntersect = True
            Else

            End If
        End If


    End Function

    Public Function lineCircleIntersect(ByVal line As clsStraightPipeGeometry, ByVal curve As clsCurvePipeGeometry, ByVal finallist As List(Of clsXYPoint)) As Boolean
        Dim ok1 As Boolean
        Dim ilist As New List(Of clsXYPoint)
        ' The curve radius may be signed, while the circle routine rejects radius <= 0.
        ok1 = lineCircleIntersect(line.x1ds, line.y1ds, line.x2us, line.y2us, curve.cx, curve.cy, Math.Abs(curve.radius), ilist)

        If Not ok1 Then
            Return False

        End If


        For Each p1 As clsXYPoint In ilist
            ' A point must lie within the straight segment and on the arc to be kept.
            If modStandardRoutines.fPBPointInRange(line.x1ds, line.y1ds, line.x2us, line.y2us, p1.x, p1.y) Then
                If modStandardRoutines.fPBPointInArc(curve.cx, curve.cy, curve.x1ds, curve.y1ds, curve.x2us, curve.y2us, curve.radius, p1.x, p1.y, curve.hand) Then
                    finallist.Add(p1)
                End If
            End If
        Next
        If finallist.Count > 0 Then

            Return True
        Else

            Return False

        End If
    End Function

    Public Function lineCircleIntersect(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal xc As Double, ByVal yc As Double, ByVal radius As Double, ByRef intersect As List(Of clsXYPoint)) As Boolean
        intersect = New List(Of clsXYPoint)
        lineCircleIntersect = False

        ' A radius of zero or less returns False with an empty list.
        If radius <= 0 Then
            Exit Function
        End If

        Dim uCircle As New clsUCircle
        Dim uLine As New clsULine
        uCircle.radius = radius
        uCircle.centre.x = xc
        uCircle.centre.y = yc
        uLine.point1.x = x1
        uLine.point1.y = y1
        uLine.point2.x = x2
        uLine.point2.y = y2

        Dim kp1 As New clsXYPoint
        Dim kp2 As New clsXYPoint
        Dim onesolution As Boolean

        Dim ok1 As Boolean = DoIntersectCircleLine(uCircle, uLine, kp1, kp2, onesolution)

        If Not ok1 Then
            lineCircleIntersect = False
        Else
            If onesolution Then
                intersect.Add(kp1)
            Else
                intersect.Add(kp1)
                intersect.Add(kp2)
            End If
            lineCircleIntersect = True
        End If

    End Function

    ''' <summary>
    ''' Example: centres (0,0) and (8,0), both radii 5. DSQR = 64, gk = 12, uk9 = 0 and bear2 = 3,
    ''' giving (4,-3) and (4,3). Concentric circles, circles too far apart, and one circle inside
    ''' the other all return False with an empty list.
    ''' </summary>
    Public Function circleCircleIntersect(ByVal xa As Double, ByVal ya As Double, ByVal Ra As Double, _
    ByVal xb As Double, ByVal yb As Double, ByVal Rb As Double, ByRef ilist As List(Of clsXYPoint)) As Boolean
        circleCircleIntersect = False

        ilist = New List(Of clsXYPoint)
        Dim cx As Double = xa - xb
        Dim dy As Double = ya - yb
        Dim DSQR As Double = cx * cx + dy * dy
        Dim mp As Double
        Dim mm As Double
        Dim R As Double
        Dim gk As Double
        Dim gk1 As Double
        Dim uk9 As Double
        Dim bear As Double
        Dim bear2 As Double
        Dim x9 As Double
        Dim y9 As Double
        Dim x10 As Double
        Dim y10 As Double
        If DSQR < 0.000001 Then
            Exit Function
        End If
        ' Radii may arrive signed, so only their magnitudes are used.
        Ra = Math.Abs(Ra)
        Rb = Math.Abs(Rb)
        mm = Math.Sqrt(DSQR)
        If mm > (Ra + Rb) Then
            Exit Function
        End If
        If mm < Math.Abs(Ra - Rb) Then
            Exit Function
        End If
        'this indicates the circles intersect
        mm = Ra + Rb
        mm = mm * mm
        mp = Ra - Rb
        mp = mp * mp
        R = Ra * Ra - Rb * Rb
        ' gk is the area of the triangle formed by the two centres and an intersection point, from
        ' Heron's formula. It is zero when the circles touch, and then both points added below are
        ' identical.
        gk = 0.25 * Math.Sqrt((mm - DSQR) * (DSQR - mp))
        uk9 = 2 * (yb - ya) * gk / DSQR
        bear2 = 2 * (xb - xa) * gk / DSQR


        Dim p1 As New clsXYPoint
        p1.x = 0.5 * (xa + xb) + 0.5 * (xb - xa) * R / DSQR + uk9
        p1.y = 0.5 * (ya + yb) + 0.5 * (yb - ya) * R / DSQR - bear2

        Dim p2 As New clsXYPoint
        p2.x = 0.5 * (xa + xb) + 0.5 * (xb - xa) * R / DSQR - uk9
        p2.y = 0.5 * (ya + yb) + 0.5 * (yb - ya) * R / DSQR + bear2
        ilist.Add(p1)
        ilist.Add(p2)


        circleCircleIntersect = True

    End Function


    'Swap
    'Input:    v1,v2 as variant (numbers or  strings)
    'Output:   v1,v2 swaped
    'Called by:
    'Calls:    -
    'Date:     09.03.03           
    Public Sub Swap(ByRef v1 As Double, ByRef v2 As Double)

        'temporary variable
        Dim tempVar As Double

        tempVar = v1
        v1 = v2
        v2 = tempVar

    End Sub


    Public Sub Swap(ByRef v1 As String, ByRef v2 As String)

        'temporary variable
        Dim tempVar As String

        tempVar = v1
        v1 = v2
        v2 = tempVar

    End Sub

    Public Sub Swap(ByRef v1 As Short, ByRef v2 As Short)

        'temporary variable
        Dim tempVar As Integer

        tempVar = v1
        v1 = v2
        v2 = tempVar

    End Sub
    Public Sub Swap(ByRef v1 As Integer, ByRef v2 As Integer)

        'temporary variable
        Dim tempVar As Integer

        tempVar = v1
        v1 = v2
        v2 = tempVar

    End Sub


    Public Function LineIntersectPts(ByVal p1 As clsWaterNetworkPipe, ByVal p2 As clsWaterNetworkPipe, ByRef x5 As Double, ByRef y5 As Double, Optional ByRef tolerance As Double = 0) As Boolean
        'x1 p1 line 
        'y1 
        'x2 p1 line
        'y2

        'x3 p2 line
        'y3
        'x4 p2 line
        'y4

        'x5 intersection point
        'y5

        Dim ok2 As Boolean = LineIntersectPts(p1.ds1Node.location.x, p1.ds1Node.location.y, p1.us2Node.location.x, p1.us2Node.location.y, p2.ds1Node.location.x, p2.ds1Node.location.y, p2.us2Node.location.x, p2.us2Node.location.y, x5, y5, False, 0.0001)

        Return ok2

    End Function

    Public Function LineIntersectPts(ByVal p1 As clsDrainPipes, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByRef x5 As Double, ByRef y5 As Double, ByVal calcRegardless As Boolean, Optional ByRef tolerance As Double = 0) As Boolean
        'x1 p1 line 
        'y1 
        'x2 p1 line
        'y2

        'x3 p2 line
        'y3
        'x4 p2 line
        'y4

        'x5 intersection point
        'y5

        Dim ok2 As Boolean = LineIntersectPts(p1.ds1Pit.x, p1.ds1Pit.y, p1.us2Pit.x, p1.us2Pit.y, x3, y3, x4, y4, x5, y5, calcRegardless, 0.0001)

        Return ok2

    End Function

    Public Function LineIntersectPts(ByVal p1 As clsDrainPipes, ByVal p2 As clsDrainPipes, ByRef x5 As Double, ByRef y5 As Double, ByVal calcRegardless As Boolean, Optional ByRef tolerance As Double = 0) As Boolean
        'x1 p1 line 
        'y1 
        'x2 p1 line
        'y2

        'x3 p2 line
        'y3
        'x4 p2 line
        'y4

        'x5 intersection point
        'y5

        Dim ok2 As Boolean = LineIntersectPts(p1.ds1Pit.x, p1.ds1Pit.y, p1.us2Pit.x, p1.us2Pit.y, p2.ds1Pit.x, p2.ds1Pit.y, p2.us2Pit.x, p2.us2Pit.y, x5, y5, calcRegardless, 0.0001)

        Return ok2


    End Function

    Public Function LineIntersectPts(ByVal s1 As clsSection1, ByVal s2 As clsSection1, ByRef x5 As Double, ByRef y5 As Double, ByRef CalcRegardless As Boolean, Optional ByRef tolerance As Double = 0) As Boolean
        'x1 p1 line 
        'y1 
        'x2 p1 line
        'y2

        'x3 p2 line
        'y3
        'x4 p2 line
        'y4

        'x5 intersection point
        'y5

        Dim ptCount1 As Integer = s1.ptCount
        Dim ptCount2 As Integer = s2.ptCount


        ' Section points are indexed 1..ptCount, and the first and last points define the line
        ' tested. ptCount must be at least 1.
        Dim ok2 As Boolean = LineIntersectPts(s1.xsectCLS(1).xQZ, s1.xsectCLS(1).yQZ, s1.xsectCLS(ptCount1).xQZ, s1.xsectCLS(ptCount1).yQZ, s2.xsectCLS(1).xQZ, s2.xsectCLS(1).yQZ, s2.xsectCLS(ptCount2).xQZ, s2.xsectCLS(ptCount2).yQZ, x5, y5, CalcRegardless, tolerance)

        Return ok2
    End Function

    Public Function LineIntersectPts(ByVal s1 As clsSection1, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByRef x5 As Double, ByRef y5 As Double, ByRef CalcRegardless As Boolean, Optional ByRef tolerance As Double = 0) As Boolean
        'x1 p1 line 
        'y1 
        'x2 p1 line
        'y2

        'x3 p2 line
        'y3
        'x4 p2 line
        'y4

        'x5 intersection point
        'y5

        Dim ptCount1 As Integer = s1.ptCount

        Dim ok2 As Boolean = LineIntersectPts(s1.xsectCLS(1).xQZ, s1.xsectCLS(1).yQZ, s1.xsectCLS(ptCount1).xQZ, s1.xsectCLS(ptCount1).yQZ, x3, y3, x4, y4, x5, y5, CalcRegardless, tolerance)

        Return ok2
    End Function

    Public Function LineIntersectPts(ByVal s1 As sectionTYPEQZ, ByVal s2 As sectionTYPEQZ, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double, ByVal y4 As Double, ByRef x5 As Double, ByRef y5 As Double, _
    ByRef CalcRegardless As Boolean, Optional ByRef tolerance As Double = 0) As Boolean
        'x1 p1 line 
        'y1 
        'x2 p1 line
        'y2

        'x3 p2 line
        'y3
        'x4 p2 line
        'y4

        'x5 intersection point
        'y5

        Dim ok2 As Boolean = LineIntersectPts(s1.xQZ, s1.yQZ, s2.xQZ, s2.yQZ, x3, y3, x4, y4, x5, y5, CalcRegardless, tolerance)

        Return ok2

    End Function

    ''' <summary>
    ''' Bounding boxes are rejected first, then a parametric test runs. dot1/det is the position
    ''' along the first segment and dot2/det the position along the second; both must lie in 0..1.
    ''' Tolerance is compared with these cross products, which are scaled by det, so it is not a
    ''' length.
    ''' </summary>
    Public Function LineIntersectPts(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double, ByRef x5 As Double, ByRef y5 As Double, _
    ByRef CalcRegardless As Boolean, Optional ByRef tolerance As Double = 0) As Boolean
        'x1 p1 line 
        'y1 
        'x2 p1 line
        'y2

        'x3 p2 line
        'y3
        'x4 p2 line
        'y4

        'x5 intersection point
        'y5

        Dim dx13 As Double
        Dim dx21 As Double
        Dim dx43 As Double

        Dim dy13 As Double
        Dim dy31 As Double
        Dim dy21 As Double
        Dim dy43 As Double
        Dim mdot1 As Double
        Dim mdot2 As Double
        Dim mdet As Double
        Dim dot1 As Double
        Dim dot2 As Double
        Dim det As Double
        Dim t As Double
        Dim xx5 As Double
        Dim yy5 As Double
        Dim xyMinMax(3) As Double 'x1 line 1, x2 line 1, x3 line 2, x4 line 2 
        Dim minmax1 As Double = 0.0
        Dim minmax2 As Double = 0.0


        dx21 = x2 - x1
        dx43 = x3 - x4
        If dx21 < 0.0 Then
            minmax1 = x2
            minmax2 = x1
        Else
            minmax1 = x1
            minmax2 = x2
        End If

        If dx43 > 0.0 Then
            If minmax2 < x4 Or x3 < minmax1 Then
                LineIntersectPts = False
                x5 = 0.0
                y5 = 0.0
                If CalcRegardless = False Then
                    Exit Function
                End If
            End If
        Else
            If minmax2 < x3 Or x4 < minmax1 Then
                ' On this rejection and the later ones, x5,y5 keep whatever the caller passed in.
                ' Only the first x test and the parallel case zero them.
                LineIntersectPts = False
                If CalcRegardless = False Then
                    Exit Function
                End If
            End If
        End If

        dy21 = y2 - y1
        dy43 = y3 - y4

        If dy21 < 0.0 Then
            minmax1 = y2
            minmax2 = y1
        Else
            minmax1 = y1
            minmax2 = y2
        End If

        If dy43 > 0.0 Then
            If minmax2 < y4 Or y3 < minmax1 Then
                LineIntersectPts = False
                If CalcRegardless = False Then
                    Exit Function
                End If
            End If
        Else
            If minmax2 < y3 Or y4 < minmax1 Then
                LineIntersectPts = False
                If CalcRegardless = False Then
                    Exit Function
                End If
            End If
        End If


        dx13 = x1 - x3
        dy31 = y1 - y3
        dot1 = dy43 * dx13 - dx43 * dy31      'cross product
        dot2 = dy21 * dx43 - dx21 * dy43      'cross product
        det = dot2
        ' Parallel or collinear lines always return False with x5,y5 = 0, whatever CalcRegardless
        ' is.
        If det = 0 Then
            LineIntersectPts = False
            x5 = 0.0
            y5 = 0.0
        Else
            If det > 0 Then
                If dot1 < -tolerance Or dot1 > det + tolerance Then
                    LineIntersectPts = False
                    If CalcRegardless = False Then
                        Exit Function
                    End If
                End If
            Else
                If dot1 > tolerance Or dot1 < det - tolerance Then
                    LineIntersectPts = False
                    If CalcRegardless = False Then
                        Exit Function
                    End If
                End If
            End If

            dot2 = dx21 * dy31 - dy21 * dx13
            If det > 0 Then
                If dot2 < -tolerance Or dot2 > det + tolerance Then
                    LineIntersectPts = False
                    If CalcRegardless = False Then
                        Exit Function
                    End If
                End If
            Else
                If dot2 > tolerance Or dot2 < det - tolerance Then
                    LineIntersectPts = False
                    If CalcRegardless = False Then
                        Exit Function
                    End If
                End If

            End If

            t = dot1 * dx21
            xx5 = x1 + t / det

            t = dot1 * dy21
            yy5 = y1 + t / det
            x5 = xx5
            y5 = yy5
            ' With CalcRegardless True, every earlier False is overwritten here. The return then
            ' only says the lines are not parallel, and x5,y5 hold the crossing of the extended
            ' lines.
            LineIntersectPts = True
        End If

    End Function

    Public Function distance(ByVal p1x As clsDataStorage, ByVal p1y As clsDataStorage, ByVal p2x As clsDataStorage, ByVal p2y As clsDataStorage)
        distance = distance(p1x.Value, p1y.Value, p2x.Value, p2y.Value)
    End Function

    Public Function distance(ByVal p1 As Point2d, ByVal p2 As Point2d) As Double
        Dim dx As Double
        Dim dy As Double
        Dim dSqr As Double

        dx = p2.X - p1.X
        dy = p2.Y - p1.Y
        dSqr = dx * dx + dy * dy
        If dSqr > 0.0 Then
            distance = Math.Sqrt(dSqr)
        Else
            distance = 0.0
        End If

    End Function
    Public Function distance(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim dx As Double
        Dim dy As Double
        Dim dSqr As Double

        dx = x2 - x1 + xAdj
        dy = y2 - y1 + xAdj
        dSqr = dx * dx + dy * dy
        If dSqr > 0.0 Then
            distance = Math.Sqrt(dSqr)
        Else
            distance = 0.0
        End If

    End Function

    Public Function mathangle(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double


        ' Turns a clockwise-from-north bearing into an anticlockwise-from-+X angle.
        mathangle = (3.14159265358979 / 2) - calcbearing(x1, y1, x2, y2)


        FixBearing(mathangle)
    End Function
    'calcbearing
    'Input:
    'Output:
    'Called by:      ?
    'Calls:
    Public Function calcbearing(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
        Dim dx As Double
        Dim dy As Double

        dx = x2 - x1
        dy = y2 - y1
        If dy = 0 Then
            ' dy = 0 would divide by zero. With the tiny substitute, due east comes out near π/2
            ' and due west near 3π/2, and coincident points give 0.
            dy = CDbl(0.000001)
        End If
        calcbearing = Math.Atan(dx / dy)
        'now determine the quadrant
        If (dx < 0) And (dy >= 0) Then
            calcbearing = calcbearing + CDbl(6.28318530717958)  'we are in quadrant Two
        End If
        If dy < 0 Then
            calcbearing = calcbearing + 3.14159265358979  'we are in quadrant Three
        End If
    End Function

    'sPBBandD
    'Calculates the coordinates of a point a certain distance from a start point along
    'a straight line of a known bearing.
    ''Input:     startPt - Point from which we start 
    '           bearing - BEarng at point
    '           distance
    'Output:    endPt - coordinates of calculated point
    'Calls:     -
    Public Sub sPBBandD(ByVal startPt As Point2d, ByRef bearing As Double, ByRef distance As Double, ByRef endPt As Point2d)

        Dim x As Double
        Dim y As Double

        ' Bearings are measured from north, so x takes the sine and y the cosine. Example: bearing
        ' π/2 with distance 10 from (0,0) reaches (10, ~0).
        x = startPt.X + distance * Math.Sin(bearing)
        y = startPt.Y + distance * Math.Cos(bearing)
        endPt = New Point2d(x, y)

    End Sub


    Public Sub sPBBandD(ByVal x1 As Double, ByVal y1 As Double, ByVal bearing As Double, ByVal distance As Double, ByRef x2 As Double, ByRef y2 As Double)

        x2 = x1 + distance * Math.Sin(bearing) + xAdj
        y2 = y1 + distance * Math.Cos(bearing) + xAdj
    End Sub

    Public Sub setMacro()

        Dim tempdouble As Double
    End Sub


    'inBetweenWithTolerance
    'Input:   value - number to be checked
    '         tolerance - double precision number(10.0#)
    'Output:  false if value outside input values and tolerance 
    '         true if value in input values and tolerance 
    'Called by:
    'Calls:  
    'Date:      09.03.03
    Public Function inBetweenWithTolerance(ByRef value As Double, ByRef v1 As Double, ByRef v2 As Double, ByRef tolerance As Double) As Boolean

        'if value outside input values and tolerance 
        If (value + tolerance) > v1 And (value - tolerance) < v2 Then
            inBetweenWithTolerance = True
        Else
            inBetweenWithTolerance = False
        End If

    End Function

    ''' <summary>
    ''' Expresses (x,y) relative to (GridX,GridY) in a frame that follows bearing. dX runs along the
    ''' bearing and dY across it, positive to the right. Example: bearing 0 with the point 1 unit
    ''' east gives dX ≈ 0, dY = 1.
    ''' </summary>
    Public Sub sPBUpAlong(ByRef bearing As Double, ByRef GridX As Double, ByRef GridY As Double, ByRef x As Double, ByRef y As Double, ByRef dX As Double, ByRef dY As Double)
        Dim tempvar As Double
        Dim tempBear As Double

        'Bearng the same as the bearing of Segment 5, SectPt 4 to GridX, GridY
        tempvar = CDbl(distance(GridX, GridY, x, y))
        tempBear = CDbl(fGetBearRad(GridX, GridY, x, y))
        tempBear = bearing - tempBear
        dX = tempvar * Math.Cos(tempBear) + xAdj
        dY = -tempvar * Math.Sin(tempBear)
    End Sub

    '+++ Check direction of road polyline based on points 1 and 2 and test point
    Public Function checkDirection(ByRef x1 As Double, ByRef y1 As Double, _
                               ByRef x2 As Double, ByRef y2 As Double, _
                               ByRef testX As Double, ByRef testY As Double) As String

        Dim dX As Double, dY As Double
        Dim dX1 As Double, dY1 As Double
        Dim det As Double

        dX = x2 - x1 + xAdj
        dY = y2 - y1
        dX1 = testX - x1
        dY1 = testY - y1

        ' det < 0 when the test point lies right of the direction x1,y1 → x2,y2, and that case is
        ' labelled "CCW". Collinear points (det = 0) give "CW".
        det = dX * dY1 - dY * dX1
        If det < 0 Then
            checkDirection = "CCW"
        Else
            checkDirection = "CW"
        End If

    End Function


    '/ Checks the direction of a polyline defined by the initial two points.
    ' Checks the direction of a polyline defined by (x1,y1), (x2, y2), ...
    ' where these two points define a section of the polyline known to define
    ' the direction of the rest of the polyline. In this case when only using
    ' a check of the first points, localName the third point (x3, y3), it is
    ' only possible to determine if the polyline is concave or convex, see
    ' attached sketch for details.
    'Input:   x1,y1,..."x2,x3,
    '         y3
    'Output:  true if  x1,y1,..."x2,x3,
    '         y3 vectors point in the same
    '         direction. false if x1,y1,..."x2,x3,
    '         y3 vectors point in the same
    '         direction
    'Called by:  poly
    'Calls:  -
    'Date:      0303           
    Public Function dirCheck(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double) As Boolean

        Dim dX As Double
        Dim dY As Double
        Dim dX1 As Double
        Dim dY1 As Double
        Dim det As Double

        'Localities
        'dX                        Test value
        'dY                        Test value
        'dX1                       Test value
        'dY1                       Test value
        'det                       Dither in direction criterion
        'x3                        Third value of Polyline X values
        'y3                        Third value of Polyline Y values

        'Start code 
        dX = x2 - x1 + xAdj
        dY = y2 - y1
        dX1 = x3 - x1
        dY1 = y3 - y1
        ' True only when (x3,y3) lies strictly right of the direction x1,y1 → x2,y2. Collinear
        ' points return False.
        det = dX * dY1 - dY * dX1
        'if Polyline convex, return false
        If det < 0 Then
            dirCheck = True
            Exit Function
        End If

        dirCheck = False

    End Function

    ''' <summary>
    ''' Only v4 is written: v1 - v2 when v6 &lt; v1, otherwise v1 + v2.
    ''' </summary>
    Public Sub sortData(ByRef v1 As Double, ByRef v2 As Double, ByRef v3 As Double, ByRef v4 As Double, ByRef v5 As Double, ByRef v6 As Double)

        Dim tempVar1 As Double
        Dim tempVar2 As Double
        Dim tempvar3 As Double
        Dim tempvar4 As Double

        tempVar1 = v1
        tempVar2 = v2
        tempvar3 = v3

        'sort out outwards or inwards
        If v6 < tempVar1 Then
            tempvar4 = tempVar1 - tempVar2
        Else
            tempvar4 = tempVar1 + tempVar2
        End If

        v4 = tempvar4

    End Sub


    'createLineEquation
    'Input:   x1,y1 - first chainage  x,y coordinates of upstream chainage point
    '         x2,y2 - second chainage x,y coordinates of downstream chainage point
    '
    'Output:  c,m - slope and "c" value for line. 
    '              c is the cut on the y axis 
    'Called by:
    'Calls:    -
    'Date:     03.03.03

    Public Sub createLineEquation(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByRef m As Double, ByRef c As Double)

        ' x1 must differ from x2. Double division by zero gives infinity or NaN, not an exception.
        m = (y1 - y2) / (x1 - x2)
        c = y1 - m * x1

    End Sub


    Public Sub RoadPtsInterpolate(ByRef P1X As Double, ByRef P1Y As Double, _
                                  ByRef P2X As Double, ByRef P2Y As Double, _
                                  ByRef Px As Double, ByRef Py As Double)

        Dim dX As Double, dY As Double

        'Check input values for null data
        If P1X < -1.0E+29 Then
            Py = -1.0E+30
            Exit Sub
        End If

        If P1Y < -1.0E+29 Then
            Py = -1.0E+30
            Exit Sub
        End If

        If P2X < -1.0E+29 Then
            Py = -1.0E+30
            Exit Sub
        End If

        If P2Y < -1.0E+29 Then
            Py = -1.0E+30
            Exit Sub
        End If

        '+++ make sure that the denominator is non zero
        dX = P2X - P1X
        dY = P2Y - P1Y
        ' Coincident x values return P1Y rather than dividing by zero.
        If dX = 0 Then
            Py = P1Y
            Exit Sub
        End If

        ' No clamping is done, so a Px outside P1X..P2X extrapolates. Example: (0,10), (10,20), Px
        ' = 2.5 gives 12.5.
        Py = P1Y + ((Px - P1X) * dY / dX)

    End Sub


    'RoadPtsInterpolate
    'calculate the level between two points or two
    'chainages based on the input parameters. You can use x or y or chainage values 
    'The function performs error checking based on values of the input x or chainage values 
    'to be used to make sure the x or chainage values are acceptable. 

    'If errors are found in the input of x or chainage value I set the returning 
    'level to -1.0E+30. This level is defined in the RCUT module file as Null data 
    'Input: Requires x, level, and code values for upstream and downstream points
    'Output: Level value for the  x or chainage values to be computed.
    'Required: Module RoadPtsinterpolate which does the computation of the level value.

    Public Function RoadPtsInterpolate(ByRef P1X As Double, ByRef P1Y As Double, ByRef P2X As Double, ByRef P2Y As Double, _
    ByRef Px As Double) As Double

        Dim py As Double

        RoadPtsInterpolate(P1X, P1Y, P2X, P2Y, Px, py)
        RoadPtsInterpolate = py

    End Function

    ''' <summary>
    ''' Uses the same bearing convention as calcbearing: clockwise from +Y, in 0..2π.
    ''' </summary>
    Public Function fGetBearRad(ByRef x1 As Double, _
                            ByRef y1 As Double, _
                            ByRef x2 As Double, _
                            ByRef y2 As Double) As Double

        Dim bearAlongSeg5 As Double
        Dim dx As Double, dy As Double

        'Bearng the same as the bearing of Segment 5, SectPt 4 to GridX, GridY
        dx = x2 - x1
        dy = y2 - y1
        If dy = 0 Then dy = 0.000001
        bearAlongSeg5 = Math.Atan(dx / dy)
        If dx < 0 And dy >= 0 Then
            bearAlongSeg5 = bearAlongSeg5 + 6.28318530717958
        End If
        If dy < 0 Then
            bearAlongSeg5 = bearAlongSeg5 + 3.14159265358979
        End If
        fGetBearRad = bearAlongSeg5

    End Function


    'Check if the bearing along segement 5, sect pt 4 is flipped 180 deg
    ''Input:     angle1, angle2 are bearings in radians
    'Output:    true is the angle is flipped by 180 degrees
    'then true. This is required for acRoadKerb module
    'Called by: acRoadKerb
    Public Function acAngleFlip(ByRef angle1 As Double, ByRef angle2 As Double) As Boolean


        ' With clockwise bearings this is True when the shorter turn from angle1 to angle2 goes
        ' anticlockwise. Example: angle1 = 0.1, angle2 = 6.2 gives True. Equal angles give False.
        If angle2 < angle1 Then
            If ((angle1 - angle2) < 3.14159265358979) Then           ''+++ check an angle quadrant change

                acAngleFlip = True
            Else
                acAngleFlip = False

            End If
        Else
            If ((angle2 - angle1) < 3.14159265358979) Then
                acAngleFlip = False

            Else

                acAngleFlip = True
            End If
        End If

    End Function

    Public Sub FdSwap(ByRef x1 As Double, ByRef x2 As Double)

        Dim tempvar As Double

        tempvar = x1
        x1 = x2
        x2 = tempvar

    End Sub

    Public Function min(ByRef x1 As Double, ByRef x2 As Double) As Double
        ' On a tie, x2 is returned.
        If x1 < x2 Then
            Return x1
        Else
            Return x2
        End If

    End Function

    Public Function max(ByRef x1 As Double, ByRef x2 As Double) As Double
        If x1 > x2 Then
            Return x1
        Else
            Return x2
        End If

    End Function

    Public Function checkContinuous(ByRef Value As Integer) As Boolean

        If Value = 1 Then
            checkContinuous = True
        Else
            checkContinuous = False
        End If

    End Function

    Public Function checkRealClose(ByRef X1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double,
                               ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double,
                               ByRef x5 As Double, ByRef Y5 As Double, ByRef tolerance As Double) As Boolean


        'If chainage values are close then return an average value for the 
        'connecting side slope levels
        If (Math.Abs(X1 - x3) < tolerance) And (Math.Abs(y1 - y3) < tolerance) Then
            checkRealClose = True
            x5 = X1
            Y5 = y1
            Exit Function

        End If

        If (Math.Abs(X1 - x4) < tolerance) And (Math.Abs(y1 - y4) < tolerance) Then
            checkRealClose = True
            x5 = X1
            Y5 = y1
            Exit Function

        End If

        If (Math.Abs(x2 - x3) < tolerance) And (Math.Abs(y2 - y3) < tolerance) Then
            checkRealClose = True
            x5 = x2
            Y5 = y2
            Exit Function

        End If

        If (Math.Abs(x2 - x4) < tolerance) And (Math.Abs(y2 - y4) < tolerance) Then
            checkRealClose = True
            x5 = x2
            Y5 = y2
            Exit Function

        End If

        checkRealClose = False
        x5 = CDbl(0.0)
        Y5 = CDbl(0.0)

    End Function

    ''' <summary>
    ''' The list must be sorted by ascending offset. Offsets outside the first and last return
    ''' False, and the first segment that contains the offset wins.
    ''' </summary>
    Public Function interpolateLevel(ByVal leftRightList As List(Of clsMerge0), ByVal offset As Double, ByRef level As Double) As Boolean
        If leftRightList.Count < 2 Then Return False

        If offset < leftRightList(0).offset Then Return False
        If offset > leftRightList(leftRightList.Count - 1).offset Then Return False

        For k As Integer = 0 To leftRightList.Count - 2
            If inBetweenWithTolerance(offset, leftRightList(k).offset, leftRightList(k + 1).offset, 0.001) Then
                RoadPtsInterpolate(leftRightList(k).offset, leftRightList(k).level, leftRightList(k + 1).offset, leftRightList(k + 1).level, offset, level)
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub computeLevel(ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, _
                          ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double, _
                          ByRef x3 As Double, ByRef y3 As Double, _
                          ByRef level As Double, Optional ByRef fnum As List(Of String) = Nothing)

        ' Interpolates on x when the x values differ, otherwise on y. When both points coincide in
        ' plan, it uses the mean level.
        If x1 <> x2 Then
            RoadPtsInterpolate(x1, z1, x2, z2, x3, level)
        ElseIf y1 <> y2 Then
            RoadPtsInterpolate(y1, z1, y2, z2, y3, level)
        Else
            level = CDbl((z1 + z2) / 2)
        End If
    End Sub

    Public Sub checkOK(ByRef Value As Integer)

        Value = 0


    End Sub
    

    Public Function TestPoint(ByRef K As Integer, ByRef deleteLink As Integer, ByRef lastDelFlag As Integer) As Boolean

        ' Returns False only when deleteLink = 1 and either K = 1 or lastDelFlag = 1.
        If K = 1 And deleteLink = 1 Then
            TestPoint = False
        ElseIf K = 1 And deleteLink = 0 Then
            TestPoint = True
        ElseIf deleteLink = 0 And lastDelFlag = 0 Then
            TestPoint = True
        ElseIf deleteLink = 0 And lastDelFlag = 1 Then
            TestPoint = True     'Point to be deleted
        ElseIf deleteLink = 1 And lastDelFlag = 0 Then
            TestPoint = True 'Point to be deleted
        ElseIf deleteLink = 1 And lastDelFlag = 1 Then
            TestPoint = False
        Else
            TestPoint = True
        End If

    End Function

    Public Function getChainage(ByRef Value As String) As Double

        ' Option Compare Text makes "u" match as well. Val reads only leading numeric text, so
        ' "12.5m" gives 12.5 and non-numeric text gives 0.
        If (Trim(Value) = "" Or Value = "U") Then
            getChainage = -1.0E+30
        Else
            getChainage = Val(Value)
        End If
    End Function
    'calcSlope
    'Input:   x1,y1\x2,y2 - coordinates of points required to find slope
    '                       of line
    'Output:  ceSlope of line
    'Called by:
    'Calls:

    Public Function calcSlope(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double

        ' A vertical line returns slope 0, not infinity.
        If x1 = x2 Then
            calcSlope = CDbl(0)
        Else

            calcSlope = (y2 - y1) / (x2 - x1)
        End If

        Exit Function

    End Function

    Public Function fPbFormat(ByVal value As Double, ByVal totalWidth As Integer, ByVal numdec As Integer) As String
        Dim newValue As String
        Dim strLen As Integer
        Dim pic As String

        ' A null level prints as blanks of the full width.
        If value < -1.0E+29 Then
            newValue = Space(totalWidth)
            fPbFormat = newValue
            Exit Function
        End If

        If numdec <= 0 Then       'Integer
            ' Math.Round rounds halves to even. An all-# picture prints nothing for zero, and this
            ' result is not padded to totalWidth.
            fPbFormat = Format(Math.Round(value), New String("#"c, totalWidth))
            Exit Function
        End If

        ' Example: width 10, numdec 3 gives the picture #####0.000, so 12.3456 becomes "
        ' 12.346". Longer results are never cut, so the output can exceed totalWidth.
        strLen = totalWidth - numdec - 2 '1 for the dot and one for the number 0
        If strLen <= 0 Then strLen = 2
        pic = New String("#"c, strLen) & "0." & New String("0"c, numdec)
        newValue = Format(value, pic)
        strLen = Len(newValue)
        If strLen < totalWidth Then
            newValue = New String(" "c, totalWidth - strLen) & newValue

        End If
        fPbFormat = newValue

    End Function

    Public Function fPbFormat(ByVal value As String, ByVal width As Integer, ByVal decimals As Integer) As String

        Dim newValue As String
        ' Left-aligns the text and cuts it to width; decimals is ignored.
        newValue = value & Space$(width)
        newValue = Left$(newValue, width)
        fPbFormat = newValue

    End Function


    Public Function fPbFormat(ByVal value As Short, ByVal totalWidth As Integer, ByVal decimals As Integer) As String
        Dim newValue As String
        Dim strLen As Integer
        ' The trailing 0 makes zero print as "0". The result is right-aligned and not truncated.
        newValue = Format(value, "#############0")
        strLen = Len(newValue)
        If strLen < totalWidth Then
            newValue = Space(totalWidth - strLen) & newValue

        End If
        fPbFormat = newValue
    End Function

    Public Function fPbFormat(ByVal value As Integer, ByVal totalWidth As Integer, ByVal decimals As Integer) As String
        Dim newValue As String
        Dim strLen As Integer
        newValue = Format(value, "#############0")
        strLen = Len(newValue)
        If strLen < totalWidth Then
            newValue = Space(totalWidth - strLen) & newValue

        End If
        fPbFormat = newValue

    End Function


    Public Function pipeBearingDirection(bear As Double) As String
        Dim cardinal As String
        ' bear is ByVal, so the caller's value is unchanged.
        bear = bear * 180 / 3.14159265358979

        Dim quadrant As Double = bear / 45

        ' CInt rounds to the nearest whole number, halves to even, so each label covers about
        ' ±22.5°. Example: 100° / 45 = 2.22, which gives E. Index 8 (near 360°), negative values
        ' and values past 382.5° all give N.
        Select Case CInt(quadrant)
            Case 0
                Return "N"
            Case 1
                Return "NE"
            Case 2
                Return "E"
            Case 3
                Return "SE"
            Case 4
                Return "S"
            Case 5
                Return "SW"
            Case 6
                Return "W"
            Case 7
                Return "NW"
            Case 8
                Return "N"
            Case Else
                Return "N"
        End Select

    End Function


End Class

''' <summary>
''' Holds two neighbouring cross-sections and the geometry used to find where a line crosses the
''' design strings between them. computeBoxMaxMin and then computeShiftMaxMin must both run before
''' checkLineIntersection, which reads the box, the rotation and the rotated end points they set.
''' </summary>
Public Class clsRoadMaxMinSections
    Public section1 As clsSection2
    Public section2 As clsSection2

    Public boxMaxMin As clsMaxMinVals
    Public rotatedMaxMin As clsMaxMinVals

    Public xOffset As Double
    Public yOffset As Double
    Public sinRot As Double
    Public cosRot As Double

    Public sectionsIntersect As Boolean
    Public intersectpt As clsXyzPoint

    Public deltas As clsXyzPoint

    ''' <summary>
    ''' Rotated end points of each section's design line, filled by shiftmaxmin and read by
    ''' returnSituation.
    ''' </summary>
    Private sect1Rot As rotatedvalue1
    Private sect2Rot As rotatedvalue1
    Private sect1Param As parametricLine
    Private sect2Param As parametricLine

    Private Class rotatedvalues0
        Public x As Double
        Public y As Double
    End Class
    Private Class rotatedvalue1
        Public left As rotatedvalues0
        Public CL As rotatedvalues0
        Public right As rotatedvalues0

        Public Sub New()
            left = New rotatedvalues0
            CL = New rotatedvalues0
            right = New rotatedvalues0
        End Sub
    End Class
    Private Enum endpointsituation
        inside = 1
        ignore = 2
        intersectwith1 = 3
        intersectwith2 = 4
    End Enum
    ''' <summary>
    ''' Keeps, for one end of the query line, the nearest string on each side of it.
    ''' </summary>
    Private Class endpointInterpolation
        Public left1 As sectionTYPEQZ
        Public left2 As sectionTYPEQZ
        Public leftoffset As Double = -1.0E+30
        Public right1 As sectionTYPEQZ
        Public right2 As sectionTYPEQZ

        Public rightadded As Boolean = False
        Public leftadded As Boolean = False

        ''' <summary>
        ''' The end point can only be interpolated when it has a string on both sides.
        ''' </summary>
        Public Function OKToUse() As Boolean
            If rightadded And leftadded Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' A non-negative offset goes to the right, and only the first such line is kept. A
        ''' negative offset goes to the left, and the one closest to zero wins. For example, -3
        ''' replaces -7, but -9 does not.
        ''' </summary>
        Public Sub addLine(p1 As sectionTYPEQZ, p2 As sectionTYPEQZ, offset As Double)
            If offset >= 0 Then
                'right
                If rightadded Then Exit Sub
                rightadded = True
                right1 = p1
                right2 = p2
            Else
                If offset > leftoffset Then
                    leftoffset = offset
                    left1 = p1
                    left2 = p2
                    leftadded = True
                End If
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Line through a section's first and last existing points, used to give a signed distance
    ''' along it.
    ''' </summary>
    Private Class parametricLine
        Private x1 As Double
        Private y1 As Double

        Private x2 As Double
        Private y2 As Double

        Private xc As Double
        Private yc As Double

        Public Sub addLine(tx1 As Double, ty1 As Double, tx2 As Double, ty2 As Double)
            x1 = tx1
            y1 = ty1
            x2 = tx2
            y2 = ty2

            xc = x2 - x1
            yc = y2 - y1
        End Sub

        ''' <summary>
        ''' The sign is +1 when the point lies ahead of the first point towards the second, and -1
        ''' when it lies behind. The y difference is used only when the line has no x extent.
        ''' </summary>
        Public Function returnOffsetSign(xp As Double, yp As Double) As Double
            If xc <> 0 Then
                Return Math.Sign((xp - x1) / xc)
            Else
                Return Math.Sign((yp - y1) / yc)
            End If
        End Function

    End Class
    ''' <summary>
    ''' Outlines the area between the two sections as a closed four-sided figure on the given layer.
    ''' </summary>
    Public Sub draw(objectcache As clsMyObjectCollection, layer As String)
        Dim sect As clsAutocadLine
        Dim X As Double
        Dim Y2 As Double
        Dim Y1 As Double

        Dim B As Integer
        Dim pts As New List(Of clsXyPoint)
        Dim thispt As clsXYpoint
        Dim count As Integer = section1.design.ptCount
        thispt = New clsXYpoint(section1.design.xsectCLS(1).xQZ, section1.design.xsectCLS(1).yQZ)
        pts.Add(thispt)
        thispt = New clsXYpoint(section1.design.xsectCLS(count).xQZ, section1.design.xsectCLS(count).yQZ)
        pts.Add(thispt)

        ' Section 2 is taken last-then-first so the corners run round the outline and the edges do
        ' not cross.
        count = section2.design.ptCount
        thispt = New clsXYpoint(section2.design.xsectCLS(count).xQZ, section2.design.xsectCLS(count).yQZ)
        pts.Add(thispt)

        thispt = New clsXYpoint(section2.design.xsectCLS(1).xQZ, section2.design.xsectCLS(1).yQZ)
        pts.Add(thispt)

        For A As Integer = 0 To 3
            B = A + 1
            ' Wraps to the first corner so the fourth edge closes the figure.
            If B > 3 Then B = 0
            sect = New clsAutocadLine(pts(A), pts(B))
            sect.lineLayer = layer
            objectcache.lines.Add(sect)
        Next A
    End Sub
    ''' <summary>
    ''' Sets the bounding box of both sections' design end points, and works out whether the
    ''' existing lines meet. It then rewrites the existing end coordinates from the centreline and
    ''' offsets.
    ''' </summary>
    Public Sub computeBoxMaxMin()
        '90-03-29  mx value incorrect if the lines intersect. Caused by error in computation of
        '           the difference between the angles that the sections bear
        '97-08-04  If the 2 sectiond do not intersect on the existing ground, we cannot use the intersection point
        '           to put on the maximum and minimum values. Hence a better way must be found to do this properly.
        '05-03-03  If the two sections are the same,
        '05-10-08 if they aren't the same but do not intersect then get the chainages of the average distance
        Dim count As Integer
        boxMaxMin = New clsMaxMinVals

        addmaxmin(section1)
        addmaxmin(section2)
        Dim X1 As Double
        Dim Y1 As Double
        intersectpt = New clsXyzPoint

        deltas = New clsXyzPoint

        fixBearing(section1.gch.bearingSquare)
        fixBearing(section2.gch.bearingSquare)

        ' Bearings within 0.0001 of each other are treated as parallel. There is then no meeting
        ' point, so a direction 1000 units along section 1 is stored instead.
        If Math.Abs(section1.gch.bearingSquare - section2.gch.bearingSquare) < 0.0001 Then
            sectionsIntersect = False
            deltas.x = section1.gch.sinSq * 1000#
            deltas.y = section1.gch.cosSq * 1000#
        Else
            If modPublics.myUtility.LineIntersectPts(section1.existing, section2.existing, X1, Y1, True, 0.0001) Then
                'we have a bona fide intersection existing so use that
                sectionsIntersect = True
                intersectpt.x = X1
                intersectpt.y = Y1
            Else
                'they intersect on the original string but not the existing string.
                'therefore no valid point will be in the existing side array
                sectionsIntersect = False
                'so we have to find some other deltas.

                deltas.x = section1.gch.sinSq * 1000#
                deltas.y = section1.gch.cosSq * 1000#

            End If
        End If

        ' The intersection test above used the existing end coordinates as they were held before
        ' addxy rewrites them here. The parametric lines are built from the rewritten values.
        sect1Param = New parametricLine
        sect2Param = New parametricLine

        count = section1.existing.ptCount
        addxy(section1.existing.xsectCLS(1), section1.gch.x, section1.gch.y, section1.gch.sinSq, section1.gch.cosSq)
        addxy(section1.existing.xsectCLS(count), section1.gch.x, section1.gch.y, section1.gch.sinSq, section1.gch.cosSq)
        sect1Param.addLine(section1.existing.xsectCLS(1).xQZ, section1.existing.xsectCLS(1).yQZ, section1.existing.xsectCLS(count).xQZ, section1.existing.xsectCLS(count).yQZ)

        count = section2.existing.ptCount
        addxy(section2.existing.xsectCLS(1), section2.gch.x, section2.gch.y, section2.gch.sinSq, section2.gch.cosSq)
        addxy(section2.existing.xsectCLS(count), section2.gch.x, section2.gch.y, section2.gch.sinSq, section2.gch.cosSq)
        sect2Param.addLine(section2.existing.xsectCLS(1).xQZ, section2.existing.xsectCLS(1).yQZ, section2.existing.xsectCLS(count).xQZ, section2.existing.xsectCLS(count).yQZ)

    End Sub
    ''' <summary>
    ''' Replaces the point's coordinates with the centreline point moved offsetQZ along the section
    ''' direction. For example, cx=100, cy=200, sinv=0.6, cosv=0.8 and offset -10 give x=94, y=192.
    ''' </summary>
    Public Sub addxy(sect As sectionTYPEQZ, cx As Double, cy As Double, sinv As Double, cosv As Double)
        'here we have the actual CL coordinates. a line is situated on the line and we wish to compute the actual XY value for the section width.

        sect.xQZ = cx + (sinv * sect.offsetQZ)
        sect.yQZ = cy + (cosv * sect.offsetQZ)
    End Sub
    ''' <summary>
    ''' Moves the origin to section 1's centreline and turns the plan by pi/2 minus its bearing.
    ''' With that angle, a point at CL + offset*(sin b, cos b) maps to (offset, 0), so section 1
    ''' lies on the rotated x axis.
    ''' </summary>
    Public Sub computeShiftMaxMin()
        xOffset = section1.gch.x
        yOffset = section1.gch.y
        Dim Bearing1 As Double
        Bearing1 = 1.570796326794895 - (section1.gch.bearingSquare)
        sinRot = Math.Sin(Bearing1)
        cosRot = Math.Cos(Bearing1)

        Dim X As Double
        Dim Y As Double

        sect1Rot = New rotatedvalue1
        sect2Rot = New rotatedvalue1

        rotateToH(section1.gch.x, section1.gch.y, X, Y)
        sect1Rot.CL.x = X
        sect1Rot.CL.y = Y

        rotateToH(section2.gch.x, section2.gch.y, X, Y)
        sect2Rot.CL.x = X
        sect2Rot.CL.y = Y

        rotatedMaxMin = New clsMaxMinVals

        shiftmaxmin(section1, sect1Rot)
        shiftmaxmin(section2, sect2Rot)
    End Sub
    ''' <summary>
    ''' For example, with bearing 0 the angle is pi/2, so a point 5 units north of the origin maps
    ''' to (5, 0) and one 5 units east maps to (0, -5).
    ''' </summary>
    Public Sub rotateToH(x As Double, y As Double, ByRef xrot As Double, ByRef yrot As Double)
        xrot = (x - xOffset) * cosRot + (y - yOffset) * sinRot
        yrot = (y - yOffset) * cosRot - (x - xOffset) * sinRot
    End Sub
    Private Sub addmaxmin(sect As clsSection2)
        Dim count As Integer
        boxMaxMin.maxminXX(sect.design.xsectCLS(1).xQZ)
        boxMaxMin.maxminYY(sect.design.xsectCLS(1).yQZ)
        count = sect.design.ptCount
        boxMaxMin.maxminXX(sect.design.xsectCLS(count).xQZ)
        boxMaxMin.maxminYY(sect.design.xsectCLS(count).yQZ)
    End Sub
    ''' <summary>
    ''' The first design point is stored as left and the last as right. Both widen the rotated
    ''' extents.
    ''' </summary>
    Private Sub shiftmaxmin(sect As clsSection2, storeratated As rotatedvalue1)
        Dim X As Double
        Dim Y As Double

        rotateToH(sect.design.xsectCLS(1).xQZ, sect.design.xsectCLS(1).yQZ, X, Y)
        rotatedMaxMin.maxminXX(X)
        rotatedMaxMin.maxminYY(Y)

        With storeratated.left
            .x = X
            .y = Y
        End With

        Dim count As Integer = sect.design.ptCount
        rotateToH(sect.design.xsectCLS(count).xQZ, sect.design.xsectCLS(count).yQZ, X, Y)

        With storeratated.right
            .x = X
            .y = Y
        End With

        rotatedMaxMin.maxminXX(X)
        rotatedMaxMin.maxminYY(Y)
    End Sub
    ''' <summary>
    ''' Finds the design string, running from section 1 to section 2, that passes nearest to the
    ''' point. Only strings that are present in both sections, flagged 1 on section 2 and untrimmed
    ''' on both are considered.
    ''' </summary>
    Public Function findClosest(x1 As Double, y1 As Double) As clsNearCodeLine
        'take a pair of X Y values and define whether these are closest to any coded point on the existing and design side of the road

        'start at the first point on the horizontal road.
        Dim stringno As Integer
        Dim distAlongX As Double
        Dim distToX As Double
        Dim offset As Double

        Dim testdist As Double = 1.0E+30
        Dim nearest As clsNearCodeLine = New clsNearCodeLine

        ' If no string qualifies, this large value is returned, and the points and chainages stay
        ' unset.
        nearest.offsetDistToPoint = 1.0E+30

        For ptnumber As Integer = 1 To section1.design.ptCount
            stringno = section1.design.xsectCLS(ptnumber).stringNumQZ
            If stringno <= UBound(section2.design.xStrings) Then
                If stringno <= UBound(section1.design.xStrings) Then
                    'these are opposites - I want those that are NOT coded template lines.
                    If section2.design.xStrings(stringno).sectionFlag = 1 Then
                        If Not (section1.design.xStrings(stringno).trimmed) Then
                            If Not section2.design.xStrings(stringno).trimmed Then
                                distAlongX = 0
                                qDistAlong(section1.design.xStrings(stringno).xQZ, section1.design.xStrings(stringno).yQZ, section2.design.xStrings(stringno).xQZ, section2.design.xStrings(stringno).yQZ, x1, y1, distAlongX, distToX, offset)
                                ' The point's foot must fall along the string between the two
                                ' sections, within 0.001.
                                If inBetweenWithTolerance(distToX, 0, distAlongX, 0.001) Then
                                    If Math.Abs(offset) < testdist Then
                                        testdist = Math.Abs(offset)
                                        nearest.offsetDistToPoint = offset
                                        nearest.pt1 = section1.design.xStrings(stringno)
                                        nearest.chainage1 = section1.gch.chainage
                                        nearest.pointChainage = section1.gch.chainage + distToX
                                        nearest.chainage2 = section2.gch.chainage
                                        nearest.code = section1.design.xsectCLS(ptnumber).desLabelQZ
                                        nearest.pt2 = section2.design.xStrings(stringno)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        findClosest = nearest
    End Function
    ''' <summary>
    ''' Returns the crossings of the line from (x1,y1) to (x2,y2) with the design strings, each with
    ''' an interpolated level. Offsets are measured along the line from its start and added to
    ''' startdistance. Returns Nothing when the line misses the box or the rotated extents.
    ''' </summary>
    Public Function checkLineIntersection(x1 As Double, y1 As Double, x2 As Double, y2 As Double, startdistance As Double) As List(Of sectionTYPEQZ)
        'this is substituted by finding the intersections which surround the
        'outside points as long as they are within the confines of the maximum and minimum booundaries.
        Dim xR1 As Double
        Dim yR1 As Double
        Dim xR2 As Double
        Dim yR2 As Double
        Dim newpoint As sectionTYPEQZ
        Dim stringno As Integer
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
        Dim level As Double
        Dim offSetPt As Double
        Dim oS1 As endpointsituation
        Dim OS2 As endpointsituation
        Dim endpt1 As endpointInterpolation
        Dim endpt2 As endpointInterpolation

        Dim count As Integer
        Dim t() As sectionTYPEQZ
        Dim n As Integer
        Dim i1 As Integer
        Dim addedpt As Boolean

        If Not (boxMaxMin.lineCrossesBoundingBox(x1, y1, x2, y2)) Then
            Return Nothing
        End If
        Dim distAlongX As Double
        Dim distToX As Double
        Dim newpoints01 As List(Of sectionTYPEQZ)

        rotateToH(x1, y1, xR1, yR1)
        rotateToH(x2, y2, xR2, yR2)

        'first check for a section being entirely on the X region.
        If Math.Abs(yR1) < 0.0001 And Math.Abs(yR2) < 0.0001 Then
            'both points are on the same direct line
            If xR1 > xR2 Then
                ' Puts the lower offset first for the copy.
                swapDouble(xR1, xR2)
            End If
            section1.design.CopySectionTwo(t, n, xR1, xR2, True)
            newpoints01 = New List(Of sectionTYPEQZ)
            For i1 = 1 To n
                newpoints01.Add(t(i1))
            Next
            Return newpoints01 'section 1 is wholly within section 2
        End If

        'here the minimum value is less than zero so have a go.
        If rotatedMaxMin.haveToIntersect(xR1, yR1, xR2, yR2) Then
            'we need to find all the intersections that are less than this
            oS1 = returnSituation(xR1, yR1)
            OS2 = returnSituation(xR2, yR2)
            newpoints01 = New List(Of sectionTYPEQZ)
            If oS1 = endpointsituation.inside Then
                endpt1 = New endpointInterpolation
            End If
            If OS2 = endpointsituation.inside Then
                endpt2 = New endpointInterpolation
            End If


            'We should produce an endpoint estimate but we have to set up a couple of really neat features to do this
            'The next is to find the point of intersection between two lines. There must be two lines and they intersect between the sections defined by section1 and section2.
            'the two lines have to be the lines defined by the sections.
            'the intersection is not defined as a chainage, so you will have to do a cqDistDirAlong, along the bearing of these line to get a chainage and then you will get a level at that point.
            'here we use the actual coordinates of the points intersection of the x sections and the line connecting the endpoints of the other lines
            'the level of the point is the average of the intersection levels
            'if this point is within the return polygon then add it to the variable length list.
            'the level will be selected always as the interpolated value
            addedpt = False
            For n = 1 To section1.design.ptCount
                stringno = section1.design.xsectCLS(n).stringNumQZ
                If stringno <= UBound(section2.design.xStrings) Then
                    If stringno <= UBound(section1.design.xStrings) Then
                        'these are opposites - I want those that are NOT coded template lines.
                        If section2.design.xStrings(stringno).sectionFlag = 1 Then
                            If Not (section1.design.xStrings(stringno).trimmed) Then
                                If Not (section2.design.xStrings(stringno).trimmed) Then
                                    If myUtility.LineIntersectPts(x1, y1, x2, y2, section1.design.xStrings(stringno).xQZ, section1.design.xStrings(stringno).yQZ, section2.design.xStrings(stringno).xQZ, section2.design.xStrings(stringno).yQZ, X, Y, False, 0.001) Then
                                        newpoint = New sectionTYPEQZ
                                        sectCheck(164) = 1
                                        newpoint.xQZ = X
                                        newpoint.yQZ = Y
                                        ' The distance from the line start, carried on from
                                        ' startdistance, so consecutive pieces give one running
                                        ' offset.
                                        newpoint.offsetQZ = myUtility.distance(x1, y1, X, Y) + startdistance
                                        newpoint.desLabelQZ = section1.design.xsectCLS(n).desLabelQZ
                                        newpoint.Plot = section1.design.xsectCLS(n).Plot

                                        myUtility.computeLevel(section1.design.xStrings(stringno).xQZ, section1.design.xStrings(stringno).yQZ, section1.design.xStrings(stringno).levelQZ, section2.design.xStrings(stringno).xQZ, section2.design.xStrings(stringno).yQZ, section2.design.xStrings(stringno).levelQZ, X, Y, level)
                                        newpoint.levelQZ = level

                                        newpoints01.Add(newpoint)
                                    End If
                                    ' An end inside the area collects its nearest string on each
                                    ' side. The negated distance decides the side.
                                    If oS1 = endpointsituation.inside Then
                                        lPerp(section1.design.xStrings(stringno).xQZ, section1.design.xStrings(stringno).yQZ, section2.design.xStrings(stringno).xQZ, section2.design.xStrings(stringno).yQZ, x1, y1, distToX)
                                        endpt1.addLine(section1.design.xStrings(stringno), section2.design.xStrings(stringno), -distToX)

                                    End If
                                    If OS2 = endpointsituation.inside Then
                                        lPerp(section1.design.xStrings(stringno).xQZ, section1.design.xStrings(stringno).yQZ, section2.design.xStrings(stringno).xQZ, section2.design.xStrings(stringno).yQZ, x2, y2, distToX)
                                        endpt2.addLine(section1.design.xStrings(stringno), section2.design.xStrings(stringno), -distToX)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            If oS1 = endpointsituation.inside Then
                If endpt1.OKToUse Then
                    ' The end gets a level only when lines through it meet both side strings.
                    ' Otherwise it is not added.
                    If interpolateLevelForEndpt(endpt1, x1, y1, level) Then
                        'insert into the list this endpoint estimate
                        newpoint = New sectionTYPEQZ
                        sectCheck(165) = 1
                        newpoint.xQZ = x1
                        newpoint.yQZ = y1
                        ' The start point sits at startdistance and the end point at the full
                        ' length past it.
                        newpoint.offsetQZ = startdistance
                        newpoint.desLabelQZ = "INTP"
                        newpoint.Plot = "N"
                        newpoint.levelQZ = level
                        newpoints01.Add(newpoint)
                        addedpt = True
                    End If
                End If
            End If
            If OS2 = endpointsituation.inside Then
                If endpt2.OKToUse Then
                    If interpolateLevelForEndpt(endpt2, x2, y2, level) Then

                        'add x2 y2 to the end of the list this endpoint estimate
                        newpoint = New sectionTYPEQZ
                        sectCheck(166) = 1
                        newpoint.xQZ = x2
                        newpoint.yQZ = y2
                        newpoint.offsetQZ = myUtility.distance(x1, y1, x2, y2) + startdistance
                        newpoint.desLabelQZ = "INTP"
                        newpoint.Plot = "N"
                        newpoint.levelQZ = level
                        newpoints01.Add(newpoint)
                        addedpt = True
                    End If
                End If
            End If
            ' An end lying outside across section 1 means the line crosses that section. The level
            ' is read from section 1's design at the crossing's offset.
            If oS1 = endpointsituation.intersectwith1 Or OS2 = endpointsituation.intersectwith1 Then
                If myUtility.LineIntersectPts(section1.existing, x1, y1, x2, y2, X, Y, True, 0.001) Then
                    ' The signed distance from the first existing point, plus that point's offset,
                    ' gives the crossing's offset on the section.
                    offSetPt = myUtility.distance(section1.existing.xsectCLS(1).xQZ, section1.existing.xsectCLS(1).yQZ, X, Y) * sect1Param.returnOffsetSign(X, Y)
                    offSetPt += section1.existing.xsectCLS(1).offsetQZ
                    If section1.design.FindLevelOnSectionWithTrim(offSetPt, level, i1) Then

                        newpoint = New sectionTYPEQZ
                        sectCheck(167) = 1
                        newpoint.xQZ = X
                        newpoint.yQZ = Y
                        newpoint.offsetQZ = myUtility.distance(x1, y1, X, Y) + startdistance
                        newpoint.desLabelQZ = "XINT"
                        newpoint.Plot = "N"
                        newpoint.levelQZ = level
                        newpoints01.Add(newpoint)
                        addedpt = True
                    End If
                End If
            End If
            If oS1 = endpointsituation.intersectwith2 Or OS2 = endpointsituation.intersectwith2 Then
                If myUtility.LineIntersectPts(section2.existing, x1, y1, x2, y2, X, Y, True, 0.001) Then
                    offSetPt = myUtility.distance(section2.existing.xsectCLS(1).xQZ, section2.existing.xsectCLS(1).yQZ, X, Y) * sect2Param.returnOffsetSign(X, Y)
                    offSetPt += section2.existing.xsectCLS(1).offsetQZ
                    If section2.design.FindLevelOnSectionWithTrim(offSetPt, level, i1) Then

                        newpoint = New sectionTYPEQZ
                        sectCheck(168) = 1
                        newpoint.xQZ = X
                        newpoint.yQZ = Y
                        newpoint.offsetQZ = myUtility.distance(x1, y1, X, Y) + startdistance
                        newpoint.desLabelQZ = "XINT"
                        newpoint.Plot = "N"
                        newpoint.levelQZ = level
                        newpoints01.Add(newpoint)
                        addedpt = True
                    End If
                End If
            End If

            ' Only appended end and section points can be out of place, so the list is sorted only
            ' when one was added.
            If addedpt Then
                newpoints01.Sort()
            End If

            Return newpoints01
        Else
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Draws a line from the point towards where the sections meet, or 1000 units along section 1
    ''' when they do not. It takes levels where that line cuts the nearest left and right strings,
    ''' then interpolates between them at the point. Returns False, leaving z5 unchanged, if either
    ''' cut fails.
    ''' </summary>
    Private Function interpolateLevelForEndpt(ByVal endInterp As endpointInterpolation, ByVal x1 As Double, ByVal y1 As Double, ByRef z5 As Double) As Boolean
        'To use this routine  you have to have a collection of sorted x sections and a corresponding set of lines which are
        'the bearing of the line of best fit
        'you also need to have the pair of lines which together build up a polygon around x1 y1
        'we can use the box as our guide to determine if we can extrapolate or not.

        Dim xIn As Double
        Dim yIn As Double
        Dim xLeft, yLeft, zLeft As Double
        Dim xRight, yRight, zRight As Double

        If sectionsIntersect Then
            xIn = intersectpt.x
            yIn = intersectpt.y
        Else
            xIn = x1 + deltas.x
            yIn = y1 + deltas.y
        End If

        'first we compute the two intersections using the end defined lines
        If myUtility.LineIntersectPts(endInterp.left1, endInterp.left2, x1, y1, xIn, yIn, xLeft, yLeft, True, 0.0001) Then
            'we have two intersection points
            'we have the height of these intersection points
            'this height is determined by rules that have how the intersection has to be computed.
            myUtility.computeLevel(endInterp.left1.xQZ, endInterp.left1.yQZ, endInterp.left1.levelQZ, endInterp.left2.xQZ, endInterp.left2.yQZ, endInterp.left2.levelQZ, xLeft, yLeft, zLeft)

            If myUtility.LineIntersectPts(endInterp.right1, endInterp.right2, x1, y1, xIn, yIn, xRight, yRight, True, 0.0001) Then
                myUtility.computeLevel(endInterp.right1.xQZ, endInterp.right1.yQZ, endInterp.right1.levelQZ, endInterp.right2.xQZ, endInterp.right2.yQZ, endInterp.right2.levelQZ, xRight, yRight, zRight)
                myUtility.computeLevel(xLeft, yLeft, zLeft, xRight, yRight, zRight, x1, y1, z5)
                interpolateLevelForEndpt = True
                Exit Function
            End If
        End If
        interpolateLevelForEndpt = False
    End Function
    ''' <summary>
    ''' Section 1 lies on the rotated x axis. A negative y puts the point behind it, so the line
    ''' crosses section 1.
    ''' </summary>
    Private Function returnSituation(rotatedx As Double, rotatedy As Double) As endpointsituation
        'the default situation applies

        returnSituation = endpointsituation.ignore

        Dim crossres1 As Double
        Dim crossres2 As Double

        If rotatedy < 0 Then
            returnSituation = endpointsituation.intersectwith1
        Else
            ' A negative result against section 2's left-to-right edge puts the point beyond
            ' section 2.
            crossres1 = CrossProdXY(sect2Rot.left.x, sect2Rot.left.y, sect2Rot.right.x, sect2Rot.right.y, rotatedx, rotatedy)
            If crossres1 < 0 Then
                returnSituation = endpointsituation.intersectwith2
            Else
                crossres1 = CrossProdXY(sect1Rot.left.x, sect1Rot.left.y, sect2Rot.left.x, sect2Rot.left.y, rotatedx, rotatedy)
                crossres2 = CrossProdXY(sect1Rot.right.x, sect1Rot.right.y, sect2Rot.right.x, sect2Rot.right.y, rotatedx, rotatedy)
                'they run anitclockwise
                If crossres1 >= 0 And crossres2 <= 0 Then
                    returnSituation = endpointsituation.inside
                End If
            End If
        End If
    End Function


End Class

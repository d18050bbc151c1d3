Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class clsMyAlignment
    Dim driveWay As Boolean
    Dim useEditFlag As Boolean
    Public dataFolder As String
    Public alignmentChainageReport1 As String
    Public alignmentCurveReport99 As String
    Public annotateChainageRange As clsAlignmentChainageRangeAnnotationCollection1
    Dim temporary As Boolean 'is this a temp alignment
    Dim savePath As String
    Dim alignDescription As String
    Dim startChainage As Double
    Dim ipCounter As Integer 'keep track of the IPs over time
    Dim alignmentHasBeenCopied As Boolean
    Public cboRoadColourList As String
    Public txtSAlignmentChainageFile As String
    Public annotationStyle As Integer
    Dim _gUID As String  'uniquely identifies this alignmnet in a drawing UID., used to join to chainage range annotation.
    Public dateTime As clsDateString
    Public alignSource As String   'description to record how the alignment had been created
    Public autocadEntity As String
    Dim oldAlignDescription As String  'track description changes
    Dim oldStartChainage As Double 'track start chainage changes
    Public isImported As Boolean
    Public isReadOnly As Boolean
    Public alignAnnotate_cc As clsAlignAnnotation_cc
    Dim geomlist As List(Of clsAlignmentGeometryPt)
    Dim LineC As Double
    Dim LineA As Double
    Dim LineB As Double
    Dim lineDist As Double
    Public alignAnnotationSet As DATfrmAlignAnnoChainagesRange
    Public XsectSpiral As Double
    Public XsectArc As Double
    Public XsectStraight As Double
    Dim lastChainage As Double
    Dim ExtraChainageCount As Integer
    Dim ExtraChainage() As ExtraChainageTYPE
    Public name As String
    Dim _alignID As Integer
    Public beingEdited As Boolean
    Public editAlignmentID As Integer
    Dim deleted As Boolean
    Dim oldHorizAlignIntPt() As HorizAlignIntPtTYP
    Dim oldHorizFullPt() As modStructFromRoads.AlignmentPtTYP
    Dim oldExpandPt() As modStructFromRoads.AlignmentPtTYP
    Dim oldExpandCount As Integer
    Dim HorizAlignIntPt() As HorizAlignIntPtTYP
    Dim horizFullPt() As modStructFromRoads.AlignmentPtTYP
    Dim expandPt() As modStructFromRoads.AlignmentPtTYP
    Dim notEditableXML As Boolean
    Dim expandCount As Integer
    Dim dCh() As TagALIGN
    Dim XMin As Double
    Dim YMin As Double
    Dim XMax As Double
    Dim YMax As Double
    Dim lowX As Double
    Dim highX As Double
    Dim lowY As Double
    Dim highY As Double
    Dim LastPos As Integer
    Dim lastSegPos As Integer
    ''' <summary>
    ''' This is π/2. It is added to Atan(-A / Sqrt(1 - A²)) to build an arccos from Atan.
    ''' </summary>
    Private Const RTAngle As Double = 1.570796326794895
    Private Const cPI As Double = 3.14159265358979
    Private Const c2PI As Double = 6.28318530717958
    Private Const cCIRCLE As Single = 360
    Private Const cCIRCLE_ON_2 As Single = 180
    Private Const DEG_SYM As String = "°"
    Private Const SYM_SEC As String = """"
    ''' <summary>
    ''' This is half an arc second expressed in degrees (0.5 / 3600 ≈ 0.000139, rounded up). It is
    ''' used when rounding degree values before they are split into °, ' and ".
    ''' </summary>
    Private Const gfHALF_SECOND As Double = 0.00014
    Private Const cTOLERANCE As Double = 0.00001
    Private Const cROUNDING As Double = 0.00005
    Private Const UndefInt As Integer = -32766
    ''' <summary>
    ''' UndefDbl marks "no value". Tests compare against TestDbl, an order of magnitude smaller,
    ''' rather than for equality, so any value below TestDbl reads as undefined.
    ''' </summary>
    Private Const UndefDbl As Double = -1.0E+30
    Private Const TestDbl As Double = -1.0E+29
    Private Const LargeNum As Double = 1.0E+30
    ''' <summary>
    ''' SmallNum is the general tolerance for coincident points, degenerate lines and tangency in
    ''' the routines below.
    ''' </summary>
    Private Const SmallNum As Double = 0.000001
    Private Const XsectTol As Double = 0.0005
    Dim displayErrorMessage As Boolean
    Dim TransitionInLength As Double
    Dim curveRadius As Double
    Dim TransitionOutLength As Double
    Dim curveArcLength As Double
    Dim inTangentLengthSpiral As Double
    Dim outTangentLengthSpiral As Double
    Dim majorIntersectionAngle As Double
    Dim giCurveHand As Integer
    Dim minorIntersectionAngle As Double
    Dim inSpiralAngle As Double
    Dim outSpiralAngle As Double
    Dim spiralK1 As Double
    Dim spiralK2 As Double
    Dim gdInTangentX As Double
    Dim gdInTangentY As Double
    Dim gdIntersectionX As Double
    Dim gdIntersectionY As Double
    Dim gdOutTangentX As Double
    Dim gdOutTangentY As Double
    Dim gdTangentBrgIN As Double
    Dim gdTangentBrgOUT As Double
    Public theFile As Integer
    Public pointLocType As String
    Public pointLocEntityNumber As Integer
    Public spiralIn As grassedAreas.clsSpiralParam
    Public spiralOut As grassedAreas.clsSpiralParam
    Public spiralCalcs As grassedAreas.clsSpiralCalc
    Public startLine As clsMyLine
    Public endLine As clsMyLine

    ' kernel32 is not there under Mono; Environment.TickCount is the same count.
    Private Shared Function GetTickCount() As Integer
        Return Environment.TickCount
    End Function

    Public Sub saveIPs(ByVal output As List(Of String))


        ' IPs are held from index 1. Index 0 of HorizAlignIntPt is never written out.
        Dim temp As Integer = UBound(Me.HorizAlignIntPt)
        For i As Integer = 1 To temp
            output.Add("IP|" & makeString(i))
        Next i

    End Sub

#Region "Simple Cartesian Geometry Routines"
    ''' <summary>
    ''' Returns how many intersection points of the line through (x1,y1)-(x2,y2) with the circle
    ''' centred (a,b), radius C, pass the iCheck test: 0, 1 or 2. When the count is 1, x3,y3 and
    ''' x4,y4 both hold that point, so callers may read either pair. Any iCheck other than 3 to 6
    ''' passes neither point and returns 0.
    ''' </summary>
    Public Function fPBLineCircleWithCheck(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef a As Double, ByRef b As Double, ByRef C As Double, ByRef iHand As Integer, ByRef startx As Double, ByRef starty As Double, ByRef endx As Double, ByRef endy As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double, ByRef iCheck As Integer) As Integer
        'returns 2 intersection points
        'iCheck = 3 ... just return the 2 points
        'iCheck = 4 ... make sure the two intersect points lie within the range.
        'iCheck = 5 ... make sure both intersect points lie within the arc
        'iCheck = 6 ... make sure the intersect points lie within the range and within the arc

        'x1 x-coordinate of start of line
        'y1 y-coordinate of start of line
        'x2 x-coordinate of end of line
        'y2 y-coordinate of end of line

        'find the intersect point of the circle and line
        Dim p1 As point, p2 As point, p3 As point, r2 As Double
        p1.X = x1 : p1.Y = y1 : p2.X = x2 : p2.Y = y2 : p3.X = a : p3.Y = b

        'make sure the line and circle intersect
        Dim bFlag As Boolean = LPerp(p1, p2, p3, r2)
        Dim minX As Double, maxX As Double, minY As Double, maxY As Double
        If bFlag = False Then
            fPBLineCircleWithCheck = 0
            Exit Function
        Else
            ' A line is taken to miss when its distance from the centre exceeds the radius by more
            ' than SmallNum. A near-tangent line is still kept.
            If (Math.Abs(r2) - SmallNum) > C Then
                fPBLineCircleWithCheck = 0
                Exit Function
            Else

                Select Case iCheck
                    Case 4, 6 'make sure the end of the second intersect point lies within the range
                        ' This is a bounding-box rejection. If the segment's x or y extent cannot
                        ' reach the circle's box (centre ± C, widened by SmallNum), there is no
                        ' hit. The minX..maxY values set here are reused by the range tests below,
                        ' so they are only valid for iCheck 4 and 6.
                        maxX = x1 : sdMaxComp(maxX, x2) : If maxX < (a - C - SmallNum) Then fPBLineCircleWithCheck = 0 : Exit Function
                        minX = x1 : sdMinComp(minX, x2) : If minX > (a + C + SmallNum) Then fPBLineCircleWithCheck = 0 : Exit Function
                        maxY = y1 : sdMaxComp(maxY, y2) : If maxY < (b - C - SmallNum) Then fPBLineCircleWithCheck = 0 : Exit Function
                        minY = y1 : sdMinComp(minY, y2) : If minY > (b + C + SmallNum) Then fPBLineCircleWithCheck = 0 : Exit Function
                    Case 5 'make sure the end of the second intersect point lies with the arc if defined
                    Case 3 'this is a dumy case
                    Case Else

                End Select

                ' A tangent within SmallNum is resolved to the foot of the perpendicular from the
                ' centre. Example: a line from (0,0) to (10,0) with centre (4,3) and radius 3
                ' gives dot 40, d 10, t 0.4, so the point is (4,0).
                If (Math.Abs(Math.Abs(r2) - C)) < SmallNum Then
                    'just one intersect point
                    Dim dot As Double = DotProd(p1, p2, p3)
                    Dim d As Double, dd As Double
                    d = fPBDist(x1, y1, x2, y2)
                    dd = dot / d
                    Dim t As Double = dd / d
                    x3 = x1 + (x2 - x1) * t
                    y3 = y1 + (y2 - y1) * t
                    x4 = x3
                    y4 = y3
                    fPBLineCircleWithCheck = 1
                Else
                    Dim bResult1 As Boolean = fPBLineCircle(x1, y1, x2, y2, a, b, C, x3, y3, x4, y4)
                    If bResult1 = False Then
                        fPBLineCircleWithCheck = 0
                        Exit Function
                    End If
                End If

                Dim p3Intersect As Boolean, p4Intersect As Boolean
                ' Case 5 tests the arc only, so points beyond the segment's ends still count. Case
                ' 3 accepts both points unchecked.
                Select Case iCheck
                    Case 6
                        'this routine is used for ip offset checks, as both points NEED to be on the arc,
                        '                       both should therefore be TRUE
                        If fPBPointInRange(minX, minY, maxX, maxY, x3, y3) Then
                            p3Intersect = True
                            If (fPBPointInArc(a, b, startx, starty, endx, endy, C, x3, y3, iHand)) Then
                            Else
                                p3Intersect = False
                            End If
                        Else
                            p3Intersect = False
                        End If
                        If fPBPointInRange(minX, minY, maxX, maxY, x4, y4) Then
                            p4Intersect = True
                            If (fPBPointInArc(a, b, startx, starty, endx, endy, C, x4, y4, iHand)) Then
                            Else
                                p4Intersect = False
                            End If
                        Else
                            p4Intersect = False
                        End If
                    Case 3
                        p3Intersect = True
                        p4Intersect = True
                    Case 4
                        If fPBPointInRange(minX, minY, maxX, maxY, x3, y3) Then
                            p3Intersect = True
                        Else
                            p3Intersect = False
                        End If
                        If fPBPointInRange(minX, minY, maxX, maxY, x4, y4) Then
                            p4Intersect = True
                        Else
                            p4Intersect = False
                        End If
                    Case 5
                        If fPBPointInArc(a, b, startx, starty, endx, endy, C, x3, y3, iHand) Then
                            p3Intersect = True
                        Else
                            p3Intersect = False
                        End If
                        If fPBPointInArc(a, b, startx, starty, endx, endy, C, x4, y4, iHand) Then
                            p4Intersect = True
                        Else
                            p4Intersect = False
                        End If
                End Select

                ' A single surviving point is copied into both output pairs. This keeps the "count
                ' 1 means both pairs equal" rule.
                If p3Intersect = False And p4Intersect = False Then
                    fPBLineCircleWithCheck = 0
                    Exit Function
                ElseIf p3Intersect = True And p4Intersect = False Then
                    x4 = x3
                    y4 = y3
                    fPBLineCircleWithCheck = 1
                ElseIf p3Intersect = False And p4Intersect = True Then
                    x3 = x4
                    y3 = y4
                    fPBLineCircleWithCheck = 1
                Else
                    ' Two accepted points closer than SmallNum are reported as one.
                    If Math.Abs(x3 - x4) < SmallNum And Math.Abs(y3 - y4) < SmallNum Then
                        fPBLineCircleWithCheck = 1
                    Else
                        fPBLineCircleWithCheck = 2
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' This wraps myUtility.lineCircleIntersect. A single hit is copied into both output pairs.
    ''' When there is no hit, the outputs are left unchanged.
    ''' </summary>
    Private Function fPBLineCircle(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef a As Double, ByRef b As Double, ByRef r As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double) As Boolean
        'X1 x-coordinate of start of line
        'Y1 y-coordinate of start of line
        'X2 x-coordinate of end of line
        'Y2 y-coordinate of end of line
        'a x-coordinate of circle centre
        'b y-coordinate of circle centre
        'r radius of circle
        'x3 x-coordinate of first intersection point
        'y3 y-coordinate of first intersection point
        'x4 x-coordinate of second intersection point
        'y4 y-coordinate of second intersection point

        Dim bFlag As Boolean
        Dim xyPtArray As New List(Of clsXYPoint)
        bFlag = myUtility.lineCircleIntersect(x1, y1, x2, y2, a, b, CDbl(r), xyPtArray)
        If bFlag = True Then
            If xyPtArray.Count = 1 Then
                x3 = xyPtArray(0).x : y3 = xyPtArray(0).y
                x4 = x3 : y4 = y3
            Else
                x3 = xyPtArray(0).x : y3 = xyPtArray(0).y
                x4 = xyPtArray(1).x : y4 = xyPtArray(1).y
            End If
            bFlag = True
        Else
            bFlag = False
        End If

        Return bFlag

    End Function

    ''' <summary>
    ''' The return code tells the caller which outputs are set. 1 means a vertical line within
    ''' cTOLERANCE, with m and C left unchanged. 2 means an exactly horizontal line, with m = 0 and
    ''' C = y1. 3 means y = m·x + C. Example: (0,1) to (2,5) gives m 2 and C 1.
    ''' </summary>
    Private Function fPBLineSlopeForm(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef m As Double, ByRef C As Double) As Integer
        'given two points ... work out the line slope and y int
        'X1 x-coordinate of start of line
        'Y1 y-coordinate of start of line
        'X2 x-coordinate of end of line
        'Y2 y-coordinate of end of line
        'm returned gradient
        'C returned constant (y int)
        Dim deltaX As Double, deltaY As Double
        deltaX = Math.Abs(x2 - x1)
        If deltaX <= cTOLERANCE Then
            fPBLineSlopeForm = 1 'vertical line, x1 = x2
        Else
            deltaY = y2 - y1
            If deltaY = 0 Then
                fPBLineSlopeForm = 2  'y1 = y2, special case, grad = 0
                m = 0 : C = y1
            Else
                m = deltaY / (x2 - x1)
                C = y1 - m * x1
                fPBLineSlopeForm = 3  'normal case
            End If
        End If
    End Function

    ''' <summary>
    ''' With D exactly 0 it is not square-rooted and stays 0, so both roots equal -b/2a. "x1 larger"
    ''' holds only for positive a. a must be non-zero, since the roots divide by 2a. Example: a 1, b
    ''' -3, C 2 gives D 1, so x1 is 2 and x2 is 1.
    ''' </summary>
    Private Function fPBSolveQuad(ByRef a As Double, ByRef b As Double, ByRef C As Double, ByRef x1 As Double, ByRef x2 As Double) As Boolean
        'this calculates the solution of a Quadratic equation ax2 + bx + c = 0
        ' where a, b and c are REAL constants and a, b and c are not all 0
        'if success, returns true.... if false... no sol.
        'x1 is the larger root of the two solutions (if they exist), x2 is the smaller
        Dim D As Double
        D = b * b - 4 * a * C
        If D < 0 Then
            fPBSolveQuad = False
            Exit Function
        ElseIf D > 0 Then
            D = Math.Sqrt(D)
        End If
        Dim a2 As Double
        a2 = 2 * a
        x1 = (-b + D) / (a2)
        x2 = (-b - D) / (a2)
        fPBSolveQuad = True
    End Function

    ''' <summary>
    ''' The point is found at the given bearing (radians, clockwise from +Y) and distance from
    ''' (x1,y1). Example: bearing π/2, distance 10 from (0,0) gives (10,0).
    ''' </summary>
    Private Sub sPBBandD(ByRef x1 As Double, ByRef y1 As Double, ByRef Bearing As Double, ByRef distance As Double, ByRef x2 As Double, ByRef y2 As Double)
        'Bearing as double in radians
        x2 = x1 + distance * Math.Sin(Bearing)
        y2 = y1 + distance * Math.Cos(Bearing)
    End Sub

    ''' <summary>
    ''' Both ends are pushed outward by 0.0001 along the line, so a crossing that falls exactly on
    ''' an end still registers in an intersection test. Near-vertical and near-horizontal lines move
    ''' only along their main axis.
    ''' </summary>
    Private Sub sPBExtendaLine(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
        'extend a line very slightly
        Dim dx As Double, dy As Double
        dx = x2 - x1 : dy = y2 - y1
        If Math.Abs(dx) < SmallNum Then
            If dy > 0 Then
                y2 = y2 + 0.0001 : y1 = y1 - 0.0001
            Else
                y2 = y2 - 0.0001 : y1 = y1 + 0.0001
            End If
            Exit Sub
        End If
        If Math.Abs(dy) < SmallNum Then
            If dx > 0 Then
                x2 = x2 + 0.0001 : x1 = x1 - 0.0001
            Else
                x2 = x2 - 0.0001 : x1 = x1 + 0.0001
            End If
            Exit Sub
        End If
        Dim d As Double, r As Double
        d = Math.Sqrt(dx * dx + dy * dy)
        ' Scaling by 0.0001 / length keeps the extension 0.0001 long whatever the segment length.
        ' Example: (0,0) to (3,4) gives d 5 and r 0.00002, so each end moves by (0.00006,
        ' 0.00008).
        r = 0.0001 / d
        x2 = x2 + dx * r
        x1 = x1 - dx * r
        y2 = y2 + dy * r
        y1 = y1 - dy * r
    End Sub

    Private Function fPBDist(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
        'simple coordinate distance calc
        'X1 x-coordinate of start of line
        'Y1 y-coordinate of start of line
        'X2 x-coordinate of end of line
        'Y2 y-coordinate of end of line
        Dim deltaX As Double, deltaY As Double, d2 As Double
        deltaX = (x2 - x1)
        deltaY = (y2 - y1)
        d2 = deltaX * deltaX + deltaY * deltaY
        ' Coincident points return exactly 0.
        If d2 > 0 Then
            d2 = Math.Sqrt(d2)
        Else
            d2 = 0
        End If
        fPBDist = d2
    End Function

    ''' <summary>
    ''' The normal used is (dy, -dx) of p1→p2, so dist is positive when p3 lies to the right of the
    ''' direction p1→p2. Example: p1 (0,0), p2 (0,1), p3 (1,0) gives dist 1.
    ''' </summary>
    Private Function LPerp(ByRef p1 As point, ByRef p2 As point, ByRef p3 As point, ByRef dist As Double) As Boolean
        'Parameters
        'p1 - 1st point on Line, p2-2nd point on Line,p3-point
        'Returns signed distance of p3 from Line
        ' Perpendicular distance from the Point P3 to the Line
        '           ' Through p1 and p2
        'Return value: True if the perpendicular distance exists (a signed value in dist).
        'Returns False with dist = 0 if a division by 0 would have been done
        Dim d2 As Double
        Dim dPx As Double : Dim dPy As Double : Dim dp3 As Double

        ' Both checks below reject a degenerate line before dividing by the length. The second
        ' uses the squared length against SmallNum.
        dPx = p2.y - p1.y : dPy = -(p2.x - p1.x)
        If Math.Abs(dPx) < SmallNum And Math.Abs(dPy) < SmallNum Then
            dist = 0 : Return False
        End If

        dp3 = -(dPx * p1.x + dPy * p1.y)
        d2 = dPx * dPx + dPy * dPy
        If d2 < SmallNum Then dist = 0 : Return False
        'works out dist of p3 from line

        dist = (p3.x * dPx + p3.y * dPy + dp3) / Math.Sqrt(d2)
        Return True

    End Function

    ''' <summary>
    ''' Despite the local names, this is (p2-p1)·(p3-p1). Example: p1 (0,0), p2 (10,0), p3 (4,3)
    ''' gives 40. Dividing by |p2-p1| gives the distance of p3's projection along the line from p1.
    ''' </summary>
    Private Function DotProd(ByRef p1 As point, ByRef p2 As point, ByRef p3 As point) As Double
        'DotProduct between p2-p1 and p3-p1
        'Parameters
        'p1-start Point of vector 1, 'p2-end Point of vector1  'p3-end point of vector 2
        'Returvalue:Returns the Dot Product of the vectors defined by the points p1, p2 and 3
        'The points p1 and p2 and p3 have X and Y coords

        Dim x1 As Double : Dim y2 As Double : Dim y3 As Double
        x1 = p2.x - p1.x : y2 = p2.y - p1.y
        y3 = p3.x - p1.x : Dim x3 As Double = p3.y - p1.y
        Return (x1 * y3 + y2 * x3)
    End Function

    ''' <summary>
    ''' The result is positive when p3 lies to the right of p1→p2, the same sign convention as
    ''' LPerp. Example: p1 (0,0), p2 (0,1), p3 (1,0) gives 1.
    ''' </summary>
    Private Function CrossProd(ByRef p1 As point, ByRef p2 As point, ByRef p3 As point) As Double
        'Cross product between p1-p2 and p3-p1. The vectors lie in the
        'X,Y plane so the X,Y values of their cross product should be zero
        'Parameters p1-start point of line vector, p2-end point of vector 1)
        'p3 end point of 2nd vector
        'Return value:Returns the Cross Product of the vectors defined by the points p1, p2 and p3

        Dim x1 As Double : Dim y2 As Double
        Dim x3 As Double : Dim y3 As Double
        x1 = p2.x - p1.x : y2 = p2.y - p1.y
        x3 = p3.x - p1.x : y3 = p3.y - p1.y
        Return (x3 * y2 - x1 * y3)
    End Function
#End Region

#Region "spiral routines not Used"
    Private Sub sPBDrawSpiral(ByRef spiral As modStructFromRoads.AlignmentPtTYP, ByRef dDrawLen As Double)
        'puts in points every dDrawLen along the spiral length
        'assumes PNESW coordinate system
        'spiral is name of spiral
        'dDrawLen is dist along the calculated spiral at which to draw the points
        'Start and end of the spiral are calculated.
        Dim xm As Double, ym As Double, chainAlong As Double
        Dim xIndent As Double, yIndent As Double
        Dim previousXcoord As Double, previousYcoord As Double
        Dim bUseLocalCoords As Boolean

        If spiral.CurveInSpiral > 0.01 Then
            chainAlong = 0
            xm = spiral.InTanX
            ym = spiral.InTanY
            Do While chainAlong <= spiral.CurveInSpiral
                chainAlong = chainAlong + dDrawLen
                bUseLocalCoords = True
                calcSpiralXY(chainAlong, spiral.CurveInSpiral, spiral.curveRadius, spiral.InTanX, spiral.InTanY, spiral.InBearing, spiral.iHand, xIndent, yIndent, previousXcoord, previousYcoord, bUseLocalCoords)
                'make the incremental changes
                xm = xIndent : ym = yIndent
            Loop
        End If

        If spiral.CurveOutSpiral > 0.01 Then
            chainAlong = 0
            xm = spiral.OutTanX
            ym = spiral.OutTanY
            Do While chainAlong <= spiral.CurveOutSpiral
                chainAlong = chainAlong + dDrawLen
                bUseLocalCoords = False
                calcSpiralXY(chainAlong, spiral.CurveOutSpiral, spiral.curveRadius, spiral.OutTanX, spiral.OutTanY, spiral.OutBearing, spiral.iHand, xIndent, yIndent, previousXcoord, previousYcoord, bUseLocalCoords)
                'make the incremental changes
                xm = xIndent : ym = yIndent
            Loop
        End If

    End Sub
#End Region

#Region "alignment offset and intersection checks"
    Public Function getNumIps() As Integer
        Return ipCount()
    End Function

    Public Function sPBCheckOffsetsNOTUSED(ByRef X As Double, ByRef Y As Double, ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        'return the chainage and offset of a given co ord
        'test whether a coordinate pair is
        '            within a circular arc, if not ....
        '            on a line between 2 pts

        Dim pj As point, pa As point, pb As point, pc As point, A As Double, d0 As Double, d1 As Double, da As Double, db As Double, d2 As Double
        Dim theOff As Double, theChai As Double, spiralType As Double, theCurveRad As Double, theY1 As Double, theta As Double
        Dim transOK As Boolean
        Dim t As String = ""
        Dim minAbsOffset As Double
        Dim iFlag As Integer, i As Integer

        minAbsOffset = LargeNum 'offset all lines and circles to find the correct one
        theOffset = LargeNum
        theChain = UndefDbl
        theOffset = UndefDbl

        transOK = True 'find the chain on the line/curve or on both/either

        For i = 1 To UBound(horizFullPt)
            'pts on line between chains
            If i = UBound(horizFullPt) Then
                pb.X = horizFullPt(i - 1).OutTanX : pb.Y = horizFullPt(i - 1).OutTanY
                pc.X = horizFullPt(i).IpX : pc.Y = horizFullPt(i).IpY
                pa.X = X : pa.Y = Y

                If Math.Abs(pa.X - pb.X) <= SmallNum And Math.Abs(pa.Y - pb.Y) <= SmallNum Then
                    theOffset = 0 : theChain = horizFullPt(i - 1).EndChainage : Return transOK
                End If
                If Math.Abs(pa.X - pc.X) <= SmallNum And Math.Abs(pa.Y - pc.Y) <= SmallNum Then
                    theOffset = 0 : theChain = horizFullPt(i).EndChainage : Return transOK
                End If

                d1 = fPBDist(pb.X, pb.Y, pc.X, pc.Y) 'tangent length
                da = fPBDist(pb.X, pb.Y, X, Y) 'dist from prev tan pt
                d0 = DotProd(pb, pc, pa)
                If d0 < -SmallNum Then Continue For
                db = d0 / d1 'distance along tangent length
                If db <= d1 Then
                    If LPerp(pb, pc, pa, d2) Then
                        If Math.Abs(d2) < minAbsOffset Then
                            minAbsOffset = Math.Abs(d2)
                            theOffset = d2 : theChain = horizFullPt(i - 1).EndChainage + db
                            Continue For
                        End If
                    End If
                End If
                If Math.Abs(db - d1) < SmallNum Then
                    If LPerp(pb, pc, pa, d2) Then
                        If Math.Abs(d2) < minAbsOffset Then
                            theOffset = d2
                            minAbsOffset = Math.Abs(d2)
                            theChain = horizFullPt(i).EndChainage
                            Continue For
                        End If
                    End If
                End If
                If Math.Abs(db) < SmallNum Then
                    If LPerp(pb, pc, pa, d2) Then
                        If Math.Abs(d2) < minAbsOffset Then
                            minAbsOffset = Math.Abs(d2)
                            theOffset = d2
                            theChain = horizFullPt(i - 1).EndChainage
                        End If
                    End If
                End If
            ElseIf i <> UBound(horizFullPt) - 1 Then
                'pts on line between chainages
                pb.X = horizFullPt(i).OutTanX : pb.Y = horizFullPt(i).OutTanY
                pc.X = horizFullPt(i + 1).InTanX : pc.Y = horizFullPt(i + 1).InTanY
                pa.X = X : pa.Y = Y
                If Math.Abs(pa.X - pb.X) <= SmallNum And Math.Abs(pa.Y - pb.Y) <= SmallNum Then
                    theOffset = 0 : theChain = horizFullPt(i).EndChainage : Return transOK
                End If
                If Math.Abs(pa.X - pc.X) <= SmallNum And Math.Abs(pa.Y - pc.Y) <= SmallNum Then
                    theOffset = 0 : theChain = horizFullPt(i + 1).startChainage : Return transOK
                End If
                d1 = fPBDist(pb.X, pb.Y, pc.X, pc.Y) 'tangent length
                da = fPBDist(pb.X, pb.Y, X, Y) 'dist from prev tan pt
                d0 = DotProd(pb, pc, pa)
                If d0 / d1 < -SmallNum Then Continue For
                db = d0 / d1 'distance along tangent length
                If db <= d1 Then
                    If LPerp(pb, pc, pa, d2) Then
                        If Math.Abs(d2) < minAbsOffset Then
                            minAbsOffset = Math.Abs(d2)
                            theOffset = d2 : theChain = horizFullPt(i).EndChainage + db
                            Continue For
                        End If
                    End If
                End If
                If Math.Abs(db - d1) < SmallNum Then
                    If LPerp(pb, pc, pa, d2) Then
                        If Math.Abs(d2) < minAbsOffset Then
                            minAbsOffset = Math.Abs(d2)
                            theOffset = d2
                            theChain = horizFullPt(i).EndChainage + db
                            Continue For
                        End If
                    End If
                End If
                If Math.Abs(db) < SmallNum Then
                    If LPerp(pb, pc, pa, d2) Then
                        If Math.Abs(d2) < minAbsOffset Then
                            minAbsOffset = Math.Abs(d2)
                            theOffset = d2
                            theChain = horizFullPt(i).EndChainage + db
                        End If
                    End If
                End If
            End If
        Next

        'circular curve check
        For i = 2 To UBound(horizFullPt) - 1 'since IP 1 and Last is not a curve
            If horizFullPt(i).curveRadius < SmallNum Then Continue For
            pj.X = horizFullPt(i).CurveCentrex : pj.Y = horizFullPt(i).CurveCentreY
            pb.X = horizFullPt(i).StartCveX : pb.Y = horizFullPt(i).StartCveY
            pc.X = horizFullPt(i).EndCveX : pc.Y = horizFullPt(i).EndCveY
            pa.X = X : pa.Y = Y

            If Not fPBPointInArc(pj.X, pj.Y, pb.X, pb.Y, pc.X, pc.Y, horizFullPt(i).curveRadius, X, Y, horizFullPt(i).iHand) Then
                Continue For
            End If
            d1 = fPBDist(pj.X, pj.Y, pa.X, pa.Y)
            d0 = DotProd(pj, pb, pa)
            A = d0 / (d1 * horizFullPt(i).curveRadius)
            If A >= 1 Then
                theta = 0
            ElseIf A <= -1 Then
                theta = cPI
            Else
                theta = Math.Atan(-A / Math.Sqrt(-A * A + 1)) + RTAngle
            End If

            If d1 > SmallNum Then
                theChai = horizFullPt(i).startcurveChainage + horizFullPt(i).curveRadius * theta
            Else 'the point is the startpoint
                theChai = horizFullPt(i).startcurveChainage
            End If

            If horizFullPt(i).iHand > 0 Then
                theOff = horizFullPt(i).curveRadius - d1
            Else
                theOff = d1 - horizFullPt(i).curveRadius
            End If

            If Math.Abs(theOff) < minAbsOffset Then
                minAbsOffset = Math.Abs(theOff)
                theOffset = theOff
                theChain = theChai
            End If
        Next
        'now do the spirals
        sSpiralOffsetOLD(X, Y, minAbsOffset, theOffset, theChain, theY1, spiralType, theCurveRad, t, iFlag)

        If theChain < TestDbl Then transOK = False
        Return transOK

    End Function
    Public Function sPBCheckIntersectNOTUSED(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef xInter As Double, ByRef yInter As Double, ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        'probably return the chainage and offset of a given co ord
        'test whether a coordinate pair is
        '            within a circular arc, if not ....
        '            on a line between 2 pts

        Dim i As Integer
        Dim pj, pb, pc As point, A, d0, d1, d2 As Double
        Dim theCurveRad, theta As Double
        Dim d2o As Double
        Dim minAbsOffset As Double
        Dim iCheck, num As Integer
        Dim appendString As String = ""
        Dim xSpiral, ySpiral As Double
        Dim transOK As Boolean
        Dim ichk As Integer
        transOK = False
        Dim intP2 As point
        Dim intPt, intPt2 As point
        Dim car1, car2, p2, p3 As point
        car1.X = x1 : car1.Y = y1
        minAbsOffset = LargeNum 'offset all lines and circles to find the correct one
        theOffset = LargeNum
        p2.X = x2 : p2.Y = y2 : p3.X = x3 : p3.Y = y3

        For i = 1 To UBound(horizFullPt) - 1
            pb.X = horizFullPt(i).OutTanX : pb.Y = horizFullPt(i).OutTanY
            pc.X = horizFullPt(i + 1).InTanX : pc.Y = horizFullPt(i + 1).InTanY
            sPBExtendaLine(pb.X, pb.Y, pc.X, pc.Y)
            Dim bl As Boolean = False
            If LineIntersect(p2, p3, pb, pc, intPt, bl) = 0 Then
                pb.X = horizFullPt(i).OutTanX : pb.Y = horizFullPt(i).OutTanY

                d2 = horizFullPt(i).EndChainage + fPBDist(pb.X, pb.Y, intPt.X, intPt.Y) 'chainage of the intersect point
                d2o = checkOffsetSide(car1.X, car1.Y, p2.X, p2.Y, p3.X, p3.Y, intPt.X, intPt.Y)
                If Math.Abs(d2o) < minAbsOffset Then
                    minAbsOffset = Math.Abs(d2o)
                    theOffset = d2o
                    theChain = d2
                    intP2 = intPt
                End If
            End If

        Next

        For i = 2 To UBound(horizFullPt) - 1 'since IP 1 and Last is not a curve
            'curve
            If horizFullPt(i).curveRadius < SmallNum Then Continue For
            pj.X = horizFullPt(i).CurveCentrex : pj.Y = horizFullPt(i).CurveCentreY
            pb.X = horizFullPt(i).StartCveX : pb.Y = horizFullPt(i).StartCveY
            pc.X = horizFullPt(i).EndCveX : pc.Y = horizFullPt(i).EndCveY
            'need to lie within curve range
            With horizFullPt(i)
                iCheck = 6
                num = fPBLineCircleWithCheck(p2.X, p2.Y, p3.X, p3.Y, pj.X, pj.Y, .curveRadius, .iHand, .StartCveX, .StartCveY, .EndCveX, .EndCveY, intPt.X, intPt.Y, intPt2.X, intPt2.Y, iCheck)
            End With

            If num >= 1 Then 'one of them is on the circle
                car2.X = intPt.X : car2.Y = intPt.Y
                d1 = fPBDist(pj.X, pj.Y, car2.X, car2.Y)
                d0 = DotProd(pj, pb, car2)
                A = d0 / (d1 * horizFullPt(i).curveRadius)
                If A >= 1 Then
                    theta = 0
                ElseIf A <= -1 Then
                    theta = cPI
                Else
                    theta = Math.Atan(-A / Math.Sqrt(-A * A + 1)) + RTAngle
                End If
                If d1 > SmallNum Then
                    d2 = horizFullPt(i).startcurveChainage + horizFullPt(i).curveRadius * theta
                Else 'the point is the startpoint
                    d2 = horizFullPt(i).startcurveChainage
                End If

                d2o = checkOffsetSide(car1.X, car1.Y, p2.X, p2.Y, p3.X, p3.Y, intPt.X, intPt.Y)
                If Math.Abs(d2o) < minAbsOffset Then
                    minAbsOffset = Math.Abs(d2o)
                    theOffset = d2o
                    theChain = d2
                    intP2 = intPt
                End If
            End If

            If num = 2 Then 'then there are two of 'em
                car2.X = intPt2.X : car2.Y = intPt2.Y
                d1 = fPBDist(pj.X, pj.Y, car2.X, car2.Y)
                d0 = DotProd(pj, pb, car2)
                A = d0 / (d1 * horizFullPt(i).curveRadius)
                If A >= 1 Then
                    theta = 0
                ElseIf A <= -1 Then
                    theta = cPI
                Else
                    theta = Math.Atan(-A / Math.Sqrt(-A * A + 1)) + RTAngle
                End If
                If d1 > SmallNum Then
                    d2 = horizFullPt(i).startcurveChainage + horizFullPt(i).curveRadius * theta
                Else 'the point is the startpoint
                    d2 = horizFullPt(i).startcurveChainage
                End If

                d2o = checkOffsetSide(car1.X, car1.Y, p2.X, p2.Y, p3.X, p3.Y, intPt2.X, intPt2.Y)
                If Math.Abs(d2o) < minAbsOffset Then
                    minAbsOffset = Math.Abs(d2o)
                    theOffset = d2o
                    theChain = d2
                    intP2 = intPt2
                End If
            End If
        Next
        sSpiralIntersectOLD(p2.X, p2.Y, car1.X, car1.Y, p3.X, p3.Y, minAbsOffset, theOffset, theChain, xSpiral, ySpiral, theCurveRad, appendString, ichk)

        If ichk <> 0 Then
            intP2.X = xSpiral
            intP2.Y = ySpiral
            theOffset = checkOffsetSide(car1.X, car1.Y, p2.X, p2.Y, p3.X, p3.Y, xSpiral, ySpiral)
        End If

        If theOffset > 1000000000.0# Then
            theOffset = UndefDbl
        End If

        xInter = intP2.X : yInter = intP2.Y
        If theOffset > TestDbl Then transOK = True

        If transOK Then 'check not past the end
            Dim aa, b As Double
            aa = DotProd(p2, p3, intP2)
            b = DotProd(p3, p2, intP2)
            If aa < -SmallNum Or b < -SmallNum Then transOK = False
        End If

        sPBCheckIntersectNOTUSED = transOK

    End Function
    ''' <summary>
    ''' Bearings run clockwise from +Y (north) in the range 0 to 2π, matching sPBBandD, which puts
    ''' sin on x and cos on y.
    ''' </summary>
    Private Function calcBearing(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
        'bearing of the line from point 1 to point 2, in radians
        'X1 x-coordinate of start of line
        'Y1 y-coordinate of start of line
        'X2 x-coordinate of end of line
        'Y2 y-coordinate of end of line

        Dim deltaX, deltaY As Double
        deltaX = (x2 - x1)
        deltaY = (y2 - y1)
        ' A zero deltaY is nudged to 1E-10 so the division cannot fail. Due east then comes out
        ' near π/2, and due west near 3π/2.
        If deltaY = 0 Then deltaY = 1.0E-10
        calcBearing = Math.Atan(deltaX / deltaY)
        ' Atan only covers -π/2..π/2, so the quadrant is restored here. dx -1, dy 1 gives -π/4 +
        ' 2π = 7π/4 (315°). dx 1, dy -1 gives -π/4 + π = 3π/4 (135°). dx -1, dy -1 gives π/4 + π =
        ' 5π/4 (225°).
        If deltaX < 0 And deltaY >= 0 Then
            calcBearing = calcBearing + c2PI
        End If
        If deltaY < 0 Then
            calcBearing = calcBearing + cPI
        End If
    End Function

#End Region

#Region "generic routines for Alignment"
    ''' <summary>
    ''' The sign is split off first because Int floors toward negative infinity. Working on a
    ''' negative value would give wrong degree, minute and second parts. The "-" is added back to
    ''' the finished string.
    ''' </summary>
    Public Function radiansToDMSString(ByVal radians As Double) As String
        'Converts radians into ° ' "
        Dim num As Double
        Dim DegNum As Integer, MinNum As Integer, SecNum As Integer
        Dim theResult As String
        Dim bNegative As Boolean

        If (radians < 0) Then bNegative = True Else bNegative = False
        radians = Math.Abs(radians)
        num = convertRadToDecimal(radians)
        ' The value is rounded before the parts are truncated by Int, so rounding happens once
        ' here rather than in each part.
        roundValue(num, gfHALF_SECOND, cTOLERANCE)
        DegNum = Int(num)
        num = num - DegNum
        ' Without the rounding step, 1 radian (57.2958°) gives 57 degrees. The remaining 0.2958 ×
        ' 60 gives 17 minutes, and 0.01246 × 3600 gives 44 seconds: 57°17'44".
        MinNum = Int(num * 60)
        num = num - MinNum / 60
        SecNum = Int(num * 3600)
        theResult = Trim(CStr(DegNum)) & DEG_SYM & VB6.Format(MinNum, "00") & "'" & VB6.Format(SecNum, "00") & SYM_SEC

        If (bNegative = True) Then
            theResult = "-" & theResult : radians = -radians
        End If

        radiansToDMSString = Trim(theResult)
    End Function
    ''' <summary>
    ''' This sorts SortArray(Minrow..MaxRow) ascending on .value in place. Passes compare elements
    ''' gap apart, starting at half the range and halving until the gap is 0. A range of one element
    ''' or none gives a starting gap of 0 and leaves the array untouched. MaxRow must be a valid
    ''' index.
    ''' </summary>
    Private Sub PBSort(ByRef SortArray() As TagALIGN, ByVal MaxRow As Integer, Optional ByVal Minrow As Integer = 1)
        Dim gap As Integer
        gap = (MaxRow - Minrow + 1) \ 2 'start with top/2
        While gap > 0 'continue until the gap becomes 0
            Dim switch As Integer 'tracks last switch in values, sets position limits for array
            ' c is the last start index whose partner x + gap is still inside the range.
            Dim c As Integer = MaxRow - gap
            Do
                switch = 0
                For x As Integer = Minrow To c
                    If SortArray(x).value > SortArray(x + gap).value Then 'switch elements
                        Dim t As TagALIGN = SortArray(x)
                        SortArray(x) = SortArray(x + gap)
                        SortArray(x + gap) = t
                        switch = x ' the last switch
                    End If
                Next
                ' Nothing after the last swap moved in this pass, so the next pass stops at switch
                ' - gap. A pass with no swap ends the current gap.
                c = switch - gap
            Loop While switch <> 0
            gap = gap \ 2 'try a smaller gap
        End While
    End Sub
    ''' <summary>
    ''' v1 is both input and result, so callers seed it with one value and fold others in. An
    ''' example is maxX = x1 followed by sdMaxComp(maxX, x2).
    ''' </summary>
    Private Sub sdMaxComp(ByRef v1 As Double, ByRef v2 As Double)
        'used to decide in each comparison whether v1 or v2 is larger.  v1 becomes the
        'larger of two, so initialise to large negative
        If v2 > v1 Then v1 = v2
    End Sub
    Private Sub sdMinComp(ByRef v1 As Double, ByRef v2 As Double)
        'Finding the lowest value, so initialise to any large positive !
        If v2 < v1 Then v1 = v2
    End Sub
#End Region

End Class

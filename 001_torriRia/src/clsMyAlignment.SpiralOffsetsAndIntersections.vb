Option Compare Text

Imports torriRia.modMathsAndGeometry
Imports torriRia.modSPBRoutines
Imports torriRia.modTextFormatRoutines
Imports torriRia.modReadTINtoDTM
Imports torriRia.modStructFromRoads
Imports torriRia.modGeneralRoutines
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class clsMyAlignment
    '   temp varibles for intsect check

    '   the next 3 are the only ones actually used. other must be changed
    '	the leter to use in order to see if it is ok

    '  stuff used in checkPointsOffset

    '	this is variable which is stored in the calling module which
    '	will tell when asking if a pt is on an entity or not

    ''' <summary>
    ''' Bisects along the in-spiral, between full length (curve start) and 0 (in-tangent point), for
    ''' the point whose rotated offset to (x1, y1) is within XsectTol. Returns False when no root is
    ''' bracketed or the search does not converge within 40 passes.
    ''' </summary>
    Private Function OffsetInSpiral(ByRef pos As Integer, ByRef x1 As Double, _
              ByRef y1 As Double, ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        '	called from findpointoffsetalignment
        '	to see if a point is on a spiral or a curve which join tangents
        Dim i_pos As Integer
        Dim thrint As SpLineInt ' expand.CurveInSpiral
        Dim twInt As SpLineInt ' 0

        Dim finInt As SpLineInt
        Dim derivedOffset As Double
        Dim sttx As Double
        Dim stty As Double
        Dim subect As Double
        Dim noofIt As Integer
        Dim Xnt As Double
        Dim Ynt As Double
        Dim seqC As String ' = "A" ' first pass p=positive
        Dim fac As Integer
        seqC = "A"
        fac = 0
        OffsetInSpiral = False

        i_pos = pos

        theChain = UndefDbl
        theOffset = UndefDbl

        noofIt = 0

        thrint.length = expandPt(i_pos).CurveInSpiral
        calcSpiralXY(thrint.length, expandPt(i_pos).CurveInSpiral, expandPt(i_pos).curveRadius, _
                        expandPt(i_pos).InTanX, expandPt(i_pos).InTanY, expandPt(i_pos).InBearing, _
                        expandPt(i_pos).iHand, thrint.x1, thrint.y1, Xnt, Ynt, True)
        ' During the search the offset is measured against the direction Ynt + RTAngle, a quarter
        ' turn from Ynt. The root of the search is the spiral length where this offset changes
        ' sign.
        sPBMakeSpiralPerpOffset(thrint.x1, thrint.y1, _
                        Ynt + RTAngle, x1, y1, thrint.offset)

        twInt.length = 0                      '// end
        calcSpiralXY(twInt.length, expandPt(i_pos).CurveInSpiral, expandPt(i_pos).curveRadius, _
                        expandPt(i_pos).InTanX, expandPt(i_pos).InTanY, expandPt(i_pos).InBearing, _
                        expandPt(i_pos).iHand, twInt.x1, twInt.y1, Xnt, Ynt, True)
        sPBMakeSpiralPerpOffset(twInt.x1, twInt.y1, _
                        Ynt + RTAngle, x1, y1, twInt.offset)

        Do While True
            finInt.length = (thrint.length + twInt.length) / 2  '//Mid Point
            noofIt = noofIt + 1              '// record a new iteration
            ' Forty halvings shrink a 100 m spiral to about 100 / 2^40, roughly 9e-11 m, far below
            ' XsectTol. Reaching this count therefore means the offset never settled, and the
            ' search reports no match.
            If noofIt > 40 Then
                '  There is a problem

                OffsetInSpiral = False
                Exit Function
            End If

            calcSpiralXY(finInt.length, expandPt(i_pos).CurveInSpiral, expandPt(i_pos).curveRadius, _
                        expandPt(i_pos).InTanX, expandPt(i_pos).InTanY, expandPt(i_pos).InBearing, _
                        expandPt(i_pos).iHand, finInt.x1, finInt.y1, Xnt, Ynt, True)
            sPBMakeSpiralPerpOffset(finInt.x1, finInt.y1, _
                        Ynt + RTAngle, x1, y1, finInt.offset)

            ' Both ends and the midpoint on one side means no sign change is bracketed. Leaving
            ' here returns False, with theChain and theOffset still UndefDbl.
            If noofIt = 1 Then
                '// on the first iteration, check to ensure that the guessed values
                '// don't vary about the root
                If thrint.offset < 0 And twInt.offset < 0 And finInt.offset < 0 Then
                    Exit Do
                End If
                If thrint.offset > 0 And twInt.offset > 0 And finInt.offset > 0 Then
                    Exit Do
                End If
            End If

            If Math.Abs(finInt.offset) < XsectTol Then
                '// if corrected value for middle is within acceptable tolerance (0.5 mm)
                '// assume that the solution has been reached.
                '// Specify the location to be returned (Note that at this point,
                '// theOffset can have a small value of either sign)

                '//Now get the alignment offset
                sPBMakeSpiralPerpOffset(finInt.x1, finInt.y1, Ynt, x1, y1, derivedOffset)

                ' derivedOffset was measured against the unrotated direction Ynt, not the
                ' quarter-turned one used in the search. It is the offset that is returned.
                theOffset = derivedOffset
                '// set parameters for routine
                sttx = finInt.x1       ' // start index
                stty = finInt.y1
                subect = finInt.length
                ' In-spiral lengths run forward from the in-tangent point, so chainage is start
                ' chainage plus length. Example: start 250, length 32.5, gives 282.5.
                theChain = expandPt(i_pos).startChainage + subect
                seqC = "I"
                fac = i_pos

                OffsetInSpiral = True
                Exit Do                      '// near enough done, leave loop
            End If
            '// set the new limits for the next iteration
            '// make the appropriate end become the calculated midpoint
            If finInt.offset < 0 And thrint.offset < 0 Then
                ' Bisection step: the midpoint replaces whichever end has the same sign as itself,
                ' so the two ends keep opposite signs and the root stays between them. Each pass
                ' halves the interval.
                thrint = finInt
            ElseIf finInt.offset < 0 And twInt.offset < 0 Then
                twInt = finInt
            ElseIf finInt.offset > 0 And thrint.offset > 0 Then
                thrint = finInt
            ElseIf finInt.offset > 0 And twInt.offset > 0 Then
                twInt = finInt
            Else
                ' This branch is reached when neither end shares the midpoint's sign, for example
                ' when an end offset is exactly zero. The loop then ends with the result False and
                ' both outputs left at UndefDbl.
                Exit Do
            End If
            '// go around loop for the next iteration
        Loop
    End Function

    ''' <summary>
    ''' Mirror of OffsetInSpiral for the out-spiral. calcSpiralXY is called with False and the
    ''' out-tangent data, and lengths are measured back from the out-tangent point.
    ''' </summary>
    Private Function OffsetOutSpiral(ByRef pos As Integer, ByRef x1 As Double, _
              ByRef y1 As Double, ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        '	called from findpointoffsetalignment
        '	to see if a point is on a spiral or a curve which join tangents
        OffsetOutSpiral = False
        Dim i_pos As Integer
        theChain = UndefDbl
        theOffset = UndefDbl
        Dim noofIt As Integer
        noofIt = 0

        Dim thrint As SpLineInt ' expand.CurveInSpiral
        Dim twInt As SpLineInt ' 0

        Dim finInt As SpLineInt
        Dim derivedOffset As Double
        Dim sttx As Double
        Dim stty As Double
        Dim subect As Double
        Dim Xnt As Double
        Dim Ynt As Double
        Dim seqC As String ' = "A" ' first pass p=positive
        Dim fac As Integer

        i_pos = pos

        ' Length 0 is the out-tangent point and full length is the curve end, so a larger length
        ' lies nearer the curve.
        thrint.length = expandPt(i_pos).CurveOutSpiral
        calcSpiralXY(thrint.length, expandPt(i_pos).CurveOutSpiral, expandPt(i_pos).curveRadius, _
                        expandPt(i_pos).OutTanX, expandPt(i_pos).OutTanY, expandPt(i_pos).OutBearing, _
                        expandPt(i_pos).iHand, thrint.x1, thrint.y1, Xnt, Ynt, False)
        sPBMakeSpiralPerpOffset(thrint.x1, thrint.y1, _
                        Ynt + RTAngle, x1, y1, thrint.offset)

        twInt.length = 0                          '// end
        calcSpiralXY(twInt.length, expandPt(i_pos).CurveOutSpiral, expandPt(i_pos).curveRadius, _
                        expandPt(i_pos).OutTanX, expandPt(i_pos).OutTanY, expandPt(i_pos).OutBearing, _
                        expandPt(i_pos).iHand, twInt.x1, twInt.y1, Xnt, Ynt, False)
        sPBMakeSpiralPerpOffset(twInt.x1, twInt.y1, _
                        Ynt + RTAngle, x1, y1, twInt.offset)

        Do
            finInt.length = (thrint.length + twInt.length) / 2  '//Mid Point
            noofIt = noofIt + 1                  '// record a new iteration
            If noofIt > 40 Then
                '  There is a problem
                OffsetOutSpiral = False
                Exit Function

            End If

            calcSpiralXY(finInt.length, expandPt(i_pos).CurveOutSpiral, expandPt(i_pos).curveRadius, _
                        expandPt(i_pos).OutTanX, expandPt(i_pos).OutTanY, expandPt(i_pos).OutBearing, _
                        expandPt(i_pos).iHand, finInt.x1, finInt.y1, Xnt, Ynt, False)
            sPBMakeSpiralPerpOffset(finInt.x1, finInt.y1, _
                        Ynt + RTAngle, x1, y1, finInt.offset)

            If noofIt = 1 Then
                '// on the first iteration, check to ensure that the guessed values
                '// don't vary about the root
                If thrint.offset < 0 And twInt.offset < 0 And finInt.offset < 0 Then
                    Exit Do
                End If
                If thrint.offset > 0 And twInt.offset > 0 And finInt.offset > 0 Then
                    Exit Do
                End If
            End If

            If Math.Abs(finInt.offset) < XsectTol Then
                '// if corrected value for middle is within acceptable tolerance (0.5 mm)
                '// assume that the solution has been reached.
                '// Specify the location to be returned (Note that at this point,
                '// theOffset can have a small value of either sign)

                '//Now get the alignment offset
                sPBMakeSpiralPerpOffset(finInt.x1, finInt.y1, Ynt, _
                            x1, y1, derivedOffset)

                theOffset = derivedOffset
                '// set parameters for routine
                sttx = finInt.x1                 '// start index
                stty = finInt.y1
                subect = finInt.length
                ' Because length counts back from the out-tangent point, chainage is EndChainage
                ' minus length. Example: end 400, length 12, gives 388.
                theChain = expandPt(i_pos).EndChainage - subect
                seqC = "O"
                fac = i_pos

                OffsetOutSpiral = True

                Exit Do                      '// near enough done, leave loop

            End If
            '// set the new limits for the next iteration
            '// make the appropriate end become the calculated midpoint

            If finInt.offset < 0 And thrint.offset < 0 Then
                thrint = finInt
            ElseIf finInt.offset < 0 And twInt.offset < 0 Then
                twInt = finInt
            ElseIf finInt.offset > 0 And thrint.offset > 0 Then
                thrint = finInt
            ElseIf finInt.offset > 0 And twInt.offset > 0 Then
                twInt = finInt
            Else
                Exit Do
            End If
            '// go around loop for the next iteration
        Loop While True


    End Function

    ''' <summary>
    ''' (x1, y1) is the reference point cP3, and (x2, y2) to (x3, y3) is the search line. The method
    ''' returns True if at least one alignment element crossing the line is kept in Intersects.
    ''' Intersects is always replaced with a new list, even when nothing is found.
    ''' </summary>
    Public Function checkIntersectSeg(ByRef x1 As Double, ByRef y1 As Double, _
            ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, _
                                      ByRef Intersects As List(Of clsAlignIntersectionPt)) As Boolean

        Intersects = New List(Of clsAlignIntersectionPt)
        Dim aNS As Boolean = False   '//answer 
        Dim i As Integer
        Dim M_chain As Double
        Dim M_offset As Double
        Dim FL As Boolean
        Dim MX As Double
        Dim MinO As Double
        Dim T_chain As Double
        Dim T_offset As Double

        T_chain = UndefDbl     ' set these values to Very large initially
        T_offset = UndefDbl
        FL = False              ' initialise
        MX = 0.0#               ' Chainage to beginning of section
        MinO = LargeNum
        Dim cP1, cP2, cP3 As point
        cP3.X = x1
        cP3.Y = y1
        cP1.X = x2
        cP1.Y = y2
        cP2.X = x3
        cP2.Y = y3
         '  do the initialisations
        LineA = cP2.Y - cP1.Y
        ' LineA, LineB, LineC and lineDist are class fields because intersectInSpiral and
        ' intersectOutSpiral read them. They must be set here before those calls, and each call of
        ' this method overwrites them.
        LineB = -(cP2.X - cP1.X)
        LineC = -(LineA * cP1.X + LineB * cP1.Y)
        ' Signed distance of (x, y) to the line is (LineA*x + LineB*y + LineC) / lineDist.
        ' Example: line (0,0) to (10,0) gives A = 0, B = -10, C = 0, dist = 10, so point (5,2)
        ' gives -2. lineDist is 0 when the two line points coincide, and the spiral checks then
        ' return False.
        lineDist = Math.Sqrt(LineA * LineA + LineB * LineB)
        Dim newCheckSegment As clsAlignIntersectionPt
        ' Slot 0 of expandPt never holds an element; elements start at index 1.
        For i = 1 To UBound(expandPt)
            Select Case UCase(expandPt(i).sequenceCode)
                ' In every case a hit is kept only when its |offset| is smaller than the smallest
                ' kept so far. A later crossing farther from cP3 is dropped, so the list grows
                ' toward nearer hits and its last entry is the nearest.
                Case "TANGENT"
                    '///
                    If intersectTangent(i, cP3, cP1, cP2, M_chain, M_offset, T_chain, T_offset) AndAlso _
                          Math.Abs(T_offset) < Math.Abs(MinO) Then
                        FL = True
                        MX = T_chain
                        MinO = T_offset
                        ' M_chain and M_offset receive the intersection point's X and Y, not a
                        ' chainage and offset.
                        newCheckSegment = New clsAlignIntersectionPt(M_chain, M_offset, T_chain, T_offset)
                        Intersects.Add(newCheckSegment)
                    End If

                    '  intersect int spirals mb
                    '
                Case "INSPIRAL"
                    If intersectInSpiral(i, cP3, cP1, cP2, M_chain, M_offset, T_chain, T_offset) AndAlso _
                                          Math.Abs(T_offset) < Math.Abs(MinO) Then
                        FL = True
                        MX = T_chain
                        MinO = T_offset
                        newCheckSegment = New clsAlignIntersectionPt(M_chain, M_offset, T_chain, T_offset)
                        Intersects.Add(newCheckSegment)
                    End If
                    '  out spiral intersect with 
                    '
                Case "OUTSPIRAL"
                    If intersectOutSpiral(i, cP3, cP1, cP2, M_chain, M_offset, T_chain, T_offset) AndAlso _
                                          Math.Abs(T_offset) < Math.Abs(MinO) Then
                        FL = True
                        MX = T_chain
                        MinO = T_offset
                        newCheckSegment = New clsAlignIntersectionPt(M_chain, M_offset, T_chain, T_offset)
                        Intersects.Add(newCheckSegment)
                    End If

                Case "CURVE"
                    '   CURVE
                    '
                    If intersectCurve(i, cP3, cP1, cP2, M_chain, M_offset, T_chain, T_offset) Then
                        If Math.Abs(T_offset) < Math.Abs(MinO) Then
                            FL = True
                            MX = T_chain
                            MinO = T_offset
                            newCheckSegment = New clsAlignIntersectionPt(M_chain, M_offset, T_chain, T_offset)
                            Intersects.Add(newCheckSegment)
                        End If
                    End If
            End Select
        Next i
        If Intersects.Count > 0 Then
            aNS = True
        End If
        Return aNS
    End Function

    Private Function intersectTangent(ByRef pos As Integer, _
    ByRef pr1 As point, ByRef pr2 As point, ByRef pr3 As point, _
    ByRef xInter As Double, ByRef yInter As Double, _
              ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        Dim i_pos As Integer
        i_pos = pos
        Dim outFromCalc As point
        Dim inFromCalc As point
        inFromCalc.X = expandPt(i_pos).InTanX
        inFromCalc.Y = expandPt(i_pos).InTanY
        outFromCalc.X = expandPt(i_pos).OutTanX
        outFromCalc.Y = expandPt(i_pos).OutTanY
        intersectTangent = False
        sPBExtendaLine(inFromCalc.X, inFromCalc.Y, _
                outFromCalc.X, outFromCalc.Y)

        Dim isALooper As Boolean = False

        '		'// checking intersect seem to work with mlines
        Dim intersectPoint As point
        Dim newOffset As Double
        Dim INChain As Double

        ' Only a return of 0 from LineIntersect counts as an intersection.
        If LineIntersect(pr2, pr3, inFromCalc, outFromCalc, intersectPoint, isALooper) = 0 Then

            ' inFromCalc is reloaded so that the chainage is measured from the stored in-tangent
            ' point, not from the extended line end.
            inFromCalc.X = expandPt(i_pos).InTanX
            inFromCalc.Y = expandPt(i_pos).InTanY
            ' Chainage on a tangent is start chainage plus the straight distance from the
            ' in-tangent point. Example: start 100, hit 12.5 m along, gives 112.5.
            INChain = expandPt(i_pos).startChainage + fPBDist(inFromCalc.X, inFromCalc.Y, intersectPoint.X, intersectPoint.Y)
            newOffset = checkOffsetSide(pr1.X, pr1.Y, pr2.X, pr2.Y, pr3.X, pr3.Y, intersectPoint.X, intersectPoint.Y)

            theOffset = newOffset
            theChain =  INChain
            intersectTangent = True
            xInter = intersectPoint.X
            yInter = intersectPoint.Y
        End If
    End Function
    ''' <summary>
    ''' Bisects along the in-spiral for the point whose signed distance to the search line (LineA,
    ''' LineB, LineC) is within XsectTol. The line fields must already be set by checkIntersectSeg.
    ''' </summary>
    Private Function intersectInSpiral(ByRef pos As Integer, ByRef p3 As point, ByRef p1 As point, _
            ByRef p2 As point, ByRef xInt As Double, ByRef yInt As Double, _
                                       ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        '	set up a variable to the current spline
        intersectInSpiral = False
        Dim noofIt As Integer = 0
        Dim seqC As String = "A"
        Dim fac As Integer

        Dim i_pos As Integer
        Dim pr3_2 As point     '  p3 +(p2-p1)prep	  point normal to right
        Dim prep_x As Double
        Dim prep_y As Double

        ' pr3_2 is p3 moved by the line direction turned a quarter turn anticlockwise, (-dy, dx).
        ' Example: p1 (0,0), p2 (10,0), p3 (5,5) gives pr3_2 (5,15). It defines the line through
        ' p3 perpendicular to the search line.
        prep_x = p3.X - (p2.Y - p1.Y)
        prep_y = p3.Y + (p2.X - p1.X)
        pr3_2.X = prep_x
        pr3_2.Y = prep_y
        Dim thrint As SpLineInt 'expand.CurveInSpiral
        Dim twInt As SpLineInt ' 0

        '	have the line equation in
        Dim finInt As SpLineInt  '		the current end
        Dim finInterNotUsed As point
        Dim derivedOffset As Double
        Dim tx2 As Double
        Dim ty2 As Double
        Dim subect As Double
        If lineDist = 0 Then
            '            ' the line has no direction
            ' there is a problem
            Exit Function
        End If
        i_pos = pos
        ' A spiral of length SmallNum or less is not searched, and the function returns False.
        If expandPt(i_pos).CurveInSpiral > SmallNum Then
            noofIt = 0
            ' The end offsets come from the stored curve-start and in-tangent points, while
            ' midpoints come from calcSpiralXY. The stored StartCve point must match the spiral at
            ' full length, or the bracket is tested against the wrong point.
            thrint.x1 = expandPt(i_pos).StartCveX
            thrint.y1 = expandPt(i_pos).StartCveY
            twInt.x1 = expandPt(i_pos).InTanX     '// preload second point with line start
            twInt.y1 = expandPt(i_pos).InTanY

            thrint.length = expandPt(i_pos).CurveInSpiral
            ' everything has moved to file global !!!!!!
            thrint.offset = (thrint.x1 * LineA + _
                             thrint.y1 * LineB + LineC) / lineDist
            twInt.length = 0.0#
            twInt.offset = (twInt.x1 * LineA + _
                             twInt.y1 * LineB + LineC) / lineDist
            Do
                finInt.length = (thrint.length + twInt.length) / 2  '//Mid Point
                noofIt = noofIt + 1              '// record a new iteration
                If noofIt > 40 Then
                    '  There is a problem
                    intersectInSpiral = False
                    Exit Function

                End If
                calcSpiralXY(finInt.length, expandPt(i_pos).CurveInSpiral, expandPt(i_pos).curveRadius, _
                  expandPt(i_pos).InTanX, expandPt(i_pos).InTanY, expandPt(i_pos).InBearing, expandPt(i_pos).iHand, _
                    finInt.x1, finInt.y1, tx2, ty2, True)
                finInt.offset = (finInt.x1 * LineA + _
                                 finInt.y1 * LineB + LineC) / lineDist

                If noofIt = 1 Then
                    '	' on the first iteration, check to ensure that the guessed values
                    ' don't vary about the root
                    If thrint.offset < 0 And twInt.offset < 0 And finInt.offset < 0 Then
                        Exit Do   ' there is a problem
                    End If
                    If thrint.offset > 0 And twInt.offset > 0 And finInt.offset > 0 Then
                        Exit Do
                    End If
                End If

                If Math.Abs(finInt.offset) < XsectTol Then
                    ' If corrected value for middle is within acceptable tolerance (0.5 mm)
                    '  assume that the solution has been reached.
                    '  Specify the location to be returned (Note that at this point,
                    '  theOffset can have a small value of either sign)
                    finInterNotUsed.X = finInt.x1
                    finInterNotUsed.Y = finInt.y1

                    ' The returned offset is measured from the line through p3 and pr3_2, not from
                    ' the search line, whose distance is near zero here.
                    LPerp(p3, pr3_2, finInterNotUsed, derivedOffset)
                    theOffset = derivedOffset

                    '	//Now get the alignment offset
                    xInt = finInt.x1       '// start index
                    yInt = finInt.y1
                    subect = finInt.length
                    seqC = "I"
                    fac = i_pos
                    theChain = expandPt(i_pos).startChainage + subect
                    intersectInSpiral = True

                    Exit Do                      '// near enough done, leave loop
                End If
                '   set the new limits for the next iteration
                '// make the appropriate end become the calculated midpoint
                If finInt.offset < 0 And thrint.offset < 0 Then
                    thrint = finInt
                ElseIf finInt.offset < 0 And twInt.offset < 0 Then
                    twInt = finInt
                ElseIf finInt.offset > 0 And thrint.offset > 0 Then
                    thrint = finInt
                ElseIf finInt.offset > 0 And twInt.offset > 0 Then
                    twInt = finInt

                Else
                    Exit Do
                End If
                '// go around loop for the next iteration
            Loop
        End If
        Exit Function

    End Function
    ''' <summary>
    ''' Intersects the search line with the circular arc. With two hits it keeps the one with the
    ''' smaller chainage. Returns False for a radius below SmallNum or when there are no hits.
    ''' </summary>
    Private Function intersectCurve(ByRef pos As Integer, _
        ByRef pr1 As point, ByRef pr2 As point, ByRef pr3 As point, ByRef xInter As Double, ByRef yInter As Double, _
                                    ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        '	set up a variable to the current spline
        intersectCurve = False
        Dim i_pos As Integer = pos
        Dim NINT As Integer
        Dim CSX As point
        Dim CSY As point
        Dim noInterX As point
        Dim noInterY As point
        Dim pot1 As point
        Dim PT5 As point
        Dim DISTC As Double
        Dim CROSSDETE As Double, CHROFF As Double
        Dim SX As Double
        Dim sideOffset As Double
        Dim thisVal As Double = LargeNum
        Dim minChain As Double = LargeNum
        Dim tempChain As Double
        Dim INHAND As Integer
        If expandPt(i_pos).curveRadius < SmallNum Then
            Exit Function
        End If
        CSX.X = expandPt(i_pos).CurveCentrex
        CSX.Y = expandPt(i_pos).CurveCentreY
        CSY.X = expandPt(i_pos).StartCveX
        CSY.Y = expandPt(i_pos).StartCveY
        pot1.X = expandPt(i_pos).EndCveX
        pot1.Y = expandPt(i_pos).EndCveY
        '////////////////////////////////////////////////////
        ' Determine the angle between the centre of the circle and the 2 end points

        INHAND = 6
        ' NINT is the number of intersections found, and only counts of 1 or 2 are used below.
        NINT = fPBLineCircleWithCheck(pr2.X, pr2.Y, pr3.X, pr3.Y, _
                        CSX.X, CSX.Y, expandPt(i_pos).curveRadius, expandPt(i_pos).iHand, _
                        expandPt(i_pos).StartCveX, expandPt(i_pos).StartCveY, _
                        expandPt(i_pos).EndCveX, expandPt(i_pos).EndCveY, noInterX.X, _
                        noInterX.Y, noInterY.X, noInterY.Y, INHAND)
        If NINT < 1 Then
            '   there is no intersect
            Exit Function
        Else
            PT5.X = noInterX.X
            PT5.Y = noInterX.Y
            DISTC = fPBDist(CSX.X, CSX.Y, PT5.X, PT5.Y)
            SX = DotProd(CSX, CSY, PT5)
            ' CROSSDETE is a dot product scaled by distance and radius. It is clamped below
            ' because rounding can push it just past ±1, where the square root in the Atan form
            ' would fail.
            CROSSDETE = SX / (DISTC * expandPt(i_pos).curveRadius)
            '////////////////////////////////////////////////////
            ' Calculate the chainage to the point of intersect if it occurs on
            ' arc curve
            If CROSSDETE >= 1 Then
                CHROFF = 0.0#
            ElseIf CROSSDETE <= -1 Then
                CHROFF = cPI
            Else
                ' Atan(-x / Sqrt(1 - x*x)) + pi/2 equals Acos(x), giving an angle from 0 to pi.
                CHROFF = Math.Atan(-CROSSDETE / Math.Sqrt(-CROSSDETE * CROSSDETE + 1)) + RTAngle
            End If
            If DISTC > SmallNum Then
                ' Arc length is radius times angle. Example: radius 200, angle 0.1 rad, gives 20 m
                ' past startcurveChainage.
                tempChain = expandPt(i_pos).startcurveChainage + expandPt(i_pos).curveRadius * CHROFF

            Else
                tempChain = expandPt(i_pos).startcurveChainage
            End If

            '/////////////////////////////////////////////////////
            ' if the piont is to the 'Left' of the line then it is +ive
            sideOffset = checkOffsetSide(pr1.X, pr1.Y, pr2.X, pr2.Y, pr3.X, pr3.Y, noInterX.X, noInterX.Y)
            thisVal = Math.Abs(sideOffset)
            theOffset = sideOffset
            minChain = tempChain
            xInter = noInterX.X
            yInter = noInterX.Y

        End If
        ' The second hit replaces the first only when its chainage is smaller, and its offset and
        ' coordinates are replaced with it.
        If NINT = 2 Then
            '   ** need to calculate the other intersection
            PT5.X = noInterY.X
            PT5.Y = noInterY.Y
            DISTC = fPBDist(CSX.X, CSX.Y, PT5.X, PT5.Y)
            SX = DotProd(CSX, CSY, PT5)
            CROSSDETE = SX / (DISTC * expandPt(i_pos).curveRadius)
            '////////////////////////////////////////////////////
            ' Calculate the chainage to the point of intersect if it occurs on
            ' arc curve
            If CROSSDETE >= 1 Then
                CHROFF = 0.0#
            ElseIf CROSSDETE <= -1 Then
                CHROFF = cPI
            Else
                CHROFF = Math.Atan(-CROSSDETE / Math.Sqrt(-CROSSDETE * CROSSDETE + 1)) + RTAngle
            End If
            If DISTC > SmallNum Then
                tempChain = expandPt(i_pos).startcurveChainage + expandPt(i_pos).curveRadius * CHROFF

            Else
                tempChain = expandPt(i_pos).startcurveChainage
            End If

            '/////////////////////////////////////////////////////
            ' if the piont is to the 'Left' of the line then it is +ive
            sideOffset = checkOffsetSide(pr1.X, pr1.Y, pr2.X, pr2.Y, pr3.X, pr3.Y, PT5.X, PT5.Y)
            ' check the chainage
            If tempChain < minChain Then
                thisVal = Math.Abs(sideOffset)
                theOffset = sideOffset

                minChain = tempChain
                xInter = PT5.X
                yInter = PT5.Y
            End If
        End If
        intersectCurve = True
        theChain = minChain
    End Function
    ''' <summary>
    ''' Mirror of intersectInSpiral for the out-spiral: the ends are the curve end and the
    ''' out-tangent point, and chainage counts back from EndChainage.
    ''' </summary>
    Private Function intersectOutSpiral(ByRef pos As Integer, ByRef p3 As point, _
        ByRef p1 As point, ByRef p2 As point, ByRef xInt As Double, ByRef yInt As Double, _
                                        ByRef theChain As Double, ByRef theOffset As Double) As Boolean

        '	set up a variable to the current spline
        intersectOutSpiral = False
        Dim noofIt As Integer = 0
        Dim seqC As String = "A"
        Dim fac As Integer

        Dim i_pos As Integer
        Dim pr3_2 As point     '  p3 +(p2-p1)prep	  point normal to right
        Dim prep_x As Double
        Dim prep_y As Double

        prep_x = p3.X - (p2.Y - p1.Y)
        prep_y = p3.Y + (p2.X - p1.X)
        pr3_2.X = prep_x
        pr3_2.Y = prep_y
        Dim thrint As SpLineInt 'expand.CurveInSpiral
        Dim twInt As SpLineInt ' 0

        '	have the line equation in
        Dim finInt As SpLineInt  '		the current end
        Dim finInterNotUsed As point
        Dim derivedOffset As Double
        Dim tx2 As Double
        Dim ty2 As Double
        Dim subect As Double
        Dim feOTimp As Double
        If lineDist = 0 Then
            '            ' the line has no direction
            ' there is a problem
            Exit Function
        End If
        i_pos = pos
        If expandPt(i_pos).CurveOutSpiral > SmallNum Then
            noofIt = 0
            ' As in intersectInSpiral, the stored EndCve point must match the spiral at full
            ' length for the bracket to be correct.
            thrint.x1 = expandPt(i_pos).EndCveX
            thrint.y1 = expandPt(i_pos).EndCveY
            twInt.x1 = expandPt(i_pos).OutTanX     '// preload second point with line start
            twInt.y1 = expandPt(i_pos).OutTanY

            thrint.length = expandPt(i_pos).CurveOutSpiral
            thrint.offset = (thrint.x1 * LineA + _
                             thrint.y1 * LineB + LineC) / lineDist
            twInt.length = 000.0#
            twInt.offset = (twInt.x1 * LineA + _
                             twInt.y1 * LineB + LineC) / lineDist
            Do
                finInt.length = (thrint.length + twInt.length) / 2  '//Mid Point
                noofIt = noofIt + 1              '// record a new iteration
                If noofIt > 40 Then
                    '  There is a problem
                    intersectOutSpiral = False
                    Exit Function

                End If

                calcSpiralXY(finInt.length, expandPt(i_pos).CurveOutSpiral, expandPt(i_pos).curveRadius, _
                  expandPt(i_pos).OutTanX, expandPt(i_pos).OutTanY, expandPt(i_pos).OutBearing, expandPt(i_pos).iHand, _
                    finInt.x1, finInt.y1, tx2, ty2, False)
                finInt.offset = (finInt.x1 * LineA + _
                                 finInt.y1 * LineB + LineC) / lineDist

                If noofIt = 1 Then
                    '	' on the first iteration, check to ensure that the guessed values
                    ' don't vary about the root
                    If thrint.offset < 0 And twInt.offset < 0 And finInt.offset < 0 Then
                        Exit Do   ' there is a problem
                    End If
                    If thrint.offset > 0 And twInt.offset > 0 And finInt.offset > 0 Then
                        Exit Do
                    End If
                End If

                If Math.Abs(finInt.offset) < XsectTol Then
                    ' If corrected value for middle is within acceptable tolerance (0.5 mm)
                    '  assume that the solution has been reached.
                    '  Specify the location to be returned (Note that at this point,
                    '  theOffset can have a small value of either sign)
                    finInterNotUsed.X = finInt.x1
                    finInterNotUsed.Y = finInt.y1

                    LPerp(p3, pr3_2, finInterNotUsed, derivedOffset)
                    feOTimp = Math.Abs(derivedOffset)
                    theOffset = derivedOffset

                    '	//Now get the alignment offset
                    xInt = finInt.x1       '// start index
                    yInt = finInt.y1
                    subect = finInt.length
                    seqC = "O"
                    fac = i_pos
                    ' Length counts back from the out-tangent point, so chainage is EndChainage
                    ' minus length.
                    theChain = expandPt(i_pos).EndChainage - subect
                    intersectOutSpiral = True

                    Exit Do                      '// near enough done, leave loop
                End If
                '   set the new limits for the next iteration
                '// make the appropriate end become the calculated midpoint
                If finInt.offset < 0 And thrint.offset < 0 Then
                    thrint = finInt
                ElseIf finInt.offset < 0 And twInt.offset < 0 Then
                    twInt = finInt
                ElseIf finInt.offset > 0 And thrint.offset > 0 Then
                    thrint = finInt
                ElseIf finInt.offset > 0 And twInt.offset > 0 Then
                    twInt = finInt

                Else
                    Exit Do
                End If
                '// go around loop for the next iteration
            Loop
        End If
        Exit Function

    End Function
    ''' <summary>
    ''' Snapshots the alignment so restoreAlignment can put it back later. Each call replaces the
    ''' previous snapshot.
    ''' </summary>
    Public Sub copyAlignment()
        '	the idea is that any changes etc wouldbe made and then restore
        '	as required
        '	
        oldHorizAlignIntPt = CopyArray(HorizAlignIntPt)
        oldHorizFullPt = CopyArray(horizFullPt)
        oldExpandPt = CopyArray(expandPt)
        oldExpandCount = expandCount
        oldAlignDescription = desCription
        oldStartChainage = startChainage

        alignmentHasBeenCopied = True
    End Sub

    ''' <summary>
    ''' Index comes from pointLocEntityNumber, which the caller sets. An index out of range returns
    ''' Nothing instead of throwing.
    ''' </summary>
    Public Function returnSegment() As AlignmentPtTYP
        ' this is to get the individual coords from the master module
        Try

            Return expandPt(pointLocEntityNumber)
        Catch ex As System.Exception
            Return Nothing
        End Try
    End Function
    Public Function returnSegment(segnum As Integer) As AlignmentPtTYP
        ' this is to get the individual coords from the master module
        Try

            Return expandPt(segnum)
        Catch ex As System.Exception
            Return Nothing
        End Try
    End Function
    Public Sub returnSegments(ByRef segments() As AlignmentPtTYP)
        'this is to copy the alignments to whwere ever
        segments = CopyArray(expandPt)
    End Sub
    Public Sub restoreAlignment()

        ' Does nothing unless copyAlignment has been called. The flag is never cleared, so
        ' repeated calls restore the same snapshot.
        If alignmentHasBeenCopied Then
            HorizAlignIntPt = CopyArray(oldHorizAlignIntPt)
            horizFullPt = CopyArray(oldHorizFullPt)
            expandPt = CopyArray(oldExpandPt)
            expandCount = oldExpandCount
            desCription = oldAlignDescription
            startChainage = oldStartChainage
        End If
    End Sub

    ''' <summary>
    ''' Leaves only slot 0, which is not an element. The next addElement must use counter 1.
    ''' </summary>
    Public Sub ClearAlignment()
        '	zero alignment variables
        ReDim HorizAlignIntPt(0)
        ReDim horizFullPt(0)
        ReDim expandPt(0)
        expandCount = 0

    End Sub
    ''' <summary>
    ''' counter sets expandCount and the array size, so elements must be added in order as 1, 2, 3
    ''' and so on. If a number is skipped, the previous slot is empty and getLastChainage returns
    ''' UndefDbl. A first counter of 0 makes getLastChainage read index -1 and throw.
    ''' </summary>
    Public Sub addElement(ByRef code As String, ByRef counter As Integer,
  ByRef a1 As Double, ByRef a2 As Double, ByRef a3 As Double, ByRef a4 As Double, _
  ByRef a5 As Double, ByRef a6 As Double, ByRef a7 As Double, ByRef a8 As Double, ByRef a9 As Double, _
  ByRef a10 As Double, ByRef a11 As Double, ByRef a12 As Double, ByRef a13 As Double, ByRef a14 As Double, ByRef a15 As Double)
        ' dateTime must refer to an object before this is called.
        dateTime.dateTime = Now()
        code = UCase(code)
        expandCount = counter
        ReDim Preserve expandPt(expandCount)
        With expandPt(expandCount)
            Select Case UCase(code)
                Case "TANGENT"
                    If expandCount = 1 Then
                        ' Only the first element takes its start chainage from a1. Every later
                        ' element ignores a1 and continues from the previous element's end.
                        .startChainage = a1
                    Else
                        .startChainage = getLastChainage()
                    End If
                    .InTanX = a2
                    .InTanY = a3
                    .OutTanX = a4
                    .OutTanY = a5
                    ' Example: (0,0) to (30,40) from chainage 100 gives an EndChainage of 150.
                    .EndChainage = .startChainage + fPBDist(a2, a3, a4, a5)
                    .InBearing = calcBearing(a2, a3, a4, a5)
                    .sequenceCode = "TANGENT"

                Case "CURVE"
                    If expandCount = 1 Then
                        .startcurveChainage = a1
                    Else
                        .startcurveChainage = getLastChainage()
                    End If

                    .curveRadius = a11
                    .StartCveX = a2
                    .StartCveY = a3
                    .EndCveX = a4
                    .EndCveY = a5
                    .CurveCentrex = a6
                    .CurveCentreY = a7
                    .InBearingToCentre = a8
                    ' a9 is added to the curve start chainage, so it is the arc length, and the
                    ' next element starts at StartOutSpiralChainage.
                    .StartOutSpiralChainage = .startcurveChainage + a9
                    .InBearingToCentre = calcBearing(.CurveCentrex, .CurveCentreY, .StartCveX, .StartCveY)
                    .OutBearingToCentre = calcBearing(.CurveCentrex, .CurveCentreY, .EndCveX, .EndCveY)
                    ' A negative a10 gives hand -1. Zero or positive gives 1.
                    If a10 < 0 Then
                        .iHand = -1
                    Else
                        .iHand = 1
                    End If
                    .sequenceCode = "CURVE"

                Case "INSPIRAL"
                    If expandCount = 1 Then
                        .startChainage = a1
                    Else
                        .startChainage = getLastChainage()
                    End If

                    .InTanX = a2
                    .InTanY = a3
                    .StartCveX = a7
                    .StartCveY = a8
                    .CurveInSpiral = a4
                    .curveRadius = a9
                    .InBearing = a5
                    If a6 < 0 Then
                        .iHand = -1
                    Else
                        .iHand = 1
                    End If
                    ' The next element starts at startcurveChainage, which is the spiral start
                    ' plus the spiral length a4.
                    .startcurveChainage = .startChainage + a4
                    .sequenceCode = "INSPIRAL"
                Case "OUTSPIRAL"
                    If expandCount = 1 Then
                        .StartOutSpiralChainage = a1
                    Else
                        .StartOutSpiralChainage = getLastChainage()
                    End If
                    .CurveOutSpiral = a4
                    .OutTanX = a7
                    .OutTanY = a8
                    .EndCveX = a2
                    .EndCveY = a3
                    .curveRadius = a9
                    .OutBearing = a5
                    If a6 < 0 Then
                        .iHand = -1
                    Else
                        .iHand = 1
                    End If
                    ' Example: out-spiral from 300 with a4 = 60 ends at 360.
                    .EndChainage = .StartOutSpiralChainage + a4
                    .sequenceCode = "OUTSPIRAL"
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Each element type keeps its end chainage in a different field, so the field read depends on
    ''' the previous element's sequenceCode. An unrecognised code returns UndefDbl.
    ''' </summary>
    Private Function getLastChainage() As Double
        getLastChainage = UndefDbl
        ' Reads slot expandCount - 1, so expandCount must already be set to the new element's
        ' index.
        With expandPt(expandCount - 1)

            Select Case UCase(.sequenceCode)
                Case "TANGENT"

                    getLastChainage = .EndChainage
                Case "CURVE"

                    getLastChainage = .StartOutSpiralChainage
                Case "INSPIRAL"

                    getLastChainage = .startcurveChainage
                Case "OUTSPIRAL"

                    getLastChainage = .EndChainage
            End Select
        End With
    End Function

End Class

' Converts the expanded horizontal alignment into cross-section chainage lists, element spans and
' plan coordinates. addChSpacings and the segment queries read the 1-based expandPt array,
' classifying each element by its sequenceCode. The point routines go through pointSegLocation and
' turn its bearing into RTAngle minus that bearing; the drainage variant also extends past either
' end of the alignment. pointLocationNOTUSED and sSpiralIntersectOLD read horizFullPt instead.
' pointLocationNOTUSED keeps its search position in the class fields LastPos and lastChainage from
' one call to the next, and sSpiralIntersectOLD bisects spirals to find where a line crosses them.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ardAssemblyOne
Imports BrxMgd
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports TD.ComponentOne.Spreadsheet.Expressions.Functions
Imports TD.SandDock.Docking
Imports TD.SandDock.Rendering
Partial Public Class clsMyAlignment

#Region "declarations"

#End Region
    ''' <summary>
    ''' Produces the intermediate cross-section chainages inside each element, at multiples of the
    ''' spacing for that element type. Points that fall within SmallNum of an element's own
    ''' boundaries are left out. Each spacing must be positive, because a zero or negative step
    ''' never moves segmentChainage towards the loop limit.
    ''' </summary>
    Public Sub addChSpacings(xsectTangent As Double, xsectArc As Double, xsectSpiral As Double, ByRef geomList As List(Of clsAlignmentGeometryPt))

        ' Because geomList is ByRef, the caller's variable is replaced by a new list, so any
        ' earlier contents are dropped rather than appended to.
        geomList = New List(Of clsAlignmentGeometryPt)
        Dim segmentChainage As Double
        Dim aPoint As clsAlignmentGeometryPt
        ' expandPt is walked from index 1, so element 0 never contributes points.
        For ip1 As Integer = 1 To UBound(expandPt)
            Select Case UCase(expandPt(ip1).sequenceCode)
                Case Is = "INSPIRAL"
                    If expandPt(ip1).CurveInSpiral > SmallNum Then
                        ' CInt rounds the quotient to the nearest whole number, so this can land
                        ' just below the start. With startChainage 123.4 and spacing 20, 6.17
                        ' rounds to 6, giving 120, and the next line moves it up to 140. With a
                        ' start of 135, 6.75 rounds to 7, giving 140 directly.
                        segmentChainage = CInt((expandPt(ip1).startChainage) / xsectSpiral) * xsectSpiral
                        If segmentChainage + SmallNum < expandPt(ip1).startChainage Then
                            segmentChainage = segmentChainage + xsectSpiral
                        End If
                        ' An in-spiral spans from startChainage to startcurveChainage. The strict
                        ' less-than, together with the SmallNum test below, keeps both ends out of
                        ' the list.
                        Do While segmentChainage < expandPt(ip1).startcurveChainage
                            If Math.Abs(segmentChainage - expandPt(ip1).startChainage) < SmallNum Or Math.Abs(segmentChainage - expandPt(ip1).startcurveChainage) < SmallNum Then
                                'don't add it
                            Else
                                aPoint = New clsAlignmentGeometryPt
                                aPoint.chainage = segmentChainage
                                aPoint.geomID = alignmentLabellingPts.inspiral
                                ' Spiral points carry the full circular radius of the curve rather
                                ' than the varying radius at that chainage.
                                aPoint.radius = expandPt(ip1).curveRadius
                                geomList.Add(aPoint)
                            End If
                            segmentChainage = segmentChainage + xsectSpiral
                        Loop
                    End If
                Case Is = "CURVE"
                    ' The arc part runs from startcurveChainage to StartOutSpiralChainage and is
                    ' only sampled when the element has a positive radius.
                    If expandPt(ip1).curveRadius > 0 Then
                        segmentChainage = CInt((expandPt(ip1).startcurveChainage) / xsectArc) * xsectArc
                        If segmentChainage + SmallNum < expandPt(ip1).startcurveChainage Then
                            segmentChainage = segmentChainage + xsectArc
                        End If
                        Do While segmentChainage < expandPt(ip1).StartOutSpiralChainage
                            If Math.Abs(segmentChainage - expandPt(ip1).startcurveChainage) < SmallNum Or Math.Abs(segmentChainage - expandPt(ip1).StartOutSpiralChainage) < SmallNum Then
                                'don't add it
                            Else
                                aPoint = New clsAlignmentGeometryPt
                                aPoint.chainage = segmentChainage
                                aPoint.geomID = alignmentLabellingPts.arc
                                aPoint.radius = expandPt(ip1).curveRadius
                                geomList.Add(aPoint)
                            End If
                            segmentChainage = segmentChainage + xsectArc
                        Loop
                    End If
                Case Is = "OUTSPIRAL"
                    ' Both spiral cases are skipped when the spiral length is no more than
                    ' SmallNum, which treats a curve with no transition as having none.
                    If expandPt(ip1).CurveOutSpiral > SmallNum Then
                        segmentChainage = CInt((expandPt(ip1).StartOutSpiralChainage) / xsectSpiral) * xsectSpiral
                        If segmentChainage + SmallNum < expandPt(ip1).StartOutSpiralChainage Then
                            segmentChainage = segmentChainage + xsectSpiral
                        End If
                        ' The out-spiral covers StartOutSpiralChainage to EndChainage and uses the
                        ' same spacing as the in-spiral.
                        Do While segmentChainage < expandPt(ip1).EndChainage
                            If Math.Abs(segmentChainage - expandPt(ip1).EndChainage) < SmallNum Or Math.Abs(segmentChainage - expandPt(ip1).StartOutSpiralChainage) < SmallNum Then
                                'don't add it
                            Else
                                aPoint = New clsAlignmentGeometryPt
                                aPoint.chainage = segmentChainage
                                aPoint.geomID = alignmentLabellingPts.outspiral
                                aPoint.radius = expandPt(ip1).curveRadius
                                geomList.Add(aPoint)
                            End If
                            segmentChainage = segmentChainage + xsectSpiral
                        Loop
                    End If
                Case Is = "TANGENT"
                    ' Tangent elements run from startChainage to EndChainage and are sampled
                    ' unconditionally. Their points keep the default radius because none is
                    ' assigned.
                    segmentChainage = CInt((expandPt(ip1).startChainage) / xsectTangent) * xsectTangent
                    If segmentChainage + SmallNum < expandPt(ip1).startChainage Then
                        segmentChainage = segmentChainage + xsectTangent
                    End If
                    Do While segmentChainage < expandPt(ip1).EndChainage
                        If Math.Abs(segmentChainage - expandPt(ip1).EndChainage) < SmallNum Or (Math.Abs(segmentChainage - expandPt(ip1).startChainage) < SmallNum) Then
                            'not required
                        Else
                            aPoint = New clsAlignmentGeometryPt
                            aPoint.chainage = segmentChainage
                            aPoint.geomID = alignmentLabellingPts.tangent
                            geomList.Add(aPoint)
                        End If
                        segmentChainage = segmentChainage + xsectTangent
                    Loop
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Appends a chainage to the 1-based array dCh and increments iCounter. When bCheck is True, a
    ''' value within SmallNum of any entry already stored is ignored, and iCounter and dCh are then
    ''' left untouched.
    ''' </summary>
    Private Sub AddChainage(ByRef dCh() As TagALIGN, ByRef iCounter As Integer, ByRef Chainage As Double, ByRef iCode As String, Optional ByRef bCheck As Boolean = True)


        If bCheck = True Then
            'Purpose:   To make sure that the chainage is not a duplicate
            If iCounter >= 1 Then
                ' The duplicate test is a linear scan over every stored entry, so the cost of each
                ' add grows with the array size.
                For i As Integer = 1 To iCounter
                    If Math.Abs(Chainage - dCh(i).value) < SmallNum Then Exit Sub
                Next i
            End If
        End If
        'Purpose:   Adds a chainage to the array dCh
        iCounter = iCounter + 1
        ' ReDim Preserve grows the array by exactly one slot per accepted chainage. Element 0 is
        ' never filled, and each Index equals its own array position.
        ReDim Preserve dCh(iCounter)
        dCh(iCounter).value = Chainage
        dCh(iCounter).Index = iCounter
        dCh(iCounter).aCode = iCode


    End Sub


    ''' <summary>
    ''' Returns pointSegLocation's success flag together with the coordinates at the given station
    ''' and offset. The radius, position and IP number that pointSegLocation finds are thrown away.
    ''' </summary>
    Public Function pointLocation(station As Double, offset As Double, ByRef x As Double, ByRef y As Double, ByRef bear As Double) As Boolean
        'the exposed function suitable for other classes and libraries
        Dim started As Boolean
        Dim curveRadius As Double
        Dim Position As Integer
        Dim IPNumber As Integer
        started = pointSegLocation(station, offset, x, y, bear, curveRadius, Position, IPNumber)
        ' The bearing from pointSegLocation is handed back as RTAngle minus that bearing, which is
        ' the convention this public entry point exposes to callers.
        bear = RTAngle - bear

        Return started

    End Function
    ''' <summary>
    ''' Behaves like pointLocation, but when pointSegLocation fails it extrapolates from the nearer
    ''' end of the alignment and always reports success in that case.
    ''' </summary>
    Public Function pointLocationDrainage(station As Double, offset As Double, ByRef x As Double, ByRef y As Double, ByRef bear As Double) As Boolean
        'the exposed function suitable for other classes and libraries
        Dim started As Boolean
        Dim curveRadius As Double
        Dim Position As Integer
        Dim IPNumber As Integer
        started = pointSegLocation(station, offset, x, y, bear, curveRadius, Position, IPNumber)
        bear = RTAngle - bear
        'need to cope with the points beyond the ends of the alignment
        If Not started Then
            Dim x2, y2, Brg2 As Double
            Dim sta As Double
            Dim sta2 As Double
            ' At or beyond endingStation, the geometry is evaluated SmallNum inside the end. That
            ' keeps the offset point and bearing on the last element; the success flag of that
            ' inner call is not examined.
            If station >= endingStation Then
                sta = endingStation
                sta2 = sta - SmallNum
                pointSegLocation(sta2, offset, x2, y2, Brg2, curveRadius, Position, IPNumber)

                ' The distance past the end is then applied from the offset point along the raw
                ' end bearing Brg2. With endingStation 1000 and station 1012.5, sPBBandD receives
                ' a distance of 12.5.
                sta2 = station - sta
                sPBBandD(x2, y2, Brg2, sta2, x, y)
                ' The bearing uses the same RTAngle conversion as the on-alignment case, so
                ' callers get one convention either way.
                bear = RTAngle - Brg2
                started = True
            Else
                ' Every other failure is treated as lying before the start. The signed distance
                ' station minus startingStation, which is negative ahead of the start, is passed
                ' to sPBBandD from a point SmallNum inside the start.
                sta = startingStation
                sta2 = sta + SmallNum
                pointSegLocation(sta2, offset, x2, y2, Brg2, curveRadius, Position, IPNumber)

                sta2 = station - sta
                sPBBandD(x2, y2, Brg2, sta2, x, y)
                bear = RTAngle - Brg2
                started = True
            End If
        Else
        End If
        Return started

    End Function

    ''' <summary>
    ''' Finds the first expandPt entry whose ipCounter matches and returns its chainage span, radius
    ''' and type. If there is no match, the method exits and leaves all ByRef outputs exactly as the
    ''' caller passed them.
    ''' </summary>
    Public Sub returnArcSegment(ipCounter As Integer, ByRef startChain As Double, ByRef endChain As Double, ByRef radius As Double, ByRef curveType As String)
        Dim position As Integer = -1
        For ip As Integer = 1 To UBound(expandPt)
            If expandPt(ip).ipCounter = ipCounter Then
                position = ip
                Exit For
            End If
        Next ip
        ' position stays at -1 only when no entry matched. The loop never produces a value above
        ' UBound.
        If position < 0 OrElse position > UBound(expandPt) Then Exit Sub
        startChain = expandPt(position).startChainage
        endChain = expandPt(position).EndChainage
        radius = expandPt(position).curveRadius
        curveType = EntType(position)
        ' Only spirals get a narrowed span here. A CURVE entry keeps the full startChainage to
        ' EndChainage range, whereas returnSegment narrows it to the arc alone.
        If expandPt(position).sequenceCode = "INSPIRAL" Then
            startChain = expandPt(position).startChainage
            endChain = expandPt(position).startcurveChainage

        ElseIf expandPt(position).sequenceCode = "OUTSPIRAL" Then
            startChain = expandPt(position).StartOutSpiralChainage
            endChain = expandPt(position).EndChainage

        End If


    End Sub

    ''' <summary>
    ''' Looks up an element directly by array position instead of by IP number, and also returns
    ''' that element's ipCounter. The span is narrowed to the part named by sequenceCode.
    ''' </summary>
    Public Sub returnSegment(position As Integer, ByRef startChain As Double, ByRef endChain As Double, ByRef radius As Double, ByRef curveType As String, ByRef ipNumber As Integer)

        ' Only the upper bound is checked. An out-of-range position that is too high leaves every
        ' output unchanged.
        If position > UBound(expandPt) Then Exit Sub
        startChain = expandPt(position).startChainage
        endChain = expandPt(position).EndChainage
        radius = expandPt(position).curveRadius
        curveType = EntType(position)
        ipNumber = expandPt(position).ipCounter
        If expandPt(position).sequenceCode = "INSPIRAL" Then
            startChain = expandPt(position).startChainage
            endChain = expandPt(position).startcurveChainage
        ElseIf expandPt(position).sequenceCode = "OUTSPIRAL" Then
            startChain = expandPt(position).StartOutSpiralChainage
            endChain = expandPt(position).EndChainage
        ElseIf expandPt(position).sequenceCode = "CURVE" Then

            ' For CURVE entries only the circular arc is reported, which matches the limits
            ' addChSpacings uses for arc points.
            startChain = expandPt(position).startcurveChainage
            endChain = expandPt(position).StartOutSpiralChainage

        End If


    End Sub

    ''' <summary>
    ''' Computes the coordinates, bearing, radius, element type (1 arc, 2 spiral, 0 otherwise) and
    ''' hand at a chainage and offset by searching horizFullPt. The search starts at the cached
    ''' LastPos, which speeds up calls with increasing chainages.
    ''' </summary>
    Public Function pointLocationNOTUSED(ByRef StartPos As Double,
    ByRef offset As Double, ByRef xOff As Double, ByRef yOff As Double, ByRef Brg As Double,
    ByRef dCurveRadius As Double, ByRef elType As Integer, ByRef iHand As Integer) As Boolean
        Dim success As Boolean = False
        Dim xi As Integer
        Dim valR As Double
        Dim valT As Double
        Dim valL As Double
        Dim x2, y2 As Double
        Dim lastX As Double = UndefDbl
        Dim lastY As Double = UndefDbl
        'Purpose:   Calculates the x and y offset of a point given
        '           the Chainage and the offset from the alignment

        '           also returns the bearing and radius of the point
        xOff = UndefDbl
        ' These defaults are what the caller gets back when the station lies past the last element
        ' and the search is skipped.
        yOff = UndefDbl
        Brg = 0
        dCurveRadius = LargeNum
        elType = 0
        iHand = 0
        ' A lastChainage below TestDbl is treated as not yet set, so the cached position restarts.
        If lastChainage < TestDbl Then lastChainage = StartPos : LastPos = 0
        ' Moving backwards along the alignment invalidates the cache, because the search only
        ' walks forward from LastPos.
        If StartPos < lastChainage Then LastPos = 0 : lastChainage = StartPos
        lastChainage = StartPos
        If LastPos = 0 Then LastPos = 1
        ' The cached element must not start after the requested station, allowing 1e-6; otherwise
        ' the search restarts at element 1.
        If horizFullPt(LastPos).startChainage > StartPos + 0.000001 Then LastPos = 1

        ' Stations more than 1e-6 beyond the final EndChainage fall through with success False and
        ' the default outputs.
        If horizFullPt(UBound(horizFullPt)).EndChainage < StartPos - 0.000001 Then

        Else

            For xi = LastPos To UBound(horizFullPt)
                'need to also get anything before the start of the first road... connect this to the roads here
                If xi = UBound(horizFullPt) Then
                    If Math.Abs(StartPos - horizFullPt(xi - 1).EndChainage) < SmallNum Then
                        lastX = horizFullPt(xi - 1).OutTanX
                        lastY = horizFullPt(xi - 1).OutTanY
                        Brg = horizFullPt(xi - 1).OutBearing : FixBearing(Brg)
                        LastPos = xi
                        success = True
                        ' Offsets smaller than 1e-6 in size return the centreline point itself.
                        ' Otherwise the point is moved sideways along the bearing plus RTAngle.
                        If Math.Abs(offset) > 0.000001 Then
                            valT = Brg + RTAngle
                            sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                        Else : xOff = lastX : yOff = lastY
                        End If
                        Exit For
                    ElseIf Math.Abs(StartPos - horizFullPt(xi).EndChainage) < SmallNum Then
                        lastX = horizFullPt(xi).OutTanX
                        lastY = horizFullPt(xi).OutTanY
                        Brg = horizFullPt(xi - 1).OutBearing : FixBearing(Brg)
                        LastPos = xi
                        success = True
                        If Math.Abs(offset) > 0.000001 Then
                            valT = Brg + RTAngle
                            sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                        Else : xOff = lastX : yOff = lastY
                        End If
                        Exit For
                    Else
                        ' Bearings are measured so that x moves by sin and y by cos. A bearing of
                        ' zero therefore runs along +Y, and the point lies the chainage difference
                        ' along the outgoing tangent.
                        lastX = horizFullPt(xi - 1).OutTanX + Math.Sin(horizFullPt(xi - 1).OutBearing) * (StartPos - horizFullPt(xi - 1).EndChainage)
                        lastY = horizFullPt(xi - 1).OutTanY + Math.Cos(horizFullPt(xi - 1).OutBearing) * (StartPos - horizFullPt(xi - 1).EndChainage)
                        Brg = horizFullPt(xi - 1).OutBearing : FixBearing(Brg)
                        LastPos = xi
                        success = True
                        If Math.Abs(offset) > 0.000001 Then
                            valT = Brg + RTAngle
                            sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                        Else : xOff = lastX : yOff = lastY
                        End If
                        Exit For

                    End If
                End If
                ' Elements that end before the station are skipped by comparing against the start
                ' of the following element, which makes xi + 1 a valid index on every iteration
                ' that reaches this test.
                If StartPos > horizFullPt(xi + 1).startChainage Then Continue For
                If horizFullPt(xi).CurveInSpiral > SmallNum Then

                    If StartPos >= horizFullPt(xi).startChainage And StartPos < horizFullPt(xi).startcurveChainage Then
                        ' valL is the distance travelled into the in-spiral, measured from its
                        ' tangent point, and calcSpiralXY gets the True flag for the entry
                        ' direction.
                        valL = StartPos - horizFullPt(xi).startChainage

                        With horizFullPt(xi)
                            'note: even though going into the curve open, bearing here is defined in the same way as going out
                            calcSpiralXY(valL, .CurveInSpiral, .curveRadius, .InTanX, .InTanY, .InBearing, .iHand, lastX, lastY, valR, Brg, True)

                            dCurveRadius = valR
                            iHand = .iHand
                        End With
                        elType = 2
                        FixBearing(Brg)
                        LastPos = xi
                        success = True
                        If Math.Abs(offset) > 0.000001 Then
                            valT = Brg + RTAngle
                            sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                        Else : xOff = lastX : yOff = lastY
                        End If
                        Exit For
                    End If
                End If
                If xi > 1 Then
                    ' Arc points are accepted within SmallNum of either arc end, so values at the
                    ' boundaries count as arc points rather than spiral points.
                    If StartPos + SmallNum >= horizFullPt(xi).startcurveChainage And StartPos - SmallNum <= horizFullPt(xi).StartOutSpiralChainage Then

                        With horizFullPt(xi)
                            dCurveRadius = .curveRadius : iHand = .iHand : elType = 1
                            ' Exactly at an arc end, the stored end coordinates are used. The
                            ' tangent bearing there is the bearing to the centre turned by RTAngle
                            ' in the direction given by iHand.
                            If Math.Abs(StartPos - .startcurveChainage) < SmallNum Then
                                lastX = .StartCveX : lastY = .StartCveY : Brg = .InBearingToCentre + RTAngle * .iHand : FixBearing(Brg)
                                LastPos = xi
                                success = True
                                If Math.Abs(offset) > 0.000001 Then
                                    valT = Brg + RTAngle
                                    sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                                Else : xOff = lastX : yOff = lastY
                                End If
                                Exit For
                            ElseIf Math.Abs(StartPos - .StartOutSpiralChainage) < SmallNum Then
                                lastX = .EndCveX : lastY = .EndCveY : Brg = .OutBearingToCentre + RTAngle * .iHand : FixBearing(Brg)
                                LastPos = xi
                                success = True
                                If Math.Abs(offset) > 0.000001 Then
                                    valT = Brg + RTAngle
                                    sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                                Else : xOff = lastX : yOff = lastY
                                End If
                                Exit For
                            End If
                            ' The direction from the centre sweeps by arc length divided by
                            ' radius, signed by iHand. For example, 50 m into a 200 m radius arc
                            ' it turns 0.25 radians from InBearingToCentre.
                            valL = .InBearingToCentre + .iHand * (StartPos - .startcurveChainage) / .curveRadius
                            ' The point lies one radius from the centre along valL, using the same
                            ' sin for x and cos for y convention.
                            lastX = .CurveCentrex + Math.Sin(valL) * .curveRadius
                            lastY = .CurveCentreY + Math.Cos(valL) * .curveRadius
                            Brg = valL + RTAngle * .iHand : FixBearing(Brg)
                            LastPos = xi : success = True
                            If Math.Abs(offset) > 0.000001 Then
                                valT = Brg + RTAngle
                                sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                            Else : xOff = lastX : yOff = lastY
                            End If
                            Exit For
                        End With


                    End If

                End If
                If horizFullPt(xi).CurveOutSpiral > SmallNum Then

                    If StartPos >= horizFullPt(xi).StartOutSpiralChainage And StartPos < horizFullPt(xi).EndChainage Then
                        With horizFullPt(xi)
                            ' Out-spiral lengths are measured back from the tangent end. On a 60 m
                            ' spiral, a station 20 m past StartOutSpiralChainage gives valL = 40,
                            ' and calcSpiralXY is then called with the False flag.
                            valL = StartPos - .StartOutSpiralChainage : valL = .CurveOutSpiral - valL
                            calcSpiralXY(valL, .CurveOutSpiral, .curveRadius, .OutTanX, .OutTanY, .OutBearing, .iHand, lastX, lastY, valR, Brg, False)
                            dCurveRadius = valR
                            iHand = .iHand
                            elType = 2
                            FixBearing(Brg)
                            LastPos = xi
                            success = True
                            If Math.Abs(offset) > 0.000001 Then
                                valT = Brg + RTAngle

                                sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                            Else : xOff = lastX : yOff = lastY
                            End If
                        End With
                        Exit For

                    End If

                End If
                ' This case is the straight between this element's end and the next element's
                ' start.
                If StartPos + SmallNum > horizFullPt(xi).EndChainage And StartPos - SmallNum <= horizFullPt(xi + 1).startChainage Then

                    ' At either end of the straight, the stored tangent point and bearing are used
                    ' directly, so the result matches the neighbouring element exactly.
                    If Math.Abs(StartPos - horizFullPt(xi).EndChainage) < SmallNum Then
                        lastX = horizFullPt(xi).OutTanX
                        lastY = horizFullPt(xi).OutTanY
                        Brg = horizFullPt(xi).OutBearing : FixBearing(Brg)
                        LastPos = xi
                        success = True
                        If Math.Abs(offset) > 0.000001 Then
                            valT = Brg + RTAngle
                            sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                        Else : xOff = lastX : yOff = lastY
                        End If
                        Exit For
                    ElseIf Math.Abs(StartPos - horizFullPt(xi + 1).startChainage) < SmallNum Then
                        lastX = horizFullPt(xi + 1).InTanX
                        lastY = horizFullPt(xi + 1).InTanY
                        Brg = horizFullPt(xi + 1).InBearing : FixBearing(Brg)
                        LastPos = xi
                        success = True
                        If Math.Abs(offset) > 0.000001 Then
                            valT = Brg + RTAngle
                            sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                        Else : xOff = lastX : yOff = lastY
                        End If
                        Exit For
                    Else
                        ' Inside the straight, the point is projected from this element's OutTan
                        ' point along its OutBearing by the distance past EndChainage.
                        lastX = horizFullPt(xi).OutTanX + Math.Sin(horizFullPt(xi).OutBearing) * (StartPos - horizFullPt(xi).EndChainage)
                        lastY = horizFullPt(xi).OutTanY + Math.Cos(horizFullPt(xi).OutBearing) * (StartPos - horizFullPt(xi).EndChainage)
                        Brg = horizFullPt(xi).OutBearing : FixBearing(Brg)
                        LastPos = xi
                        success = True
                        If Math.Abs(offset) > 0.000001 Then
                            valT = Brg + RTAngle
                            sPBBandD(lastX, lastY, valT, offset, xOff, yOff)
                        Else : xOff = lastX : yOff = lastY
                        End If
                        Exit For

                    End If
                End If
            Next xi


        End If
        ' LastPos now marks the element that was matched, and the next call can start its search
        ' there.
        Return success

    End Function

    ''' <summary>
    ''' For every element from index 2 with a spiral, finds where that spiral crosses the line
    ''' through (x1,y1) and (x2,y2). Among all crossings it keeps the one whose LPerp offset from
    ''' the line p3 to p1 is smallest in size. minOffset is a running minimum, so the caller must
    ''' seed it before the call.
    ''' </summary>
    Private Sub sSpiralIntersectOLD(ByRef x1 As Double, ByRef y1 As Double, ByRef xCL As Double, ByRef yCL As Double, ByRef x2 As Double, ByRef y2 As Double _
    , ByRef minOffset As Double, ByRef theOffset As Double, ByRef minChainage As Double, ByRef xInt As Double, ByRef yInt As Double, ByRef dLength As Double, ByRef InOut As String, ByRef IPNum As Integer)

        ' These values are returned unchanged when no crossing improves minOffset, which lets a
        ' caller tell that no spiral was hit.
        IPNum = 0
        InOut = "A"

        Dim ix1 As Double
        Dim iy1 As Double
        ' (ix1, iy1) is the point (xCL, yCL) moved by the line direction rotated through a right
        ' angle. p3 and p1 therefore form a line perpendicular to the search line.
        ix1 = xCL - (y2 - y1)
        iy1 = yCL + (x2 - x1)

        Dim i As Integer
        Dim p1, p2, pi, p3 As point
        Dim aPoint As point
        Dim L1, L2, LM As SpLineInt

        p3.X = xCL : p3.Y = yCL : p1.X = ix1 : p1.Y = iy1 : p2.X = x1 : p2.Y = y1 : pi.X = x2 : pi.Y = y2
        Dim ia As Double
        Dim ib As Double
        Dim ic As Double
        Dim iSum As Double
        Dim ig As Double
        Dim x As Double
        Dim y As Double
        Dim i4 As Integer = 0

        'First see if the first spiral actually starts
        ia = pi.Y - p2.Y : ib = -(pi.X - p2.X) : ic = -(ia * p2.X + ib * p2.Y)

        ' ia, ib and ic describe the search line in the form ia*x + ib*y + ic = 0. Dividing by
        ' iSum turns each evaluation into a signed perpendicular distance.
        iSum = Math.Sqrt(ia * ia + ib * ib)
        ' When the two line points coincide the line has no direction, so the method returns with
        ' IPNum 0 and InOut "A".
        If iSum = 0 Then Exit Sub
        Dim startOffset As Double
        For i = 2 To UBound(horizFullPt)
            If horizFullPt(i).CurveInSpiral > SmallNum Then
                i4 = 0


                ' The bisection brackets the in-spiral between length 0 at the tangent point (L1)
                ' and its full length at the curve start (LM). Each end's signed distance from the
                ' line is computed first.
                LM.x1 = horizFullPt(i).StartCveX : LM.y1 = horizFullPt(i).StartCveY : L1.x1 = horizFullPt(i).InTanX : L1.y1 = horizFullPt(i).InTanY : LM.length = horizFullPt(i).CurveInSpiral
                LM.offset = LM.x1 * ia + LM.y1 * ib + ic
                LM.offset = LM.offset / iSum : L1.length = 0 : L1.offset = L1.x1 * ia + L1.y1 * ib + ic
                L1.offset = L1.offset / iSum : i4 = 0

                Do
                    'Using Bisection method
                    L2.length = (LM.length + L1.length) / 2.0#
                    ' The loop is capped at 40 halvings. For an 80 m spiral that narrows the
                    ' bracket to under 1e-10 m, even if XsectTol is never reached.
                    i4 = i4 + 1 : If i4 > 40 Then Exit Do

                    Call calcSpiralXY(L2.length, horizFullPt(i).CurveInSpiral, horizFullPt(i).curveRadius, horizFullPt(i).InTanX, horizFullPt(i).InTanY, horizFullPt(i).InBearing, horizFullPt(i).iHand, L2.x1, L2.y1, x, y, True)

                    L2.offset = L2.x1 * ia + L2.y1 * ib + ic
                    L2.offset = L2.offset / iSum

                    ' On the first pass, if both ends and the midpoint lie on the same side of the
                    ' line, the spiral is taken as not crossed and is skipped.
                    If i4 = 1 Then
                        If LM.offset < 0 And L1.offset < 0 And L2.offset < 0 Then
                            Exit Do
                        ElseIf LM.offset > 0 And L1.offset > 0 And L2.offset > 0 Then
                            Exit Do
                        End If
                    End If


                    ' The midpoint becomes a candidate once its distance from the line is within
                    ' XsectTol. It only replaces the stored result if its LPerp offset is smaller
                    ' than the best found so far.
                    If Math.Abs(L2.offset) < XsectTol Then
                        aPoint.X = L2.x1 : aPoint.Y = L2.y1
                        Call LPerp(p3, p1, aPoint, startOffset)
                        If Math.Abs(startOffset) < minOffset Then
                            minOffset = Math.Abs(startOffset) : theOffset = startOffset
                            xInt = L2.x1 : yInt = L2.y1 : dLength = L2.length
                            ' For an in-spiral, the crossing chainage is the spiral start plus the
                            ' length reached from the tangent point.
                            InOut = "I" : IPNum = i : minChainage = horizFullPt(i).startChainage + dLength
                        End If
                        Exit Do


                    Else

                        ' The midpoint replaces whichever bracket end shares its sign, so the two
                        ' ends keep straddling the line. When no end shares its sign, the search
                        ' stops.
                        If L2.offset < 0 And LM.offset < 0 Then
                            LM = L2
                        ElseIf L2.offset < 0 And L1.offset < 0 Then
                            L1 = L2
                        ElseIf L2.offset > 0 And LM.offset > 0 Then
                            LM = L2
                        ElseIf L2.offset > 0 And L1.offset > 0 Then
                            L1 = L2
                        Else
                            Exit Do
                        End If
                    End If

                Loop
            End If
            If horizFullPt(i).CurveOutSpiral > SmallNum Then

                i4 = 0

                ' The out-spiral is bracketed the same way, from its outgoing tangent point
                ' (length 0) to the curve end (full length).
                LM.x1 = horizFullPt(i).EndCveX : LM.y1 = horizFullPt(i).EndCveY : L1.x1 = horizFullPt(i).OutTanX : L1.y1 = horizFullPt(i).OutTanY : LM.length = horizFullPt(i).CurveOutSpiral
                LM.offset = LM.x1 * ia + LM.y1 * ib + ic
                LM.offset = LM.offset / iSum : L1.length = 0 : L1.offset = L1.x1 * ia + L1.y1 * ib + ic
                L1.offset = L1.offset / iSum : i4 = 0

                Do
                    'Using Bisection method
                    L2.length = (LM.length + L1.length) / 2.0#
                    i4 = i4 + 1 : If i4 > 40 Then Exit Do

                    Call calcSpiralXY(L2.length, horizFullPt(i).CurveOutSpiral, horizFullPt(i).curveRadius, horizFullPt(i).OutTanX, horizFullPt(i).OutTanY, horizFullPt(i).OutBearing, horizFullPt(i).iHand, L2.x1, L2.y1, x, y, False)
                    L2.offset = L2.x1 * ia + L2.y1 * ib + ic
                    L2.offset = L2.offset / iSum
                    If i4 = 1 Then
                        If LM.offset < 0 And L1.offset < 0 And L2.offset < 0 Then
                            Exit Do
                        ElseIf LM.offset > 0 And L1.offset > 0 And L2.offset > 0 Then
                            Exit Do
                        End If
                    End If
                    If Math.Abs(L2.offset) < XsectTol Then
                        aPoint.X = L2.x1 : aPoint.Y = L2.y1
                        Call LPerp(p3, p1, aPoint, startOffset)
                        If Math.Abs(startOffset) < minOffset Then
                            minOffset = Math.Abs(startOffset) : theOffset = startOffset
                            xInt = L2.x1 : yInt = L2.y1 : dLength = L2.length
                            ' Out-spiral lengths are measured from the tangent end, so the
                            ' crossing chainage is EndChainage minus that length.
                            InOut = "O" : IPNum = i : minChainage = horizFullPt(i).EndChainage - dLength
                        End If
                        Exit Do

                    Else

                        If L2.offset < 0 And LM.offset < 0 Then
                            LM = L2
                        ElseIf L2.offset < 0 And L1.offset < 0 Then
                            L1 = L2
                        ElseIf L2.offset > 0 And LM.offset > 0 Then
                            LM = L2
                        ElseIf L2.offset > 0 And L1.offset > 0 Then
                            L1 = L2
                        Else
                            Exit Do
                        End If
                    End If

                Loop
            End If
        Next i

    End Sub
End Class

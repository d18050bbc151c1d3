Option Compare Text
Option Explicit On

Partial Public Class clsMyAlignment


#Region "Declare French Variables"


    '   Could not find  a method to improve arc re-location based on the resulting tangent lengths
    '   Difficulty was maintaining the control points, spiral parameters and intersection angles.
    '   Had a clear method but this still left a suspect first or second point in the Arc intersection.
    '   This needs links to functions within the clsInput class, so will create separately and use it to generate alignments
    '
    'horizontal alignment points constants
    'added July 2012 from alignment (horizontal) structures

    'Defined minor intersectionAngle, spiral in and spiral out angles

    'define spiral related K values

#End Region

    ''' <summary>
    ''' Returns 0 when the two segments cross, 1 when they are parallel (under = 0), and -1 when the
    ''' lines meet outside either segment. With CalcRegardless True, a -1 result still carries the
    ''' point where the infinite lines meet. For (0,0)-(4,4) against (0,4)-(4,0), uA = -16 and under
    ''' = -32, so the point is (0 + (-16*4)/-32, 0 + (-16*4)/-32) = (2,2).
    ''' </summary>
    Private Function LineIntersect(ByRef Line1P1 As point, ByRef Line1P2 As point, ByRef Line2P1 As point, _
                           ByRef Line2P2 As point, ByRef ReturnCoords As point, Optional ByRef CalcRegardless As Boolean = False) As Integer
        '   If Status = 0 then a valid line intersection has been found
        'Local copies so we don't loose the original position on exit
        Dim X1 As Double = Line1P1.X
        Dim X2 As Double
        Dim X3 As Double
        Dim X4 As Double
        Dim Y1 As Double = Line1P1.Y
        Dim Y2 As Double
        Dim Y3 As Double
        Dim Y4 As Double
        X2 = Line1P2.X
        Y2 = Line1P2.Y
        X3 = Line2P1.X
        Y3 = Line2P1.Y
        X4 = Line2P2.X
        Y4 = Line2P2.Y
        Dim MinX, MaxX, MinY, MaxY, dX12, dX34, dY12, dY34, dX13, dY13, u, under, uA, uB As Double, Status As Integer


        dX12 = X2 - X1
        dX34 = X3 - X4
        If dX12 < 0 Then
            MaxX = X2
            MinX = X1
        Else
            MaxX = X1
            MinX = X2
        End If
        If dX34 > 0 Then
            If MinX < X4 Or X3 < MaxX Then
                Status = -1
                ReturnCoords.X = 0
                ReturnCoords.Y = 0
                If CalcRegardless = False Then GoTo clean
            End If
        Else
            If MinX < X3 Or X4 < MaxX Then
                Status = -1
                If CalcRegardless = False Then
                    ReturnCoords.X = 0
                    ReturnCoords.Y = 0
                    GoTo clean
                End If
            End If
        End If
        dY12 = Y2 - Y1
        dY34 = Y3 - Y4
        If dY12 < 0 Then
            MaxY = Y2
            MinY = Y1
        Else
            MaxY = Y1
            MinY = Y2
        End If
        If dY34 > 0 Then
            If MinY < Y4 Or Y3 < MaxY Then
                Status = -1
                If CalcRegardless = False Then
                    ReturnCoords.X = 0
                    ReturnCoords.Y = 0
                    GoTo clean
                End If
            End If
        Else
            If MinY < Y3 Or Y4 < MaxY Then
                Status = -1
                If CalcRegardless = False Then
                    ReturnCoords.X = 0
                    ReturnCoords.Y = 0
                    GoTo clean
                End If
            End If
        End If

        dX13 = X1 - X3
        dY13 = Y1 - Y3

        uA = dY34 * dX13 - dX34 * dY13
        under = dY12 * dX34 - dX12 * dY34
        ' Parallel or collinear segments always return 1 with a zero point, even when
        ' CalcRegardless is True.
        If under = 0 Then
            Status = 1
            ReturnCoords.X = 0
            ReturnCoords.Y = 0
        Else
            If under > 0 Then
                If uA < 0 Or uA > under Then
                    Status = -1
                    If CalcRegardless = False Then
                        ReturnCoords.X = 0
                        ReturnCoords.Y = 0
                        GoTo clean
                    End If
                End If
            Else
                If uA > 0 Or uA < under Then
                    Status = -1
                    If CalcRegardless = False Then
                        ReturnCoords.X = 0
                        ReturnCoords.Y = 0
                        GoTo clean
                    End If
                End If
            End If
            uB = dX12 * dY13 - dY12 * dX13
            If under > 0 Then
                If uB < 0 Or uB > under Then
                    Status = -1
                    If CalcRegardless = False Then
                        ReturnCoords.X = 0
                        ReturnCoords.Y = 0
                        GoTo clean
                    End If
                End If
            Else
                If uB > 0 Or uB < under Then
                    Status = -1
                    If CalcRegardless = False Then
                        ReturnCoords.X = 0
                        ReturnCoords.Y = 0
                        GoTo clean
                    End If
                End If
            End If
            u = uA * dX12
            Dim ReturnCoordsX As Double = X1 + u / under
            u = uA * dY12
            Dim ReturnCoordsY As Double = Y1 + u / under
            ReturnCoords.X = ReturnCoordsX
            ReturnCoords.Y = ReturnCoordsY
            If Status = 0 Then
                Status = 0
            End If
        End If

clean:

        Return Status

    End Function

    Private Function convertRadToDecimal(ByRef radians As Double) As Double

        Dim rtn As Double = radians * 180 / cPI

        convertRadToDecimal = rtn

    End Function

    Private Sub roundValue(ByRef number As Double, ByRef roundingFactor As Double, ByRef numDecimals As Double)
        '
        '   Rounds values to the value set by the number of decimal points in the numDecimals argument.
        '   Used to truncate output etc
        '
        If roundingFactor = 0 Then roundingFactor = cTOLERANCE
        If numDecimals = 0 Then numDecimals = cROUNDING
        ' Both rounding arguments are ByRef, so a zero passed in is replaced in the caller's
        ' variable by the default. With factor 0.00001 and step 0.00005, 2.34567 becomes
        ' Fix(46913.6) * 0.00005 = 2.34565.
        number = Fix((number + roundingFactor) / numDecimals) * numDecimals

    End Sub

    'this handle all the spiral calculations at once and save us some time when used in other various modules
    ' as a result of input from arc details (new arc command)

    Private Sub spiralCalcControl(ByRef iErr As Integer)
        Const tangentTOL As Double = 0.01    'Define a tolerance at which to treat a curve as a tangent.
        'Redone March 9 2018
        Dim spiralShiftIn As Double
        Dim spiralShiftOut As Double

        spiralK1 = 0
        spiralK2 = 0
        spiralShiftIn = 0
        spiralShiftOut = 0
        inTangentLengthSpiral = 0
        outTangentLengthSpiral = 0

        ' The K values are only filled for a positive radius. Otherwise they stay at the zero set
        ' above.
        If curveRadius > tangentTOL Then
            spiralIn.computeSpiral2(TransitionInLength, curveRadius)
            spiralOut.computeSpiral2(TransitionOutLength, curveRadius)
            spiralK1 = spiralIn.computedSpiralK
            spiralK2 = spiralOut.computedSpiralK
        End If

        ' Below 0.0001 rad the tangent lengths stay zero. This also keeps the division by
        ' Sin(majorIntersectionAngle) away from zero.
        If Math.Abs(curveRadius) > tangentTOL And Math.Abs(majorIntersectionAngle) > 0.0001 Then
            spiralShiftIn = spiralIn.computedShift
            spiralShiftOut = spiralOut.computedShift

            ' The tangent lengths allow for unequal spirals. The shift difference over Sin(angle)
            ' moves length from one tangent to the other, and it cancels when both shifts are
            ' equal. With shifts and K of zero, R = 100 and a 60 degree deflection, each tangent
            ' is 100 * Tan(30 degrees) = 57.735.
            inTangentLengthSpiral = (curveRadius + spiralShiftIn) * Math.Tan(majorIntersectionAngle / 2) + _
                                     (spiralShiftOut - spiralShiftIn) / Math.Sin(majorIntersectionAngle) + spiralK1
            outTangentLengthSpiral = (curveRadius + spiralShiftOut) * Math.Tan(majorIntersectionAngle / 2) _
                                    - (spiralShiftOut - spiralShiftIn) / Math.Sin(majorIntersectionAngle) + spiralK2
        Else
            spiralShiftIn = 0
            spiralShiftOut = 0
            inTangentLengthSpiral = 0
            outTangentLengthSpiral = 0
        End If


        inSpiralAngle = 0
        outSpiralAngle = 0
        curveArcLength = 0
        minorIntersectionAngle = 0
        iErr = 0


        If Math.Abs(curveRadius) > tangentTOL And majorIntersectionAngle > SmallNum Then
            ' This is the spiral deflection Ls / (2R) in radians. For example, Ls = 50 and R = 200
            ' give 0.125.
            inSpiralAngle = TransitionInLength / (curveRadius * 2)
            outSpiralAngle = TransitionOutLength / (curveRadius * 2)

            minorIntersectionAngle = majorIntersectionAngle - inSpiralAngle - outSpiralAngle
            curveArcLength = curveRadius * (minorIntersectionAngle)

            ' A negative arc means the two spiral deflections exceed the IP deflection, so no
            ' circular arc fits. makeAlign stops on this value.
            If curveArcLength < 0 Then iErr = 1
            'Will need to return an error value and break out of the module in that case.

        End If
    End Sub


    'this handles all the spiral calculations at once and saves some time when used in other modules

    Private Sub calcSpiralXYValues(ByRef dDist As Double, ByRef dSpiral As Double, ByRef dradius As Double, ByRef dAbscissa As Double, _
                                   ByRef dOrdinate As Double)
        'equations given to us for spiral x and y values, which are both in feet
        'calculate the x and y
        '   x = d - d^5 /(40 * R^2 * Ls^2)
        '   y = d^3 / (6 * R * Ls)
        'since this is a function we will assume that all number checking will be done prior to making this call
        'we will force the values to zero, this function is only reached with required values

        dAbscissa = 0
        dOrdinate = 0

        'radius of 0 doesn't matter since we can have spiralOut only, but the spiral length must be greater than zero
        If dSpiral > 0.001 Then
            'FOR CLARITY
            spiralCalcs.computeSpiral(dDist, dSpiral, dradius)
            dAbscissa = spiralCalcs.xValue
            dOrdinate = spiralCalcs.yValue
        End If

    End Sub

    Private Sub calcSpiralXY(ByRef dDist As Double, ByRef dSpiral As Double, ByRef dradius As Double, ByRef TpX As Double, _
                             ByRef TpY As Double, ByRef dBrg As Double, ByRef iHand As Integer, ByRef dPointX As Double, _
                             ByRef dPointY As Double, ByRef dInstantRadius As Double, _
                             ByRef dInstantBrg As Double, ByRef bInSpiralCalc As Boolean)
        'added summary for clarity and easy access
        'Summary
        'There are a couple notes to keep in mind for this function
        '->This function is made to calculate the spiral for 1 spiral at a time, not both
        '->dAbscissa and dOrdinate are in/out variables that are thrown away by the return
        '->The return value for this function is dPointX, dPointY, dInstantRadius, and dInstantBrg
        'Things to Note
        '-> Always ensure that dSpiral > 1 and dRadius > 1 when calling this function.
        '   This will eliminate any sort of runtime exception we may experience
        Dim dAbscissa As Double, dOrdinate As Double

        Dim dIntBrg As Double                      'Some working Bearings ( Set to Brg for clarity )
        Dim iScale As Integer
        Const dConvRads As Double = RTAngle

        'this handle all the spiral calculations at once and saves some time when used in other modules

        'FOR CLARITY
        calcSpiralXYValues(dDist, dSpiral, dradius, dAbscissa, dOrdinate)

        dIntBrg = dBrg
        ' For the out spiral the local axis runs backward from the ST, so the bearing is reversed
        ' and the offset side flipped below.
        If Not bInSpiralCalc Then
            dIntBrg = dBrg + cPI
        End If
        FixBearing(dIntBrg)

        dPointX = TpX + Math.Sin(dIntBrg) * dAbscissa
        dPointY = TpY + Math.Cos(dIntBrg) * dAbscissa
        If bInSpiralCalc Then
            iScale = iHand
        Else
            iScale = -iHand
        End If
        ' Bearings use X = Sin and Y = Cos, so adding a right angle with iScale = 1 offsets to the
        ' right of the direction of travel.
        Dim dTemp As Double = dIntBrg + dConvRads * iScale
        FixBearing(dTemp)                                                               '   ** get the offset coordinate
        dPointX = dPointX + Math.Sin(dTemp) * dOrdinate
        dPointY = dPointY + Math.Cos(dTemp) * dOrdinate

        'radius does not matter as we can have EQ to 0
        'this is the radius at a specific distance of length (dist) along the spiral as it extends to meet the curve
        'the spiral length (Spiral)
        'in other words Spiral >= dist
        'and the origianl curve radius of (R)

        'that means this expression should work
        'Spiral/dist =R/d
        'and thus we have
        '   d = dist/spiral * R
        'this should be safe since we check for spiral > 0 before this call is made
        'assume these before entering the function
        If dDist = 0 Then
            ' At the spiral start the radius is effectively infinite. This large value stands in
            ' for it and avoids a division by zero.
            dInstantRadius = 9999999.0
        Else
            ' The radius falls as the distance grows, reaching the curve radius at the full spiral
            ' length. For Ls = 60 and R = 300, d = 20 gives 900.
            dInstantRadius = dSpiral / dDist * dradius
        End If

        ' d / (2 * rInst) equals d^2 / (2R Ls), the spiral deflection at d. At d = Ls it equals
        ' the spiral angle Ls / (2R).
        dInstantBrg = dIntBrg + dDist / (dInstantRadius * 2) * iScale
        ' Turns the out-spiral bearing back to the forward chainage direction.
        If Not bInSpiralCalc Then
            dInstantBrg = dInstantBrg + cPI
        End If
        FixBearing(dInstantBrg)

    End Sub
    'this calculates the inter angle
    'also it calculates the inBearing at the break pointBrg IN out
    'Another note is that Iang = MajorIntersectionAngle
    Private Sub calcAngle(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, _
                          ByRef x3 As Double, ByRef y3 As Double, ByRef BrgIN As Double, ByRef BrgOut As Double, _
                          ByRef Iang As Double, ByRef iHand As Integer)

        Dim dBrgOut, dBrgDelta As Double
        Const dSmallAngle As Double = 0.00000001        'can't take tan of 90 combination

        'Do we add the angle 180 degrees At Each Break Point to convert it to the bearing of the road into the break point
        BrgIN = calcBearing(x1, y1, x2, y2)
        gdTangentBrgIN = BrgIN  'debug only
        BrgOut = calcBearing(x2, y2, x3, y3)
        gdTangentBrgOUT = BrgOut 'debug only
        ' Folds the bearing difference into 0..pi. With an in bearing of 350 degrees and an out
        ' bearing of 10 degrees, 340 becomes 180 - 340 = -160, then +180 gives 20 degrees.
        Iang = Math.Abs(BrgOut - BrgIN)
        If Iang > cPI Then
            Iang = cPI - Iang
        End If
        If Iang < 0 Then
            Iang = Iang + cPI
        End If
        If Iang = RTAngle Then
            Iang = RTAngle - (dSmallAngle)
        End If
        ' A zero deflection is nudged to a tiny value so it is never exactly zero.
        If Iang = 0 Then
            Iang = dSmallAngle
        End If
        '
        '   Calculate curve hand
        '
        iHand = 1                       ' set curve hand (giCurveHand) to turn right (at IP)
        ' decide if the curve turns to the left (increasing chainage)
        ' should the curve turn left, then change iHand accordingly
        Dim ty As Double
        dBrgOut = BrgOut
        dBrgDelta = BrgIN
        ' iHand is 1 for a right turn and -1 for a left turn. For in 350 degrees and out 10
        ' degrees, ty = -340 degrees, and the wrap-around test below makes it a right turn.
        ty = dBrgOut - dBrgDelta
        If ty < 0 Then iHand = -1                        '  curve turning counter clockwise (left)
        If ty > 0 And ty > cPI Then iHand = -1          '  curve turning counter clockwise (left)
        If ty < 0 And Math.Abs(ty) > cPI Then iHand = 1  '  change needed for bearing wrap around

    End Sub

#Region "setStartChainage"
    Public Sub setStartChainage(ByRef chain As Double)
        'set up the start chainage (probably zero), and date and time information related to this alignment
        dateTime.dateTime = Now
        ' makeAlign copies this into point 1, so it must be set before makeAlign. dateTime must
        ' also already exist here.
        startChainage = chain

    End Sub
#End Region

    Public Sub makeAlign(ByRef iErr As Integer)
        'build the full alignment points (tangent, spiral and curve points) from the intersection points
        ReDim horizFullPt(UBound(HorizAlignIntPt))
        ' ReDim without Preserve zeroes every point. Index 0 is unused, and point 1's out tangent
        ' length stays 0 for the first fit check.
        clearStartEndLine()
        Dim i As Integer
        Dim brgOut As Double, brgIn As Double, intAngle As Double
        Dim curveHand As Integer
        Dim instRadius As Double, instBrg As Double, tanDist As Double
        Dim numIP As Integer = UBound(HorizAlignIntPt)
        Dim ipDist As Double

        ' Case 1 is tested before the last-index case, so a single point is treated as the start
        ' with bearing 0. Intermediate points read i + 1, which always exists because the last
        ' index is handled separately.
        For i = 1 To UBound(HorizAlignIntPt)
            Select Case i
                Case 1
                    'start point
                    horizFullPt(1).Coding = 0
                    horizFullPt(1).IpX = HorizAlignIntPt(1).IntPtX
                    horizFullPt(1).IpY = HorizAlignIntPt(1).IntPtY
                    horizFullPt(1).OutTanX = HorizAlignIntPt(1).IntPtX
                    horizFullPt(1).OutTanY = HorizAlignIntPt(1).IntPtY
                    horizFullPt(1).startChainage = startChainage
                    horizFullPt(1).EndChainage = startChainage
                    horizFullPt(i).startcurveChainage = horizFullPt(i).EndChainage
                    horizFullPt(i).StartOutSpiralChainage = horizFullPt(i).EndChainage
                    horizFullPt(i).CurveInSpiral = 0
                    horizFullPt(i).CurveOutSpiral = 0
                    horizFullPt(i).curveRadius = 0
                    If numIP = 1 Then
                        horizFullPt(i).OutBearing = 0
                    Else
                        horizFullPt(i).OutBearing = calcBearing(horizFullPt(i).IpX, horizFullPt(i).IpY, HorizAlignIntPt(i + 1).IntPtX, HorizAlignIntPt(i + 1).IntPtY)
                    End If

                Case UBound(HorizAlignIntPt)
                    'end point
                    horizFullPt(i).Coding = 2
                    horizFullPt(i).IpX = HorizAlignIntPt(i).IntPtX
                    horizFullPt(i).IpY = HorizAlignIntPt(i).IntPtY
                    horizFullPt(i).OutTanX = HorizAlignIntPt(i).IntPtX
                    horizFullPt(i).OutTanY = HorizAlignIntPt(i).IntPtY
                    horizFullPt(i).InTanX = horizFullPt(i).IpX
                    horizFullPt(i).InTanY = horizFullPt(i).IpY
                    horizFullPt(i).InBearing = horizFullPt(i - 1).OutBearing
                    tanDist = fPBDist(horizFullPt(i).IpX, horizFullPt(i).IpY, horizFullPt(i - 1).OutTanX, horizFullPt(i - 1).OutTanY)
                    horizFullPt(i).startChainage = horizFullPt(i - 1).EndChainage + tanDist
                    horizFullPt(i).EndChainage = horizFullPt(i).startChainage
                    horizFullPt(i).startcurveChainage = horizFullPt(i).EndChainage
                    horizFullPt(i).StartOutSpiralChainage = horizFullPt(i).EndChainage
                    horizFullPt(i).CurveInSpiral = 0
                    horizFullPt(i).CurveOutSpiral = 0
                    horizFullPt(i).curveRadius = 0
                    ' The previous curve's out tangent must fit within the final straight. Overlap
                    ' up to 0.0005 is tolerated for rounding.
                    ipDist = fPBDist(horizFullPt(i).IpX, horizFullPt(i).IpY, horizFullPt(i - 1).IpX, horizFullPt(i - 1).IpY)
                    'the previous curve must fit before the end point
                    If ipDist - horizFullPt(i - 1).outTangentLengthSpiral < -0.0005 Then
                        iErr = 2
                        Exit Sub
                    End If

                Case Else
                    'intermediate intersection point with curve and spirals
                    horizFullPt(i).Coding = 1
                    horizFullPt(i).IpX = HorizAlignIntPt(i).IntPtX
                    horizFullPt(i).IpY = HorizAlignIntPt(i).IntPtY
                    horizFullPt(i).CurveInSpiral = HorizAlignIntPt(i).LengthTransIn
                    horizFullPt(i).CurveOutSpiral = HorizAlignIntPt(i).LengthTransOut
                    horizFullPt(i).curveRadius = HorizAlignIntPt(i).radius
                    ' The per-IP values are copied into the class fields that spiralCalcControl
                    ' reads.
                    TransitionInLength = horizFullPt(i).CurveInSpiral
                    TransitionOutLength = horizFullPt(i).CurveOutSpiral
                    curveRadius = horizFullPt(i).curveRadius
                    gdInTangentX = horizFullPt(i - 1).IpX
                    gdInTangentY = horizFullPt(i - 1).IpY
                    gdIntersectionX = horizFullPt(i).IpX
                    gdIntersectionY = horizFullPt(i).IpY
                    gdOutTangentX = HorizAlignIntPt(i + 1).IntPtX
                    gdOutTangentY = HorizAlignIntPt(i + 1).IntPtY
                    calcAngle(gdInTangentX, gdInTangentY, gdIntersectionX, gdIntersectionY, gdOutTangentX, gdOutTangentY, brgIn, brgOut, intAngle, curveHand)
                    horizFullPt(i).InBearing = brgIn
                    horizFullPt(i).OutBearing = brgOut
                    horizFullPt(i).IntersectAngle = intAngle
                    horizFullPt(i).iHand = curveHand
                    majorIntersectionAngle = intAngle
                    giCurveHand = curveHand
                    iErr = 0
                    ' With only two points this branch never runs, so iErr keeps the caller's
                    ' value unless the end check sets 2.
                    spiralCalcControl(iErr)
                    If iErr <> 0 Then Exit Sub
                    If i > 1 Then
                        'both tangent lengths must fit between the intersection points
                        ipDist = fPBDist(gdInTangentX, gdInTangentY, gdIntersectionX, gdIntersectionY)
                        ' The straight between two IPs must hold this IP's in tangent plus the
                        ' previous IP's out tangent. Otherwise the curves overlap and iErr = 2 is
                        ' returned. On any early exit, later points keep the zeros from ReDim.
                        If ipDist - inTangentLengthSpiral - horizFullPt(i - 1).outTangentLengthSpiral < -0.0005 Then
                            iErr = 2
                            Exit Sub
                        End If
                    End If
                    horizFullPt(i).inTangentLengthSpiral = inTangentLengthSpiral
                    horizFullPt(i).outTangentLengthSpiral = outTangentLengthSpiral
                    horizFullPt(i).MinorIntAngle = minorIntersectionAngle
                    gdInTangentX = horizFullPt(i - 1).IpX
                    gdInTangentY = horizFullPt(i - 1).IpY
                    gdOutTangentX = HorizAlignIntPt(i + 1).IntPtX
                    gdOutTangentY = HorizAlignIntPt(i + 1).IntPtY
                    ' The reversed in bearing places the TS on the approach side of the IP.
                    sPBBandD(gdIntersectionX, gdIntersectionY, brgIn + cPI, inTangentLengthSpiral, horizFullPt(i).InTanX, horizFullPt(i).InTanY)
                    tanDist = fPBDist(horizFullPt(i).InTanX, horizFullPt(i).InTanY, horizFullPt(i - 1).OutTanX, horizFullPt(i - 1).OutTanY)
                    ' Chainage runs continuously: previous ST chainage plus the straight from the
                    ' previous ST to this TS, then in spiral, arc and out spiral in turn.
                    horizFullPt(i).startChainage = horizFullPt(i - 1).EndChainage + tanDist
                    horizFullPt(i).startcurveChainage = horizFullPt(i).startChainage + horizFullPt(i).CurveInSpiral
                    horizFullPt(i).StartOutSpiralChainage = horizFullPt(i).startcurveChainage + curveArcLength
                    horizFullPt(i).EndChainage = horizFullPt(i).StartOutSpiralChainage + horizFullPt(i).CurveOutSpiral
                    If i = 2 Then horizFullPt(1).OutBearing = horizFullPt(2).InBearing
                    sPBBandD(gdIntersectionX, gdIntersectionY, brgOut, outTangentLengthSpiral, horizFullPt(i).OutTanX, horizFullPt(i).OutTanY)
                    With horizFullPt(i)
                        ' Spirals of 0.01 or less are treated as absent, so the SC sits at the TS
                        ' with the full radius and the tangent bearing.
                        If .CurveInSpiral > 0.01 Then
                            calcSpiralXY(.CurveInSpiral, .CurveInSpiral, .curveRadius, .InTanX, .InTanY, .InBearing, .iHand, .StartCveX, .StartCveY, instRadius, instBrg, True)
                        Else
                            instRadius = .curveRadius
                            instBrg = .InBearing
                            .StartCveX = .InTanX
                            .StartCveY = .InTanY
                        End If
                        ' The centre lies one radius to the curve-hand side of the SC, square to
                        ' the bearing there.
                        .CurveCentrex = .StartCveX + Math.Sin(instBrg + .iHand * RTAngle) * instRadius
                        .CurveCentreY = .StartCveY + Math.Cos(instBrg + .iHand * RTAngle) * instRadius
                        ' This is the bearing from the centre out to the SC, the reverse of the
                        ' direction used to reach the centre.
                        .InBearingToCentre = instBrg - .iHand * RTAngle
                        FixBearing(.InBearingToCentre)
                        If .CurveOutSpiral > 0.01 Then
                            ' The out spiral is computed from the ST backward. The bearing
                            ' returned is the forward bearing at the CS.
                            calcSpiralXY(.CurveOutSpiral, .CurveOutSpiral, .curveRadius, .OutTanX, .OutTanY, .OutBearing, .iHand, .EndCveX, .EndCveY, instRadius, instBrg, False)
                        Else
                            instRadius = .curveRadius
                            instBrg = .OutBearing
                            .EndCveX = .OutTanX
                            .EndCveY = .OutTanY
                        End If
                        ' This is the bearing from the centre out to the CS.
                        .OutBearingToCentre = instBrg - .iHand * RTAngle
                        FixBearing(.OutBearingToCentre)
                    End With
            End Select
        Next i
        ' These are reset after every successful build; UndefDbl marks that no chainage has been
        ' looked up yet.
        LastPos = 0
        lastChainage = UndefDbl
        lastSegPos = 0
    End Sub

    Public Sub listFrameXY(ByRef FileNum As List(Of String))
        printLine1(FileNum, "Name  " & name)
        printLine1(FileNum, "                  -X-           -Y-      Chainage")
        print1(FileNum, "Point 1     ")
        print1(FileNum, fPbFormat(horizFullPt(1).IpX, 13, 3))
        print1(FileNum, fPbFormat(horizFullPt(1).IpY, 13, 3))
        printLine1(FileNum, fPbFormat(horizFullPt(1).startChainage, 10, 3))
        printLine1(FileNum, " ")
        Dim i As Integer
        ' Only intermediate points have TS, SC, CS and ST rows. The first and last points print
        ' their IP and start chainage alone.
        For i = 2 To UBound(horizFullPt) - 1
            print1(FileNum, "TS          ")
            print1(FileNum, fPbFormat(horizFullPt(i).InTanX, 13, 3))
            print1(FileNum, fPbFormat(horizFullPt(i).InTanY, 13, 3))
            printLine1(FileNum, fPbFormat(horizFullPt(i).startChainage, 10, 3))
            print1(FileNum, "SC          ")
            print1(FileNum, fPbFormat(horizFullPt(i).StartCveX, 13, 3))
            print1(FileNum, fPbFormat(horizFullPt(i).StartCveY, 13, 3))
            printLine1(FileNum, fPbFormat(horizFullPt(i).startcurveChainage, 10, 3))
            print1(FileNum, "CS          ")
            print1(FileNum, fPbFormat(horizFullPt(i).EndCveX, 13, 3))
            print1(FileNum, fPbFormat(horizFullPt(i).EndCveY, 13, 3))
            printLine1(FileNum, fPbFormat(horizFullPt(i).StartOutSpiralChainage, 10, 3))
            print1(FileNum, "ST          ")
            print1(FileNum, fPbFormat(horizFullPt(i).OutTanX, 13, 3))
            print1(FileNum, fPbFormat(horizFullPt(i).OutTanY, 13, 3))
            printLine1(FileNum, fPbFormat(horizFullPt(i).EndChainage, 10, 3))
            printLine1(FileNum, " ")
        Next i
        i = UBound(horizFullPt)
        print1(FileNum, "Final Point ")
        print1(FileNum, fPbFormat(horizFullPt(i).IpX, 13, 3))
        print1(FileNum, fPbFormat(horizFullPt(i).IpY, 13, 3))
        printLine1(FileNum, fPbFormat(horizFullPt(i).startChainage, 10, 3))
        printLine1(FileNum, "   ")
        printLine1(FileNum, "IP's")
        printLine1(FileNum, "           -X-          -Y-           Radius  Transition 1 Transition 2")
        For i = 1 To UBound(HorizAlignIntPt)
            print1(FileNum, fPbFormat(i, 5, -1))
            print1(FileNum, fPbFormat(HorizAlignIntPt(i).IntPtX, 13, 3))
            print1(FileNum, fPbFormat(HorizAlignIntPt(i).IntPtY, 13, 3))
            print1(FileNum, fPbFormat(HorizAlignIntPt(i).radius, 13, 3))
            print1(FileNum, fPbFormat(HorizAlignIntPt(i).LengthTransIn, 13, 3))
            printLine1(FileNum, fPbFormat(HorizAlignIntPt(i).LengthTransOut, 13, 3))
        Next i
    End Sub

    Public Sub listCentreXY(ByRef FileNum As List(Of String))
        printLine1(FileNum, " ")
        printLine1(FileNum, " ")
        printLine1(FileNum, "Co-ordinate Listing")
        printLine1(FileNum, "Name  " & name)
        printLine1(FileNum, " ")
        printLine1(FileNum, "   Chainage       -X-          -Y-      Bearing")
        Dim chainage As Double, ptY As Double, ptX As Double, brg As Double
        Dim i As Integer
        Dim outStr As String
        Dim radius As Double
        Dim element As Integer, hand As Integer
        Dim segY As Double, segX As Double, segBrg As Double, segRadius As Double
        Dim segElement As Integer, segHand As Integer
        ' dCh is 1-based. Chainages outside the alignment print an "Out of range" line, and the
        ' comparison below still runs.
        For i = 1 To UBound(dCh)
            chainage = dCh(i).value
            If pointSegLocation(chainage, 0, ptX, ptY, brg, radius, element, hand) Then
                outStr = fPbFormat(chainage, 10, 3) & dCh(i).aCode
                print1(FileNum, outStr)
                outStr = fPbFormat(ptX, 13, 3)
                print1(FileNum, outStr)
                outStr = fPbFormat(ptY, 13, 3)
                print1(FileNum, outStr)
                outStr = radiansToDMSString(CSng(brg))
                printLine1(FileNum, "   " & outStr)
            Else
                printLine1(FileNum, "Out of range " & fPbFormat(chainage, 10, 3))
            End If
            'check the values against a second location call
            pointSegLocation(chainage, 0, segX, segY, segBrg, segRadius, segElement, segHand)
            If Math.Abs(segX - ptX) > SmallNum Then printLine1(FileNum, "x error " & fPbFormat(segX, 10, 3))
            If Math.Abs(segY - ptY) > SmallNum Then printLine1(FileNum, "y error " & fPbFormat(segY, 10, 3))
            If Math.Abs(segBrg - brg) > SmallNum Then
                printLine1(FileNum, "Orig bear  " & radiansToDMSString(CSng(brg)) & " seg ment brg  " & radiansToDMSString(CSng(segBrg)))
                printLine1(FileNum, "brg error " & fPbFormat(segBrg, 10, 3))
            End If
            If Math.Abs(segRadius - radius) > SmallNum Then printLine1(FileNum, "dRadiusSeg error " & fPbFormat(segRadius, 10, 3))
            If segElement <> element Then printLine1(FileNum, "element error " & segElement)
            If segHand <> hand Then printLine1(FileNum, "ihandseg error  " & segHand)
            printLine1(FileNum, " ")
        Next i
    End Sub

    Public Sub makeGeometryList(ByRef geomList As List(Of clsAlignmentGeometryPt))
        ' Any list the caller passed in is replaced, not appended to.
        geomList = New List(Of clsAlignmentGeometryPt)
        ' This leaves only the unused slot 0, so listCentreXY prints no rows until dCh is
        ' refilled.
        ReDim dCh(0)
        Dim i As Integer
        Dim geomPt As clsAlignmentGeometryPt
        For i = 1 To UBound(expandPt)
            With expandPt(i)
                Select Case UCase(.sequenceCode)
                    Case "TANGENT"
                        ' Tangent rows whose plot code is "*" add no label point.
                        If .plotCode <> "*" Then
                            geomPt = New clsAlignmentGeometryPt
                            geomPt.chainage = expandPt(i).startChainage
                            ' The first row is always labelled as the start chainage, whatever its
                            ' type.
                            If i = 1 Then
                                geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.startChainage
                            Else
                                geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.tangent
                            End If
                            geomPt.source = modAlignmentDetails.alignmentLabellingPts.geometry
                            geomList.Add(geomPt)
                        End If
                    Case "CURVE"
                        geomPt = New clsAlignmentGeometryPt
                        If i = 1 Then
                            geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.startChainage
                        Else
                            geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.arc
                        End If
                        geomPt.chainage = expandPt(i).startcurveChainage
                        geomPt.source = modAlignmentDetails.alignmentLabellingPts.geometry
                        geomList.Add(geomPt)
                    Case "INSPIRAL"
                        geomPt = New clsAlignmentGeometryPt
                        geomPt.chainage = expandPt(i).startChainage
                        If i = 1 Then
                            geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.startChainage
                        Else
                            geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.inspiral
                        End If
                        geomPt.source = modAlignmentDetails.alignmentLabellingPts.geometry
                        geomList.Add(geomPt)
                    Case "OUTSPIRAL"
                        geomPt = New clsAlignmentGeometryPt
                        geomPt.chainage = expandPt(i).StartOutSpiralChainage
                        If i = 1 Then
                            geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.startChainage
                        Else
                            geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.inspiral
                        End If
                        geomPt.source = modAlignmentDetails.alignmentLabellingPts.geometry
                        geomList.Add(geomPt)
                End Select
            End With
        Next i
        'add the end of the alignment
        i = UBound(expandPt)
        ' The last row adds one end point at its end chainage. Its type does not change the entry,
        ' and any other sequence code adds nothing.
        With expandPt(i)
            Select Case UCase(.sequenceCode)
                Case "TANGENT"
                    geomPt = New clsAlignmentGeometryPt
                    geomPt.chainage = expandPt(i).EndChainage
                    geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomPt.source = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomList.Add(geomPt)
                Case "CURVE"
                    geomPt = New clsAlignmentGeometryPt
                    geomPt.chainage = expandPt(i).EndChainage
                    geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomPt.source = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomList.Add(geomPt)
                Case "INSPIRAL"
                    geomPt = New clsAlignmentGeometryPt
                    geomPt.chainage = expandPt(i).EndChainage
                    geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomPt.source = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomList.Add(geomPt)
                Case "OUTSPIRAL"
                    geomPt = New clsAlignmentGeometryPt
                    geomPt.chainage = expandPt(i).EndChainage
                    geomPt.geomID = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomPt.source = modAlignmentDetails.alignmentLabellingPts.endChainage
                    geomList.Add(geomPt)
            End Select
        End With
    End Sub

End Class

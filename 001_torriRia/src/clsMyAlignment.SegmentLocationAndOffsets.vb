' Converts between alignment chainage and plan coordinates over the expandPt element array, whose
' entries from index 1 are typed by sequenceCode as tangent, in-spiral, out-spiral or curve.
' pointSegLocation goes from chainage and offset to a point, bearing and element data by
' dispatching to the per-type check routines. Both checkOffsetSeg overloads go the other way: they
' ask every element's Offset routine and keep the nearest fit. Both directions record the winning
' element in the shared fields pointLocType and pointLocEntityNumber. pointSegLocation also keeps
' lastSegPos and lastChainage between calls, so a run of rising chainages scans forward from the
' previous hit, and the five-argument checkOffsetSeg uses pointSegLocation to build startLine and
' endLine for points beyond either end.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class clsMyAlignment

    ''' <summary>
    ''' Writes a labelled dump of the first expandCount elements through printLine1, one line per
    ''' field, with each number passed through fPbFormat with 10 and 3 as its format arguments.
    ''' Elements whose sequenceCode matches none of the four cases produce no lines.
    ''' </summary>
    Public Sub ListExpand(ByRef FileNum As List(Of String))
        For cnt As Integer = 1 To expandCount
            With expandPt(cnt)
                ' UCase together with Option Compare Text makes the match case-insensitive, so
                ' "Tangent" and "TANGENT" take the same branch; every dispatch in this file uses
                ' the same pattern.
                Select Case UCase(.sequenceCode)
                    Case Is = "TANGENT"
                        ' Only the tangent block writes blank separator lines, one before and one
                        ' after its fields.
                        printLine1(FileNum, " ")
                        printLine1(FileNum, "Tangent")
                        printLine1(FileNum, "startChainage = " & fPbFormat(.startChainage, 10, 3))
                        printLine1(FileNum, "EndChainage = " & fPbFormat(.EndChainage, 10, 3))
                        printLine1(FileNum, "InTanX = " & fPbFormat(.InTanX, 10, 3))
                        printLine1(FileNum, "InTanY = " & fPbFormat(.InTanY, 10, 3))
                        printLine1(FileNum, "OutTanX = " & fPbFormat(.OutTanX, 10, 3))
                        printLine1(FileNum, "OutTanY = " & fPbFormat(.OutTanY, 10, 3))
                        ' InBearing is written with CStr rather than fPbFormat, so this line has
                        ' no fixed width or fixed decimal count.
                        printLine1(FileNum, "InBearing = " & CStr(.InBearing))
                        printLine1(FileNum, " ")

                    Case Is = "INSPIRAL"
                        printLine1(FileNum, "InSpiral")
                        printLine1(FileNum, "startChainage = " & fPbFormat(.startChainage, 10, 3))
                        printLine1(FileNum, "startcurveChainage = " & fPbFormat(.startcurveChainage, 10, 3))
                        printLine1(FileNum, "InTanX = " & fPbFormat(.InTanX, 10, 3))
                        printLine1(FileNum, "InTanY = " & fPbFormat(.InTanY, 10, 3))
                        printLine1(FileNum, "StartCveX = " & fPbFormat(.StartCveX, 10, 3))
                        printLine1(FileNum, "StartCveY = " & fPbFormat(.StartCveY, 10, 3))
                        printLine1(FileNum, "curveinspiral = " & fPbFormat(.CurveInSpiral, 10, 3))
                        printLine1(FileNum, "curveradius = " & fPbFormat(.curveRadius, 10, 3))
                        printLine1(FileNum, "inbearing = " & fPbFormat(.InBearing, 10, 3))
                        printLine1(FileNum, "ihand = " & fPbFormat(.iHand, 10, 3))

                    Case Is = "OUTSPIRAL"
                        printLine1(FileNum, "OuSpiral")
                        printLine1(FileNum, "StartOutSpiralChainage = " & fPbFormat(.StartOutSpiralChainage, 10, 3))
                        printLine1(FileNum, "EndChainage = " & fPbFormat(.EndChainage, 10, 3))
                        printLine1(FileNum, "EndCveX = " & fPbFormat(.EndCveX, 10, 3))
                        printLine1(FileNum, "EndCveY = " & fPbFormat(.EndCveY, 10, 3))
                        printLine1(FileNum, "OutTanX = " & fPbFormat(.OutTanX, 10, 3))
                        printLine1(FileNum, "OutTanY = " & fPbFormat(.OutTanY, 10, 3))
                        printLine1(FileNum, "CurveOutSpiral = " & fPbFormat(.CurveOutSpiral, 10, 3))
                        printLine1(FileNum, "curveradius = " & fPbFormat(.curveRadius, 10, 3))
                        printLine1(FileNum, "OutBearing = " & fPbFormat(.OutBearing, 10, 3))
                        printLine1(FileNum, "ihand = " & fPbFormat(.iHand, 10, 3))

                    Case Is = "CURVE"
                        printLine1(FileNum, "Curve")
                        printLine1(FileNum, "startcurveChainage = " & fPbFormat(.startcurveChainage, 10, 3))
                        printLine1(FileNum, "StartOutSpiralChainage = " & fPbFormat(.StartOutSpiralChainage, 10, 3))
                        printLine1(FileNum, "StartCveX = " & fPbFormat(.StartCveX, 10, 3))
                        printLine1(FileNum, "StartCveY = " & fPbFormat(.StartCveY, 10, 3))
                        printLine1(FileNum, "EndCveX = " & fPbFormat(.EndCveX, 10, 3))
                        printLine1(FileNum, "EndCveY = " & fPbFormat(.EndCveY, 10, 3))
                        printLine1(FileNum, "CurveCentrex = " & fPbFormat(.CurveCentrex, 10, 3))
                        printLine1(FileNum, "CurveCentreY = " & fPbFormat(.CurveCentreY, 10, 3))
                        printLine1(FileNum, "InBearingToCentre = " & fPbFormat(.InBearingToCentre, 10, 3))
                        printLine1(FileNum, "OutBearingToCentre = " & fPbFormat(.OutBearingToCentre, 10, 3))
                End Select
            End With
        Next cnt

    End Sub

    ''' <summary>
    ''' Finds the element containing chainage StartPos and returns True with the point at the given
    ''' offset, the bearing there, the radius, the element type and the hand. The check routines set
    ''' the type to 0 for tangents, 1 for curves and 2 for spirals. On False the outputs keep the
    ''' defaults set below, so callers should test the result before using xOff and yOff.
    ''' </summary>
    Public Function pointSegLocation(ByRef StartPos As Double,
                                     ByRef offset As Double,
                                     ByRef xOff As Double,
                                     ByRef yOff As Double,
                                     ByRef Brg As Double,
                                     ByRef dCurveRadius As Double,
                                     ByRef elType As Integer,
                                     ByRef iHand As Integer) As Boolean
        pointSegLocation = False
        Dim pos As Integer
        Dim tmpChain As Double, tmpRes As Double
        ' These fields are shared with checkOffsetSeg; clearing them here means a failed lookup
        ' leaves them empty and zero rather than describing an earlier hit.
        pointLocType = ""
        pointLocEntityNumber = 0

        tmpChain = UndefDbl : tmpRes = UndefDbl
        xOff = UndefDbl : yOff = UndefDbl : Brg = 0.0# : dCurveRadius = LargeNum : elType = 0 : iHand = 0
        ' Every loop over expandPt starts at 1, so an upper bound of 0 means there are no elements
        ' to search.
        If UBound(expandPt) = 0 Then
            Exit Function
        End If
        ' A lastChainage below TestDbl marks the search cache as not yet set, so this call seeds
        ' it.
        If lastChainage < TestDbl Then
            lastChainage = StartPos
            lastSegPos = 0
        End If
        ' The cache only supports moving forward. When the requested chainage drops below the
        ' previous one, scanning restarts at element 1, because an earlier element may contain it.
        ' Example: after a hit in element 7 at chainage 900, a request for 400 resets lastSegPos
        ' to 0 and then to 1.
        If StartPos < lastChainage Then
            lastSegPos = 0
            lastChainage = StartPos
        End If
        lastChainage = StartPos
        ' Both 0 and an index past the end fall back to element 1, so lastSegPos is a valid index
        ' before it is read.
        If lastSegPos = 0 Then lastSegPos = 1
        If lastSegPos > UBound(expandPt) Then lastSegPos = 1
        ' A forward scan cannot reach a chainage before the element it starts from, so the call
        ' fails early; SmallNum lets a chainage a hair before the start still pass.
        If expandPt(lastSegPos).startChainage > StartPos + SmallNum Then
            Exit Function
        End If
        ' In the same way, a chainage beyond the last element's end, allowing SmallNum, cannot
        ' match any element.
        If expandPt(UBound(expandPt)).EndChainage < StartPos - SmallNum Then
            Exit Function
        End If
        ' The first element whose range contains StartPos wins. At a shared boundary, such as a
        ' tangent ending at 500 and a curve starting at 500, the earlier element answers.
        For pos = lastSegPos To UBound(expandPt)
            Select Case UCase(expandPt(pos).sequenceCode)
                Case Is = "TANGENT"
                    If checkTangent(pos, StartPos, offset, xOff, yOff, Brg, dCurveRadius, elType, iHand) Then
                        pointSegLocation = True
                        lastSegPos = pos
                        pointLocType = "T"
                        pointLocEntityNumber = pos
                        Exit For
                    End If
                Case Is = "INSPIRAL"
                    If checkInSpiral(pos, StartPos, offset, xOff, yOff, Brg, dCurveRadius, elType, iHand) Then

                        pointSegLocation = True
                        lastSegPos = pos
                        pointLocType = "S"
                        pointLocEntityNumber = pos
                        Exit For
                    End If
                Case Is = "OUTSPIRAL"
                    If checkOutSpiral(pos, StartPos, offset, xOff, yOff, Brg, dCurveRadius, elType, iHand) Then

                        pointSegLocation = True
                        lastSegPos = pos
                        pointLocType = "S"
                        pointLocEntityNumber = pos
                        Exit For
                    End If
                ' This branch does not update lastSegPos, so after a curve hit the next call still
                ' begins scanning from the previously cached element.
                Case Is = "CURVE"

                    If checkCurve(pos, StartPos, offset, xOff, yOff, Brg, dCurveRadius, elType, iHand) Then
                        pointSegLocation = True
                        pointLocType = "C"
                        pointLocEntityNumber = pos
                        Exit For
                    End If

            End Select

        Next pos
    End Function

    ''' <summary>
    ''' Returns the per-type ordinal stored by addElementCountersToALignment, so it reflects
    ''' counters only after that routine has run. An elementNumber outside the array bounds raises
    ''' an exception.
    ''' </summary>
    Public Function returnElementCounter(ByVal elementNumber As Integer) As Integer
        returnElementCounter = expandPt(elementNumber).elementCounter
    End Function

    ''' <summary>
    ''' Numbers elements within their own kind in alignment order. Tangents and curves each have
    ''' their own counter, while in-spirals and out-spirals share one. Example: Tangent, InSpiral,
    ''' Curve, OutSpiral, Tangent get 1, 1, 1, 2, 2. Elements with any other sequenceCode keep their
    ''' existing elementCounter.
    ''' </summary>
    Public Sub addElementCountersToALignment()
        Dim tangentCtr As Integer = 0
        Dim curveCtr As Integer = 0
        Dim spiralCtr As Integer = 0
        Dim pos As Integer
        For pos = 1 To UBound(expandPt)
            Select Case UCase(expandPt(pos).sequenceCode)
                Case Is = "TANGENT"
                    tangentCtr = tangentCtr + 1
                    expandPt(pos).elementCounter = tangentCtr
                Case Is = "INSPIRAL"
                    spiralCtr = spiralCtr + 1
                    expandPt(pos).elementCounter = spiralCtr
                Case Is = "OUTSPIRAL"
                    spiralCtr = spiralCtr + 1
                    expandPt(pos).elementCounter = spiralCtr
                Case Is = "CURVE"
                    curveCtr = curveCtr + 1
                    expandPt(pos).elementCounter = curveCtr
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Resolves a chainage on a straight element. The empty Then and ElseIf branches are the
    ''' out-of-range cases and leave the result False; the Else handles StartPos within SmallNum of
    ''' the range. Type, radius and hand are set before the range test, so they hold tangent values
    ''' even on False.
    ''' </summary>
    Private Function checkTangent(ByRef pos As Integer, _
                                  ByRef StartPos As Double, _
                                  ByRef offset As Double, _
                                  ByRef xOff As Double, _
                                  ByRef yOff As Double, _
                                  ByRef Brg As Double, _
                                  ByRef dCurveRadius As Double, _
                                  ByRef elType As Integer, _
                                  ByRef iHand As Integer) As Boolean
        Dim tanX As Double, tanY As Double, dist As Double

        elType = 0 : dCurveRadius = LargeNum : iHand = 0
        checkTangent = False

        With expandPt(pos)
            If .startChainage > StartPos + SmallNum Then
            ElseIf .EndChainage < StartPos - SmallNum Then
            Else
                ' A chainage within SmallNum of either end returns the stored end coordinates
                ' directly rather than a computed point, so a boundary query reproduces the stored
                ' vertex exactly.
                If Math.Abs(.startChainage - StartPos) < SmallNum Then
                    tanX = .InTanX : tanY = .InTanY : Brg = .InBearing
                    checkTangent = True
                    If Math.Abs(offset) > SmallNum Then
                        ' The offset point is laid off from the centreline point along Brg +
                        ' RTAngle, so the sign of offset picks the side. Offsets within SmallNum
                        ' of zero skip the call and return the centreline point itself.
                        sPBBandD(tanX, tanY, Brg + RTAngle, offset, xOff, yOff)
                    Else
                        xOff = tanX : yOff = tanY
                    End If
                ElseIf Math.Abs(.EndChainage - StartPos) < SmallNum Then
                    ' A tangent has one direction, so the end case also reports InBearing.
                    tanX = .OutTanX : tanY = .OutTanY : Brg = .InBearing
                    checkTangent = True
                    If Math.Abs(offset) > SmallNum Then
                        sPBBandD(tanX, tanY, Brg + RTAngle, offset, xOff, yOff)
                    Else
                        xOff = tanX : yOff = tanY
                    End If
                Else
                    ' In the interior case, the distance along the element is the chainage
                    ' difference, laid off from the InTan point along InBearing. Example:
                    ' startChainage 200 and StartPos 245 give a point 45 along the bearing.
                    dist = StartPos - .startChainage
                    sPBBandD(.InTanX, .InTanY, .InBearing, dist, tanX, tanY)
                    If Math.Abs(offset) > SmallNum Then
                        Brg = .InBearing
                        sPBBandD(tanX, tanY, Brg + RTAngle, offset, xOff, yOff)
                    Else
                        xOff = tanX : yOff = tanY
                    End If

                    Brg = .InBearing
                    checkTangent = True
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Resolves a chainage on an entry spiral. It passes calcSpiralXY the distance from the spiral
    ''' start, the spiral length, the curve radius, the InTan point, InBearing and the hand, with
    ''' True as the last argument. The range ends at startcurveChainage, where the circular curve
    ''' takes over.
    ''' </summary>
    Private Function checkInSpiral(ByRef pos As Integer, _
                                   ByRef StartPos As Double, _
                                   ByRef offset As Double, _
                                   ByRef xOff As Double, ByRef yOff As Double, _
                                   ByRef Brg As Double, _
                                   ByRef dCurveRadius As Double, _
                                   ByRef elType As Integer,
                                   ByRef iHand As Integer) As Boolean
        Dim x As Double, y As Double, dist As Double, dBearing As Double
        checkInSpiral = False
        With expandPt(pos)
            If .startChainage > StartPos + SmallNum Then
            ElseIf .startcurveChainage < StartPos - SmallNum Then
            Else
                dist = StartPos - .startChainage
                ' calcSpiralXY writes its first coordinate into y and its second into x, and the
                ' assignments below send y to xOff and x to yOff, so this argument order must be
                ' kept together with them.
                calcSpiralXY(dist, .CurveInSpiral, .curveRadius, .InTanX, .InTanY, .InBearing, .iHand, y, x, dBearing, Brg, True)
                ' The value calcSpiralXY returns in its dBearing argument is what the caller
                ' receives as dCurveRadius.
                dCurveRadius = dBearing
                iHand = .iHand
                elType = 2
                FixBearing(Brg)
                If Math.Abs(offset) > SmallNum Then
                    sPBBandD(y, x, Brg + RTAngle, offset, xOff, yOff)
                Else
                    xOff = y : yOff = x
                End If
                checkInSpiral = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Resolves a chainage on an exit spiral, computed from the OutTan end. calcSpiralXY gets the
    ''' distance still to run to that end, the OutTan point and OutBearing, with False as the last
    ''' argument.
    ''' </summary>
    Private Function checkOutSpiral(ByRef pos As Integer, _
                                   ByRef StartPos As Double, _
                                   ByRef offset As Double, _
                                   ByRef xOff As Double, ByRef yOff As Double, _
                                   ByRef Brg As Double, _
                                   ByRef dCurveRadius As Double, _
                                   ByRef elType As Integer, _
                                   ByRef iHand As Integer) As Boolean
        Dim x As Double, y As Double, dist As Double, dBearing As Double
        checkOutSpiral = False
        With expandPt(pos)
            If .StartOutSpiralChainage > StartPos + SmallNum Then
            ElseIf .EndChainage < StartPos - SmallNum Then
            Else
                dist = StartPos - .StartOutSpiralChainage
                ' Example: StartOutSpiralChainage 800, CurveOutSpiral 60 and StartPos 845 give 45
                ' into the spiral and 15 remaining, and the 15 is what is passed on.
                dist = .CurveOutSpiral - dist
                calcSpiralXY(dist, .CurveOutSpiral, .curveRadius, .OutTanX, .OutTanY, .OutBearing, .iHand, y, x, dBearing, Brg, False)
                dCurveRadius = dBearing
                iHand = .iHand
                elType = 2
                FixBearing(Brg)
                If Math.Abs(offset) > SmallNum Then
                    sPBBandD(y, x, Brg + RTAngle, offset, xOff, yOff)
                Else
                    xOff = y : yOff = x
                End If
                checkOutSpiral = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Resolves a chainage on a circular arc between startcurveChainage and StartOutSpiralChainage,
    ''' and reports elType 1 with the element's stored radius and hand.
    ''' </summary>
    Private Function checkCurve(ByRef pos As Integer, _
                             ByRef StartPos As Double, _
                             ByRef offset As Double, _
                             ByRef xOff As Double, ByRef yOff As Double, _
                             ByRef Brg As Double, _
                             ByRef dCurveRadius As Double, _
                             ByRef elType As Integer,
                             ByRef iHand As Integer) As Boolean
        Dim x As Double, y As Double, dBearing As Double
        checkCurve = False
        With expandPt(pos)
            If .startcurveChainage > StartPos + SmallNum Then
            ElseIf .StartOutSpiralChainage < StartPos - SmallNum Then
            Else
                elType = 1

                dCurveRadius = .curveRadius
                iHand = .iHand
                ' Both arc ends return the stored StartCve or EndCve point and exit early, so
                ' boundary queries match the vertices exactly instead of using the computed arc
                ' position.
                If Math.Abs(.startcurveChainage - StartPos) < SmallNum Then
                    x = .StartCveX : y = .StartCveY
                    ' The travel bearing is the radial bearing turned by RTAngle, with the turn
                    ' direction set by iHand.
                    Brg = .InBearingToCentre + (RTAngle * iHand)
                    FixBearing(Brg)
                    checkCurve = True
                    If Math.Abs(offset) > SmallNum Then
                        sPBBandD(x, y, Brg + RTAngle, offset, xOff, yOff)
                    Else
                        xOff = x : yOff = y
                    End If
                    Exit Function
                ElseIf Math.Abs(.StartOutSpiralChainage - StartPos) < SmallNum Then
                    x = .EndCveX : y = .EndCveY
                    Brg = .OutBearingToCentre + (RTAngle * iHand)
                    FixBearing(Brg)
                    checkCurve = True
                    If Math.Abs(offset) > SmallNum Then
                        sPBBandD(x, y, Brg + RTAngle, offset, xOff, yOff)
                    Else
                        xOff = x : yOff = y
                    End If
                    Exit Function
                End If

                ' The radial angle grows by arc length divided by radius, signed by hand. Example:
                ' radius 100, startcurveChainage 500, StartPos 550 and iHand 1 add 0.5 to
                ' InBearingToCentre. The code uses that bearing as the direction from the centre
                ' out to the point.
                dBearing = .InBearingToCentre + (.iHand * (StartPos - .startcurveChainage)) / .curveRadius
                ' Sin feeds X and Cos feeds Y, so bearings here are measured from the +Y axis
                ' toward +X.
                x = .CurveCentrex + Math.Sin(dBearing) * .curveRadius
                y = .CurveCentreY + Math.Cos(dBearing) * .curveRadius
                ' The travel direction is perpendicular to the radius, turned toward the direction
                ' of travel by iHand.
                Brg = dBearing + (RTAngle * .iHand)
                FixBearing(Brg)
                If Math.Abs(offset) > SmallNum Then
                    sPBBandD(x, y, Brg + RTAngle, offset, xOff, yOff)
                Else
                    xOff = x : yOff = y
                End If
                checkCurve = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Tries every element and keeps the fit with the smallest absolute offset. Each Offset call
    ''' uses theChain and theOffset as scratch outputs, while tmpDist and tmpOffset hold the best
    ''' result so far and are copied back only at the end.
    ''' </summary>
    Public Function checkOffsetSeg(ByRef X As Double,
                                   ByRef Y As Double,
                                   ByRef theChain As Double,
                                   ByRef theOffset As Double) As Boolean
        'this function calculates the chainage and offset that a point on or near
        'the alignment represents
        checkOffsetSeg = False
        theChain = UndefDbl : theOffset = UndefDbl
        Dim cnt As Integer
        Dim tmpOffset As Double
        Dim tmpDist As Double, LonLine As Boolean

        LonLine = False
        tmpDist = 0.0#
        ' Starting at LargeNum lets the first element that fits be accepted.
        tmpOffset = LargeNum
        pointLocEntityNumber = 0
        pointLocType = ""
        For cnt = 1 To UBound(expandPt)
            Select Case UCase(expandPt(cnt).sequenceCode)
                Case Is = "TANGENT"
                    If OffsetTangent(cnt, X, Y, theChain, theOffset) Then
                        ' Strict less-than keeps the earlier element on ties. For example, a point
                        ' on the vertex shared by a tangent and the curve after it has offset 0
                        ' from both and is credited to the tangent.
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "T"
                        End If
                    End If
                Case Is = "INSPIRAL"
                    If OffsetInSpiral(cnt, X, Y, theChain, theOffset) Then
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "S"
                        End If
                    End If
                Case Is = "OUTSPIRAL"
                    If OffsetOutSpiral(cnt, X, Y, theChain, theOffset) Then
                        checkOffsetSeg = True
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "S"
                        End If
                    End If
                Case Is = "CURVE"
                    If OffsetCurve(cnt, X, Y, theChain, theOffset) Then
                        checkOffsetSeg = True
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "C"
                        End If
                    End If
            End Select
        Next cnt
        ' Only the best candidate's chainage and offset reach the caller.
        If LonLine Then
            theChain = tmpDist
            theOffset = tmpOffset
            checkOffsetSeg = True
        End If
    End Function
    ''' <summary>
    ''' Runs the same nearest-element search as the four-argument overload, then falls back for
    ''' points that fit no element by testing them against lines at the start and end stations,
    ''' passing maxBeforeAfter to those checks.
    ''' </summary>
    Public Function checkOffsetSeg(ByRef X As Double,
                                   ByRef Y As Double,
                                   ByRef theChain As Double,
                                   ByRef theOffset As Double,
                                   ByVal maxBeforeAfter As Double) As Boolean
        'this function calculates the chainage and offset that a point on or near
        'the alignment represents
        checkOffsetSeg = False
        theChain = UndefDbl : theOffset = UndefDbl
        Dim cnt As Integer
        Dim tmpOffset As Double
        Dim tmpDist As Double, LonLine As Boolean

        LonLine = False
        tmpDist = 0.0#
        tmpOffset = LargeNum
        pointLocEntityNumber = 0
        pointLocType = ""
        For cnt = 1 To UBound(expandPt)
            Select Case UCase(expandPt(cnt).sequenceCode)
                Case Is = "TANGENT"
                    If OffsetTangent(cnt, X, Y, theChain, theOffset) Then
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "T"
                        End If
                    End If
                Case Is = "INSPIRAL"
                    If OffsetInSpiral(cnt, X, Y, theChain, theOffset) Then
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "S"
                        End If
                    End If
                Case Is = "OUTSPIRAL"
                    If OffsetOutSpiral(cnt, X, Y, theChain, theOffset) Then
                        checkOffsetSeg = True
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "S"
                        End If
                    End If
                Case Is = "CURVE"
                    If OffsetCurve(cnt, X, Y, theChain, theOffset) Then
                        checkOffsetSeg = True
                        If Math.Abs(theOffset) < Math.Abs(tmpOffset) Then
                            LonLine = True
                            tmpDist = theChain
                            tmpOffset = theOffset
                            pointLocEntityNumber = cnt
                            pointLocType = "C"
                        End If
                    End If
            End Select
        Next cnt
        If LonLine Then
            theChain = tmpDist
            theOffset = tmpOffset
            checkOffsetSeg = True
        Else
            ' startLine and endLine are built on first need and kept in fields, so later calls
            ' reuse them. Each is a clsMyLine through the alignment point at startingStation or
            ' endingStation, carrying the bearing pointSegLocation reports there.
            If startLine Is Nothing Then
                Dim staStartingStation As Double = CDbl(startingStation)
                Dim staOff As Double = 0.0#
                Dim startLineX As Double
                Dim startLineY As Double
                Dim sLineBrg As Double
                Dim sLineBrgDec As String

                ' The literal arguments go to ByRef parameters, so the radius, type and hand
                ' outputs land in temporaries and are dropped; only the position and bearing are
                ' kept.
                Call pointSegLocation(staStartingStation,
                                      staOff,
                                      startLineX,
                                      startLineY,
                                      sLineBrg,
                                      0.0#,   'Brg - not used
                                      0,
                                      0)
                ' Passing the bearing through Single rounds it to single precision, so startLine
                ' is built with the rounded value.
                Dim s As Single = CSng(sLineBrg)
                Dim tmpDec As Single = fRadToDecDeg(s)
                sLineBrg = CDbl(s)
                sLineBrgDec = CStr(tmpDec)
                startLine = New clsMyLine(startLineX, startLineY, sLineBrg)
            End If

            If endLine Is Nothing Then
                Dim staEndingStation As Double = CDbl(endingStation)
                Dim staOff As Double = 0.0#
                Dim endLineX As Double
                Dim endLineY As Double
                Dim eLineBrg As Double

                Call pointSegLocation(staEndingStation,
                                      staOff,
                                      endLineX,
                                      endLineY,
                                      eLineBrg,
                                      0.0#,   'Brg - not used
                                      0,
                                      0)
                ' As for startLine, the end bearing is rounded through Single before endLine is
                ' built.
                Dim s As Single = CSng(eLineBrg)
                Dim tmpDec As Single = fRadToDecDeg(s)
                eLineBrg = CDbl(s)
                Dim eLineBrgDec As String = CStr(tmpDec)
                endLine = New clsMyLine(endLineX, endLineY, eLineBrg)
            End If

            Dim tmpoffToStart As Double

            ' The start line is checked first, so a point that satisfies both checks is measured
            ' from the start. tmpoffToStart is reused as the output of the end check.
            If startLine.STARTstationOffsetCHeck(X, Y, maxBeforeAfter, theOffset, tmpoffToStart) Then
                checkOffsetSeg = True
                'the distance before the start is added to the starting chainage
                theChain = startingStation + tmpoffToStart
            ElseIf endLine.ENDstationOffsetCHeck(X, Y, maxBeforeAfter, theOffset, tmpoffToStart) Then
                'the distance after the end is added to the ending chainage
                checkOffsetSeg = True
                theChain = endingStation + tmpoffToStart
            End If
        End If
    End Function

    ''' <summary>
    ''' Projects the point onto the tangent between its InTan and OutTan points and returns True
    ''' with chainage and offset when the projection fits the segment. A point within SmallNum of
    ''' either end point in both X and Y short-circuits to offset 0 at that end's chainage.
    ''' </summary>
    Private Function OffsetTangent(ByRef pos As Integer,
                                   ByRef X As Double, ByRef Y As Double,
                                   ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        'this function does the actual calculation for the OffsetSeg function.
        Dim dist1 As Double

        Dim tmpPt1 As clsMyAlignment.point, tmpPt2 As clsMyAlignment.point, tmpPtOff As clsMyAlignment.point
        OffsetTangent = False

        With Me
            With expandPt(pos)
                tmpPt1.X = expandPt(pos).InTanX
                tmpPt1.Y = expandPt(pos).InTanY
                tmpPt2.X = expandPt(pos).OutTanX
                tmpPt2.Y = expandPt(pos).OutTanY

                tmpPtOff.X = X
                tmpPtOff.Y = Y
                If Math.Abs(tmpPtOff.X - tmpPt1.X) <= SmallNum And
                    Math.Abs(tmpPtOff.Y - tmpPt1.Y) <= SmallNum Then
                    theOffset = 0.0#
                    theChain = expandPt(pos).startChainage
                    OffsetTangent = True
                ElseIf Math.Abs(tmpPtOff.X - tmpPt2.X) <= SmallNum And
                Math.Abs(tmpPtOff.Y - tmpPt2.Y) <= SmallNum Then
                    theOffset = 0.0#
                    theChain = expandPt(pos).EndChainage
                    OffsetTangent = True
                Else

                    Dim distEnd As Double
                    Dim dDot As Double
                    Dim dOff As Double
                    distEnd = fPBDist(tmpPt1.X, tmpPt1.Y, tmpPt2.X, tmpPt2.Y)
                    dist1 = fPBDist(tmpPt1.X, tmpPt1.Y, X, Y)
                    dDot = DotProd(tmpPt1, tmpPt2, tmpPtOff)

                    'does this fall before the start of the line
                    If dDot / distEnd < -SmallNum Then
                        'to solve problem with numbers like -2.5800868562238E-09 which are measured
                        'as less than SmallNum even though them mean zero. It is to do with how
                        'dot products are computed
                        Exit Function
                    End If
                    ' From here on, dDot serves as the distance along the tangent from its start
                    ' and becomes the chainage increment. Example: startChainage 1000, tangent
                    ' length 80 and a projected distance of 30 give chainage 1030.
                    dDot = dDot / distEnd
                    ' Projections longer than the tangent skip this block and reach only the
                    ' tolerance checks below.
                    If dDot <= distEnd Then

                        If LPerp(tmpPt1, tmpPt2, tmpPtOff, dOff) Then
                            'it does not start after the end and does not end before the beginning
                            '(or vice versa)
                            'so there must be an intersection of the perpendicular from the InStation onto
                            'the tange line

                            theOffset = dOff
                            theChain = expandPt(pos).startChainage + dDot
                            OffsetTangent = True
                            Exit Function
                        End If
                    End If
                    'this is the situation where the dot product had not created a "projecion line" of
                    'of sufficient length. the test is do the projection line length nearly equal
                    'the distance between station and the end of the tangent? if it converges
                    'thn the perpendicular for the offset should register however due to
                    'decimal places, the specified startpos could fall outside by the tiniest of bits
                    'of the end of the tangent because the endposition is calced differently
                    'at the time of creating the expandpt() array
                    If Math.Abs(dDot - distEnd) < SmallNum Then
                        If LPerp(tmpPt1, tmpPt2, tmpPtOff, dOff) Then
                            theOffset = dOff
                            theChain = expandPt(pos).startChainage + dDot
                            OffsetTangent = True
                            Exit Function
                        End If
                    End If
                    ' A projected distance within SmallNum of zero is the start of the tangent.
                    ' This check runs only when the earlier LPerp calls did not succeed, and it
                    ' gives startChainage plus that tiny amount.
                    If Math.Abs(dDot) < SmallNum Then
                        If LPerp(tmpPt1, tmpPt2, tmpPtOff, dOff) Then
                            theOffset = dOff
                            theChain = expandPt(pos).startChainage + dDot
                            OffsetTangent = True
                        End If
                    End If

                End If


            End With
        End With
    End Function

    ''' <summary>
    ''' Measures a point against a circular arc. fPBPointInArc decides whether the point falls
    ''' within the arc. The angle from the start radius then gives the chainage, and the distance
    ''' from the centre gives the offset.
    ''' </summary>
    Private Function OffsetCurve(ByRef pos As Integer,
                                 ByRef X As Double, ByRef Y As Double,
                                 ByRef theChain As Double, ByRef theOffset As Double) As Boolean
        'this function does the actual calculation for the OffsetSeg function.
        OffsetCurve = False
        With expandPt(pos)
            ' Curves with a radius below SmallNum are rejected before any geometry, which also
            ' keeps the divisions by radius below from dividing by zero.
            If .curveRadius < SmallNum Then
                'this is to do with roundabouts
                Exit Function
            End If
        End With
        With Me
            With expandPt(pos)
                Dim tmpPt2 As clsMyAlignment.point
                tmpPt2.X = expandPt(pos).CurveCentrex
                tmpPt2.Y = expandPt(pos).CurveCentreY
                Dim tmpPt3 As clsMyAlignment.point
                tmpPt3.X = expandPt(pos).StartCveX
                tmpPt3.Y = expandPt(pos).StartCveY
                Dim tmpPt4 As clsMyAlignment.point
                tmpPt4.X = expandPt(pos).EndCveX
                tmpPt4.Y = expandPt(pos).EndCveY
                Dim tmpPt5 As clsMyAlignment.point
                tmpPt5.X = X
                tmpPt5.Y = Y
                If fPBPointInArc(tmpPt2.X, tmpPt2.Y, tmpPt3.X, tmpPt3.Y, tmpPt4.X, tmpPt4.Y, expandPt(pos).curveRadius, X, Y, expandPt(pos).iHand) Then

                    Dim distToOff As Double = fPBDist(tmpPt2.X, tmpPt2.Y, tmpPt5.X, tmpPt5.Y)
                    Dim dDot As Double = DotProd(tmpPt2, tmpPt3, tmpPt5)
                    Dim theChain2 As Double
                    ' Dividing dDot by the centre-to-point distance and by the radius gives the
                    ' ratio whose arccosine is taken below as the angle swept from the arc start.
                    Dim t As Double = (dDot / (distToOff * .curveRadius))
                    Dim theta2 As Double
                    ' Clamping t to the range -1 to 1 keeps the square root real and gives 0 or
                    ' cPI at the limits. Inside that range, the Else branch builds the arccosine
                    ' from Atan.
                    If t >= 1.0# Then
                        theta2 = 0.0#
                    ElseIf t <= -1.0# Then
                        theta2 = cPI
                    Else
                        theta2 = Math.Atan(-t / Math.Sqrt(-t * t + 1)) + RTAngle
                    End If

                    ' A point at the centre has no defined angle, so it gets the arc start
                    ' chainage. Otherwise the swept angle times the radius is the arc length: for
                    ' example, radius 200 and an angle of 0.25 put the point at startcurveChainage
                    ' + 50.
                    If distToOff > SmallNum Then
                        theChain2 = expandPt(pos).startcurveChainage + expandPt(pos).curveRadius * theta2
                    Else
                        theChain2 = expandPt(pos).startcurveChainage
                    End If
                    Dim theOffset2 As Double
                    ' The offset sign follows the hand. With iHand > 0, a point inside the arc is
                    ' positive, for example radius 100 and distance 95 give +5. With any other
                    ' hand the sign flips, and the same point gives -5.
                    If expandPt(pos).iHand > 0 Then
                        theOffset2 = .curveRadius - distToOff
                    Else
                        theOffset2 = distToOff - .curveRadius
                    End If
                    theOffset = theOffset2
                    theChain = theChain2
                    OffsetCurve = True

                End If
            End With
        End With
    End Function

End Class

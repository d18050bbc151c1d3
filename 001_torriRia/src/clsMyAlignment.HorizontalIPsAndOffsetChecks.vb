' Maintains the horizontal intersection points (IPs) of an alignment and derives output from them:
' adding, editing and clearing the IP, full-point, chainage and expanded arrays; splitting each
' full point into tangent, spiral and curve records; printing reports; and checking offsets by
' round trip. All arrays are 1-based, with index 0 left unused. Every add or edit of an IP stamps
' dateTime and resets LastPos and lastSegPos so cached search positions start over. expandAlign
' reads horizFullPt and fills expandPt, which printoutdata() then writes out. sSpiralOffsetOLD
' bisects along each spiral to find where a test point's cross line meets it.
Option Compare Text
Option Explicit On
Imports torriRia.modGeneralFunctions
Imports torriRia.modPublics
Imports torriRia.modStandardRoutines
Imports grassedAreas

Partial Public Class clsMyAlignment





    ''' <summary>
    ''' For each full point from index 2, bisects along the in and out spirals for the length at
    ''' which the test point lies on the spiral's cross line. The offset from that line is zero
    ''' there. minOffset is read as the best distance so far, so the caller must seed it large.
    ''' Outputs change only when a strictly closer hit is found.
    ''' </summary>
    Private Sub sSpiralOffsetOLD(ByRef x1 As Double, ByRef y1 As Double, ByRef minOffset As Double, ByRef theOffset As Double, ByRef minChainage As Double,
                                ByRef xInt As Double, ByRef yInt As Double, ByRef dLength As Double, ByRef InOut As String, ByRef IPNum As Integer)

        Dim i As Integer
        Dim sp, spc As SpLineInt

        Dim spMid As SpLineInt
        Dim endx As Object
        Dim endY As Object
        Dim hand As Double
        Dim dBrg As Double
        Dim dist As Double
        Dim k As Integer
        Dim centerX As Double
        Dim centerY As Double
        Dim transLen As Double
        ' IPNum 0 and InOut "A" mark that no spiral hit was found. They stay that way unless a hit
        ' beats minOffset.
        IPNum = 0

        'Calculate offsets for each spiral, if lenght > 0
        Dim count As Integer
        InOut = "A"

        Dim ipIn As Boolean

        ' Index 1 is skipped, so the first full point's spirals are never searched.
        For i = 2 To UBound(horizFullPt)
            'find the closest offset for the spiral inspiral
            If horizFullPt(i).CurveInSpiral > SmallNum Then

                count = 0

                ' The bracket starts with spc at the full spiral length and sp at length 0. Each
                ' end's offset sign tells which side of the test point's cross line it lies on.
                spc.length = horizFullPt(i).CurveInSpiral
                ipIn = True
                calcSpiralXY(spc.length, horizFullPt(i).CurveInSpiral, horizFullPt(i).curveRadius, horizFullPt(i).InTanX,
                             horizFullPt(i).InTanY, horizFullPt(i).InBearing, horizFullPt(i).iHand, spc.x1, spc.y1, hand, dBrg, ipIn)
                sPBMakeSpiralPerpOffset(spc.x1, spc.y1, dBrg + RTAngle, x1, y1, spc.offset)

                sp.length = 0.0
                ipIn = True
                calcSpiralXY(sp.length, horizFullPt(i).CurveInSpiral, horizFullPt(i).curveRadius, horizFullPt(i).InTanX,
                             horizFullPt(i).InTanY, horizFullPt(i).InBearing, horizFullPt(i).iHand, sp.x1, sp.y1, hand, dBrg, ipIn)
                sPBMakeSpiralPerpOffset(sp.x1, sp.y1, dBrg + RTAngle, x1, y1, sp.offset)

                ' Each pass halves the bracket, capped at 40 passes. For an 80 m spiral that
                ' leaves an interval of about 80/2^40, roughly 7e-11 m.
                Do While True
                    spMid.length = (spc.length + sp.length) / 2
                    count = count + 1
                    If count > 40 Then
                        Exit Do
                    End If

                    ipIn = True
                    calcSpiralXY(spMid.length, horizFullPt(i).CurveInSpiral, horizFullPt(i).curveRadius, horizFullPt(i).InTanX,
                                 horizFullPt(i).InTanY, horizFullPt(i).InBearing, horizFullPt(i).iHand, spMid.x1, spMid.y1, hand, dBrg, ipIn)
                    sPBMakeSpiralPerpOffset(spMid.x1, spMid.y1, dBrg + RTAngle, x1, y1, spMid.offset)

                    ' On the first pass, if both ends and the midpoint share a sign, no cross line
                    ' through the test point meets this spiral, so the search stops.
                    If count = 1 Then
                        'Check to see if the section is within a spiral
                        'all well outside spiral
                        If spc.offset < 0.0 And sp.offset < 0.0 And spMid.offset < 0.0 Then Exit Do
                        If spc.offset > 0.0 And sp.offset > 0.0 And spMid.offset > 0.0 Then Exit Do
                    End If


                    ' Once the cross-line offset is within XsectTol, the signed distance is
                    ' measured again against the line along dBrg itself. That value is kept as the
                    ' offset.
                    If Math.Abs(spMid.offset) < XsectTol Then
                        'got the offset
                        sPBMakeSpiralPerpOffset(spMid.x1, spMid.y1, dBrg, x1, y1, dist)
                        If Math.Abs(dist) < minOffset Then
                            'only find if closer than earlier ones
                            minOffset = Math.Abs(dist)
                            theOffset = dist
                            xInt = spMid.x1
                            yInt = spMid.y1
                            dLength = spMid.length
                            InOut = "I"
                            IPNum = i
                            ' The in spiral is measured from its start, so its chainage is
                            ' startChainage plus the length found.
                            minChainage = horizFullPt(i).startChainage + dLength
                        End If
                        Exit Do
                    End If
                    ' Whichever end shares the midpoint's sign is replaced, which keeps a sign
                    ' change inside the bracket. If no end matches, the loop stops.
                    If spMid.offset < 0.0 And spc.offset < 0.0 Then
                        spc = spMid
                    Else
                        If spMid.offset < 0.0 And sp.offset < 0.0 Then
                            sp = spMid
                        Else
                            If spMid.offset > 0.0 And spc.offset > 0.0 Then
                                spc = spMid
                            Else
                                If spMid.offset > 0.0 And sp.offset > 0.0 Then
                                    sp = spMid
                                Else
                                    Exit Do
                                End If
                            End If
                        End If
                    End If
                Loop

            End If

            'find the closest offset for the spiral outspiral
            If horizFullPt(i).CurveOutSpiral > SmallNum Then

                ' The out spiral repeats the search with ipIn False from the out tangent point.
                ' Length 0 is at the tangent end.
                count = 0
                spc.length = horizFullPt(i).CurveOutSpiral

                ipIn = False
                calcSpiralXY(spc.length, horizFullPt(i).CurveOutSpiral, horizFullPt(i).curveRadius, horizFullPt(i).OutTanX,
                             horizFullPt(i).OutTanY, horizFullPt(i).OutBearing, horizFullPt(i).iHand, spc.x1, spc.y1, hand, dBrg, ipIn)
                sPBMakeSpiralPerpOffset(spc.x1, spc.y1, dBrg + RTAngle, x1, y1, spc.offset)

                sp.length = 0.0
                ipIn = False
                calcSpiralXY(sp.length, horizFullPt(i).CurveOutSpiral, horizFullPt(i).curveRadius, horizFullPt(i).OutTanX,
                             horizFullPt(i).OutTanY, horizFullPt(i).OutBearing, horizFullPt(i).iHand, sp.x1, sp.y1, hand, dBrg, ipIn)
                sPBMakeSpiralPerpOffset(sp.x1, sp.y1, dBrg + RTAngle, x1, y1, sp.offset)

                Do While True
                    spMid.length = (spc.length + sp.length) / 2
                    count = count + 1
                    If count > 40 Then
                        Exit Do
                    End If

                    ipIn = False
                    calcSpiralXY(spMid.length, horizFullPt(i).CurveOutSpiral, horizFullPt(i).curveRadius, horizFullPt(i).OutTanX,
                                 horizFullPt(i).OutTanY, horizFullPt(i).OutBearing, horizFullPt(i).iHand, spMid.x1, spMid.y1, hand, dBrg, ipIn)
                    sPBMakeSpiralPerpOffset(spMid.x1, spMid.y1, dBrg + RTAngle, x1, y1, spMid.offset)

                    If count = 1 Then
                        'Check to see if the section is within a spiral
                        'all well outside spiral
                        If spc.offset < 0.0 And sp.offset < 0.0 And spMid.offset < 0.0 Then Exit Do
                        If spc.offset > 0.0 And sp.offset > 0.0 And spMid.offset > 0.0 Then Exit Do
                    End If


                    If Math.Abs(spMid.offset) < XsectTol Then
                        'got the offset
                        sPBMakeSpiralPerpOffset(spMid.x1, spMid.y1, dBrg, x1, y1, dist)
                        If Math.Abs(dist) < minOffset Then
                            'only find if closer than earlier ones
                            minOffset = Math.Abs(dist)
                            theOffset = dist
                            xInt = spMid.x1
                            yInt = spMid.y1
                            dLength = spMid.length
                            InOut = "O"
                            IPNum = i
                            ' Out-spiral lengths run back from the tangent point, so the chainage
                            ' is EndChainage minus the length. For example, EndChainage 500 with a
                            ' length of 12 gives 488.
                            minChainage = horizFullPt(i).EndChainage - dLength
                        End If
                        Exit Do
                    End If
                    If spMid.offset < 0.0 And spc.offset < 0.0 Then
                        spc = spMid
                    Else
                        If spMid.offset < 0.0 And sp.offset < 0.0 Then
                            sp = spMid
                        Else
                            If spMid.offset > 0.0 And spc.offset > 0.0 Then
                                spc = spMid
                            Else
                                If spMid.offset > 0.0 And sp.offset > 0.0 Then
                                    sp = spMid
                                Else
                                    Exit Do
                                End If
                            End If
                        End If
                    End If
                Loop

            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a second point one unit from the first along bearing dBrg. Sin goes to X and Cos to
    ''' Y, so a bearing of 0 gives (X, Y+1). It then asks LPerp for the test point's offset from
    ''' that line.
    ''' </summary>
    Private Sub sPBMakeSpiralPerpOffset(ByRef TP1X1 As Double, ByRef TP1Y1 As Double, ByRef dBrg As Double, ByRef x1 As Double,
                                      ByRef y1 As Double, ByRef offset As Double)

        Dim TPoint2 As point
        Dim tPoint1, TestPtIN As point
        tPoint1.X = TP1X1
        tPoint1.Y = TP1Y1
        TPoint2.X = tPoint1.X + Math.Sin(dBrg)
        TPoint2.Y = tPoint1.Y + Math.Cos(dBrg)
        TestPtIN.X = x1
        TestPtIN.Y = y1

        LPerp(tPoint1, TPoint2, TestPtIN, offset)

    End Sub

    ''' <summary>
    ''' Shrinks every array to just index 0 and sets the default section spacings to 10.
    ''' lastChainage gets UndefDbl so no earlier chainage looks cached.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ' Set initial array size to zero
        ReDim HorizAlignIntPt(0)
        ReDim horizFullPt(0)
        ReDim dCh(0)
        ReDim ExtraChainage(0)
        ReDim expandPt(0)
        XsectSpiral = 10
        XsectArc = 10
        XsectStraight = 10
        ExtraChainageCount = 0
        LastPos = 0
        lastSegPos = 0
        lastChainage = UndefDbl
        displayErrorMessage = False
        deleted = False
        alignmentHasBeenCopied = False
    End Sub

    ''' <summary>
    ''' Only the arrays are emptied. ExtraChainageCount, ipCounter and the cached positions keep
    ''' their values.
    ''' </summary>
    Public Sub removeall()
        ReDim HorizAlignIntPt(0)
        ReDim horizFullPt(0)
        ReDim dCh(0)
        ReDim ExtraChainage(0)
        ReDim expandPt(0)
    End Sub

#Region "Add and edit Horizontal  IP's"

    ''' <summary>
    ''' Starts from the reset state, then creates the annotation, date and spiral helper objects.
    ''' The instance is flagged temporary.
    ''' </summary>
    Public Sub New(Optional isDriveway As Boolean = False)
        Class_Initialize_Renamed()
        alignAnnotate_cc = New clsAlignAnnotation_cc()
        annotateChainageRange = New clsAlignmentChainageRangeAnnotationCollection1
        Me.temporary = True
        Me.driveWay = isDriveway
        Me.dateTime = New clsDateString
        spiralIn = New clsSpiralParam
        spiralOut = New clsSpiralParam
        spiralCalcs = New clsSpiralCalc

    End Sub

    ''' <summary>
    ''' The count is raised before the array grows, so the first range lands at index 1. Repeated
    ''' ranges are stored again, not merged.
    ''' </summary>
    Public Sub addExtraChainages(ByRef startCh As Double, ByRef endCh As Double, ByRef spacing As Double)
        'remember to call removeAllRanges uses annotateChainageRange.Add(startch, Endch, Spacing, tableindex)

        ExtraChainageCount = ExtraChainageCount + 1
        ReDim Preserve ExtraChainage(ExtraChainageCount)

        With ExtraChainage(ExtraChainageCount)
            .start = startCh
            .End_Renamed = endCh
            .spacing = spacing
        End With

    End Sub

    ''' <summary>
    ''' Changes only the radius of an IP that must already exist at position. The search caches are
    ''' not reset here.
    ''' </summary>
    Public Sub addRadius(ByVal position As Integer, ByVal radius As Double)
        dateTime.dateTime = Now
        'use editHorizIP after this to edit theother values. Only used for generating board files
        With HorizAlignIntPt(position)
            .radius = radius
        End With
    End Sub

    ''' <summary>
    ''' Adds a plain IP with no radius or transitions. ipNum -1 makes the main overload assign the
    ''' next counter value.
    ''' </summary>
    Public Sub addHorizIP(ByVal pt As clsXYPoint)
        addHorizIP(pt.x, pt.y, 0.0, 0.0, 0.0, -1)
    End Sub

    Public Sub addHorizIP(ByVal pt() As Double)
        addHorizIP(pt(0), pt(1), 0.0, 0.0, 0.0, -1)
    End Sub

    ''' <summary>
    ''' Expects at least seven pipe-separated fields. Field 0 is ignored; fields 1 to 5 are x, y,
    ''' radius, transition in and transition out; field 6 is the IP number. Val turns non-numeric
    ''' text into 0, so "IP|100|200|50|10|10|3" adds IP 3 at (100,200).
    ''' </summary>
    Public Sub addHorizIP(ByVal data As String)
        Dim arr() As String
        arr = Split(data, "|")
        Dim X, y, radius, transIn, transOut As Double
        X = Val(arr(1))
        y = Val(arr(2))
        radius = Val(arr(3))
        transIn = Val(arr(4))
        transOut = Val(arr(5))
        addHorizIP(X, y, radius, transIn, transOut, arr(6))
    End Sub

    ''' <summary>
    ''' Appends an IP after the last one. Radius and transition lengths are stored only from the
    ''' second IP on.
    ''' </summary>
    Public Sub addHorizIP(ByRef X As Double, ByRef Y As Double, ByRef radius As Double, ByRef transIn As Double, ByRef transOut As Double, ipNum As Integer)
        Dim scratch As Double
        Dim d As Double
        Dim dX, dY, dmin As Double

        Dim n As Integer

        dateTime.dateTime = Now

        'Check min distance from last one (assume point good if more than 0.01 m from last one)
        n = UBound(HorizAlignIntPt) + 1

        ' n above 1 means at least one IP exists at index 1 or later. A point closer than 0.01 to
        ' the last IP is dropped silently. For example, (100.005,200.005) after (100,200) is about
        ' 0.007 away and is ignored.
        If n > 1 Then
            dX = X - HorizAlignIntPt(n - 1).IntPtX
            dY = Y - HorizAlignIntPt(n - 1).IntPtY
            dmin = myUtility.distance(0.0, 0.0, dX, dY)
            If dmin < 0.01 Then
                Exit Sub
            End If
        End If

        n = UBound(HorizAlignIntPt) + 1
        ReDim Preserve HorizAlignIntPt(n)

        With HorizAlignIntPt(n)
            .IntPtX = X
            .IntPtY = Y
            ' A negative ipNum takes the next value of the class counter. A given number is stored
            ' as is and does not advance the counter.
            If ipNum < 0 Then
                ipCounter = ipCounter + 1
                .ipCounter = ipCounter
            Else
                .ipCounter = ipNum
            End If
            If n > 1 Then
                .LengthTransIn = transIn
                .LengthTransOut = transOut
                .radius = radius

            End If

        End With
        ' Clears the cached segment positions because IP positions have changed.
        LastPos = 0
        lastSegPos = 0
    End Sub

    ''' <summary>
    ''' Moves an existing IP without touching its radius, transitions or number.
    ''' </summary>
    Public Sub editHorizIP(ByRef pos As Integer, ByRef xv As Double, ByRef yv As Double)
        dateTime.dateTime = Now
        With HorizAlignIntPt(pos)
            .IntPtX = xv
            .IntPtY = yv
        End With
        LastPos = 0
        lastSegPos = 0
    End Sub

    ''' <summary>
    ''' Overwrites every stored value of the IP at pos, including its number. Nothing checks the new
    ''' number for duplicates.
    ''' </summary>
    Public Sub editHorizIP(ByRef pos As Integer, ByRef xv As Double, ByRef yv As Double, ByRef radius As Double, ByRef transIn As Double,
                           ByRef transOut As Double, ByVal newIPNo As Integer)
        Dim n As Integer
        Dim X, y As Double
        dateTime.dateTime = Now
        With HorizAlignIntPt(pos)
            .LengthTransIn = transIn
            .LengthTransOut = transOut
            .radius = radius
            .IntPtX = xv
            .IntPtY = yv
            .ipCounter = newIPNo
        End With
        LastPos = 0
        lastSegPos = 0
    End Sub

    ''' <summary>
    ''' Round-trip check for each chainage in dCh. It finds the point on the alignment, steps 1.0
    ''' along the bearing plus RTAngle, and recovers chainage and offset with two routines. Any
    ''' recovered chainage 0.001 or more away from the input is marked "**".
    ''' </summary>
    Public Sub listOffsets(ByRef FileNum As List(Of String))
        Dim temp As Double
        Dim temp1, temp2 As Double
        Dim returnch As Double
        Dim x1, x2 As Double
        Dim y1, y2 As Double
        Dim x3, y3 As Double
        Dim ok As Boolean
        Dim segNum As Integer
        Dim ipNo As Integer
        Dim TanNum As Integer
        Dim offset2 As Double
        Dim ch2 As Double
        Dim numberoffsets As Integer

        printLine1(FileNum, " ")
        printLine1(FileNum, "Offset checking routine")
        printLine1(FileNum, "All offsets computed to 1 m")
        printLine1(FileNum, "Return ch and offset should be the same")
        printLine1(FileNum, "  ")

        For k1 As Integer = 1 To UBound(dCh)
            temp = 0
            ' temp is zeroed before each lookup because it is passed by reference. temp1 comes
            ' back as the bearing at the point.
            ok = pointSegLocation(dCh(k1).value, temp, x1, y1, temp1, temp2, segNum, ipNo)

            If ok Then
                temp = temp1 + RTAngle
                sPBBandD(x1, y1, temp, 1.0, x2, y2)
                ok = sPBCheckOffsetsNOTUSED(x2, y2, ch2, offset2)
                If ok Then
                    print1(FileNum, "Offset found " & fPbFormat(dCh(k1).value, 10, 3) & fPbFormat(ch2, 10, 3) & fPbFormat(offset2, 10, 3))
                    If Math.Abs(ch2 - dCh(k1).value) >= 0.001 Then
                        printLine1(FileNum, "**")
                    Else
                        printLine1(FileNum, " ")
                    End If
                Else
                    printLine1(FileNum, "No offset Chainage  " & fPbFormat(dCh(k1).value, 10, 3))
                End If
                ' The segment-based check runs even when the first check failed. It uses the same
                ' stepped point.
                ok = checkOffsetSeg(x2, y2, ch2, offset2)
                If ok Then
                    print1(FileNum, "SegOff found " & fPbFormat(dCh(k1).value, 10, 3) & fPbFormat(ch2, 10, 3) & fPbFormat(offset2, 10, 3))
                    If Math.Abs(ch2 - dCh(k1).value) >= 0.001 Then
                        printLine1(FileNum, "**")
                    Else
                        printLine1(FileNum, " ")
                    End If
                Else
                    printLine1(FileNum, "No offset Chainage  " & fPbFormat(dCh(k1).value, 10, 3))
                End If
            Else
                printLine1(FileNum, "Chainage out of range " & fPbFormat(dCh(k1).value, 10, 3))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns two points on the line square to Brg through (X, Y), at offset1 and offset2 along
    ''' bearing Brg + RTAngle. When that bearing is π/2, sin is 1 and cos is 0, so x1 = X + offset1
    ''' and y1 = Y.
    ''' </summary>
    Public Sub OffsetPoints(ByRef X As Double, ByRef Y As Double, ByRef Brg As Double, ByRef offset1 As Double, ByRef offset2 As Double,
                             ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
        Dim sdBrg, cdBrg, ang As Double

        ang = Brg + RTAngle
        sdBrg = Math.Sin(ang)
        cdBrg = Math.Cos(ang)

        x1 = X + offset1 * sdBrg
        y1 = Y + offset1 * cdBrg

        x2 = X + offset2 * sdBrg
        y2 = Y + offset2 * cdBrg
    End Sub

    ''' <summary>
    ''' Returns the distance from point 1 to point 4, signed by which of two reference points point
    ''' 4 is nearer. In the normal case, xb is point 2 and xa is point 2 mirrored in Y about point
    ''' 1. For example, points (0,0) and (10,5) give xa (10,-5); point (3,-4) is nearer xa, so the
    ''' result is +5. A tie returns the negative value.
    ''' </summary>
    Private Function checkOffsetSide(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double,
                              ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double) As Double

        Dim dx, dy, ddx, ddy As Double
        Dim xa, ya, xb, yb As Double

        dx = x2 - x1
        dy = y2 - y1
        xb = x2
        yb = y2

        ' When points 1 and 2 coincide, point 3 is used as the reference instead. xb becomes point
        ' 3 mirrored in X about point 1.
        If Math.Abs(dx) < SmallNum And Math.Abs(dy) < SmallNum Then
            dx = x3 - x1
            dy = y3 - y1
            xa = x3
            ya = y3
            xb = x1 - dx
            yb = y1 + dy
        Else
            xa = x1 + dx
            ya = y1 - dy
        End If

        ddx = fPBDist(xb, yb, x4, y4)
        ddy = fPBDist(xa, ya, x4, y4)
        If ddy < ddx Then
            Return fPBDist(x1, y1, x4, y4)
        Else
            Return -fPBDist(x1, y1, x4, y4)
        End If
    End Function

#End Region

    ''' <summary>
    ''' Writes one row per IP: index, X, Y, radius and IP number, plus the straight length to the
    ''' next IP. The last IP has no next IP, so its row ends without a length. For example, IPs at
    ''' (0,0) and (30,40) give 50.000 on the first row.
    ''' </summary>
    Public Sub printoutdata(output As List(Of String))
        output.Add("")
        output.Add("Alignment  " & myalign.guidstuffCH(name, modEnums.GUIDSTuff.output))
        output.Add("")

        Dim i As Integer
        Dim lStr As String
        Dim segLength As Double
        For i = 1 To UBound(HorizAlignIntPt)
            lStr = ""
            lStr = lStr & i.ToString.PadLeft(8)
            lStr = lStr & myUtility.fPbFormat(HorizAlignIntPt(i).IntPtX, 12, 3)
            lStr = lStr & myUtility.fPbFormat(HorizAlignIntPt(i).IntPtY, 12, 3)
            lStr = lStr & myUtility.fPbFormat(HorizAlignIntPt(i).radius, 10, 3)
            lStr = lStr & HorizAlignIntPt(i).ipCounter.ToString.PadLeft(8)

            If i <> UBound(HorizAlignIntPt) Then
                segLength = myUtility.distance(HorizAlignIntPt(i).IntPtX, HorizAlignIntPt(i).IntPtY, HorizAlignIntPt(i + 1).IntPtX, HorizAlignIntPt(i + 1).IntPtY)
                lStr = lStr & myUtility.fPbFormat(segLength, 10, 3)
            End If
            output.Add(lStr)
        Next
        Return
    End Sub

    ''' <summary>
    ''' Dumps every expandPt record to Curve.txt in the temporary directory and shows the file.
    ''' expandAlign must have filled expandPt first, or no records are written. Bearings appear both
    ''' as a DMS string and as raw radians.
    ''' </summary>
    Public Sub printoutdata()

        Dim i As Integer
        Dim fileName As String

        Dim ff As New List(Of String)
        fileName = pbFixed(zdat.filePaths.tempDirectory) & "Curve.txt"
        With Me
            For i = 1 To UBound(expandPt)
                With expandPt(i)
                    printLine1(ff, " ")
                    printLine1(ff, i, .sequenceCode)
                    printLine1(ff, " ")
                    printLine1(ff, "CurveInSpiral ", fPbFormat(.CurveInSpiral, 10, 3))
                    printLine1(ff, "CurveOutSpiral ", fPbFormat(.CurveOutSpiral, 10, 3))
                    printLine1(ff, "curveRadius ", fPbFormat(.curveRadius, 10, 3))
                    printLine1(ff, " ")
                    printLine1(ff, "StartChainage ", fPbFormat(.startChainage, 10, 3))
                    printLine1(ff, "EndChainage ", fPbFormat(.EndChainage, 10, 3))
                    printLine1(ff, " ")
                    printLine1(ff, "startcurve ", fPbFormat(.startcurveChainage, 10, 3))
                    printLine1(ff, "StartOutSpiral ", fPbFormat(.StartOutSpiralChainage, 10, 3))
                    printLine1(ff, "inTangentLength ", fPbFormat(.inTangentLengthSpiral, 10, 3))
                    printLine1(ff, "outTangentLength ", fPbFormat(.outTangentLengthSpiral, 10, 3))
                    printLine1(ff, "Hand ", .iHand)
                    printLine1(ff, "InBearing ", radiansToDMSString(.InBearing), .InBearing)
                    printLine1(ff, "InBearingToCentre ", radiansToDMSString(.InBearingToCentre), .InBearingToCentre)
                    printLine1(ff, "OutBearing ", radiansToDMSString(.OutBearing), .OutBearing)
                    printLine1(ff, "OutBearingToCentre ", radiansToDMSString(.OutBearingToCentre), .OutBearingToCentre)
                    printLine1(ff, "IntersectAngle ", radiansToDMSString(.IntersectAngle), .IntersectAngle)
                    printLine1(ff, "MinorIntAngle ", radiansToDMSString(.MinorIntAngle), .MinorIntAngle)
                    printLine1(ff, "InTanX ", fPbFormat(.InTanX, 10, 3))
                    printLine1(ff, "InTanY ", fPbFormat(.InTanY, 10, 3))
                    printLine1(ff, "OutTanX ", fPbFormat(.OutTanX, 10, 3))
                    printLine1(ff, "OutTanY ", fPbFormat(.OutTanY, 10, 3))
                    printLine1(ff, "IpX ", fPbFormat(.IpX, 10, 3))
                    printLine1(ff, "IpY ", fPbFormat(.IpY, 10, 3))
                    printLine1(ff, "StartCveX ", fPbFormat(.StartCveX, 10, 3))
                    printLine1(ff, "StartCveY ", fPbFormat(.StartCveY, 10, 3))
                    printLine1(ff, "EndCveX ", fPbFormat(.EndCveX, 10, 3))
                    printLine1(ff, "EndCveY ", fPbFormat(.EndCveY, 10, 3))
                    printLine1(ff, "CurveCentrex ", fPbFormat(.CurveCentrex, 10, 3))
                    printLine1(ff, "CurveCentreY ", fPbFormat(.CurveCentreY, 10, 3))
                End With
            Next
        End With

        System.IO.File.WriteAllLines(fileName, ff.ToArray)
        displayFile(fileName)

        Return

    End Sub

#Region "Get offsets of cross sections "


#End Region

    Public Sub expandAlign()
        'Assumes horizFullpt is up to date
        'used to display full alignment details (in clsAlignmentMDIForm3 or on printout

        clearStartEndLine()

        ' With fewer than two IPs there is nothing to expand. expandPt then keeps whatever it held
        ' before.
        If UBound(HorizAlignIntPt) <= 1 Then
            Exit Sub
        End If

        Dim i As Integer
        Dim maxArraySize As Integer
        Dim arrayLen As Integer

        ' Each full point adds at most four records (in spiral, curve, out spiral, tangent), so 5
        ' plus 6 per full point is always enough. For example, 4 full points reserve 29 slots.
        maxArraySize = 5 + UBound(horizFullPt) * 6
        arrayLen = 0
        ReDim expandPt(maxArraySize)
        ' The last full point gets no records of its own. The tangent before it ends at its
        ' startChainage.
        For i = 1 To UBound(horizFullPt) - 1
            horizFullPt(i).ipNUM = i
            ' The first full point gets only a tangent, from its IP to the second full point's
            ' in-tangent point and startChainage.
            If i = 1 Then
                'only do one tangent for the start (this second tanget is between the first and second points)
                arrayLen = arrayLen + 1
                expandPt(arrayLen) = horizFullPt(i)
                expandPt(arrayLen).sequenceCode = "TANGENT"
                expandPt(arrayLen).plotCode = "T"
                expandPt(arrayLen).EndChainage = horizFullPt(i + 1).startChainage
                expandPt(arrayLen).InTanX = expandPt(arrayLen).IpX
                expandPt(arrayLen).InTanY = expandPt(arrayLen).IpY
                expandPt(arrayLen).OutTanX = horizFullPt(i + 1).InTanX
                expandPt(arrayLen).OutTanY = horizFullPt(i + 1).InTanY
                expandPt(arrayLen).InBearing = horizFullPt(i + 1).InBearing
                expandPt(arrayLen).ipCounter = 0

            Else
                'Use ipCounter from horizalignintpt instead of horizFullpt
                'which can have duplicate ips
                'In Spiral
                If horizFullPt(i).CurveInSpiral > SmallNum Then
                    arrayLen = arrayLen + 1
                    expandPt(arrayLen) = horizFullPt(i)
                    expandPt(arrayLen).sequenceCode = "INSPIRAL"
                    expandPt(arrayLen).plotCode = "S"
                    expandPt(arrayLen).ipCounter = 0
                End If
                'Curve
                If horizFullPt(i).curveRadius > SmallNum Then
                    arrayLen = arrayLen + 1
                    expandPt(arrayLen) = horizFullPt(i)
                    expandPt(arrayLen).sequenceCode = "CURVE"
                    expandPt(arrayLen).plotCode = "C"
                    ' Only curve records carry an IP number, taken from HorizAlignIntPt at the
                    ' same index. Every other record gets 0.
                    expandPt(arrayLen).ipCounter = HorizAlignIntPt(i).ipCounter
                End If
                'out spiral
                If horizFullPt(i).CurveOutSpiral > SmallNum Then
                    arrayLen = arrayLen + 1
                    expandPt(arrayLen) = horizFullPt(i)
                    expandPt(arrayLen).sequenceCode = "OUTSPIRAL"
                    expandPt(arrayLen).plotCode = "S"
                    expandPt(arrayLen).ipCounter = 0
                End If
                'Tangent
                arrayLen = arrayLen + 1
                expandPt(arrayLen) = horizFullPt(i)
                expandPt(arrayLen).sequenceCode = "TANGENT"
                expandPt(arrayLen).ipCounter = 0
                expandPt(arrayLen).plotCode = "T"
                expandPt(arrayLen).startChainage = horizFullPt(i).EndChainage
                expandPt(arrayLen).EndChainage = horizFullPt(i + 1).startChainage
                expandPt(arrayLen).InTanX = horizFullPt(i).OutTanX
                expandPt(arrayLen).InTanY = horizFullPt(i).OutTanY
                expandPt(arrayLen).OutTanX = horizFullPt(i + 1).InTanX
                expandPt(arrayLen).OutTanY = horizFullPt(i + 1).InTanY
                expandPt(arrayLen).InBearing = horizFullPt(i + 1).InBearing
            End If
        Next i
        ' The array is trimmed to the records actually written, and expandCount matches it. The
        ' bounding box is then recomputed.
        expandCount = arrayLen
        ReDim Preserve expandPt(arrayLen)
        boundingBox()

    End Sub

End Class

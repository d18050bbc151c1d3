' Keeps the alignment's geometry as a 1-based array of element records (expandPt, slot 0 unused)
' and answers per-element questions about coordinates, stations, radii and chord offsets by
' switching on each record's sequenceCode or plotCode. storeTangent appends tangent records, and
' each new start station is chained from the previous record's end station. Saving takes one of
' two paths: the no-argument saveAlignment picks a file name, then the overload either writes the
' pipe-delimited AlignmentDefinition.aln through alignSaveGUID (when GUIDSave() is true) or writes
' an XML file. readguid reverses the .aln format line by line. Both writers hold a lock file while
' they write. Option Compare Text makes every string comparison below case-insensitive, so a
' sequenceCode of "curve" still matches "CURVE".
Option Compare Text

Imports System.Text
Imports System.Xml

Partial Public Class clsMyAlignment

    'field to hold what created the alignment


    Public Sub storeTangent(ByRef counter As Integer, ByRef xLine1 As Double, ByRef yLine1 As Double, ByRef xLine2 As Double, ByRef yLine2 As Double, ByRef Chainage As Double)
        ' ReDim Preserve keeps the earlier records while it grows the array to exactly counter, so
        ' callers must pass consecutive indexes starting at 1.
        ReDim Preserve expandPt(counter)
        With expandPt(counter)
            ' Only the first tangent uses the supplied Chainage. Later ones start where the
            ' previous record ended. Example: Chainage 250 with a 100 m first tangent gives 250 to
            ' 350, and a 40 m second tangent then runs 350 to 390 whatever Chainage is passed.
            If counter = 1 Then
                expandPt(counter).startChainage = Chainage
            Else
                expandPt(counter).startChainage = expandPt(counter - 1).EndChainage
            End If
            expandPt(counter).sequenceCode = "TANGENT"
            expandPt(counter).plotCode = "T"
            ' The end station is the start station plus the fPBDist value for the two tangent
            ' points.
            expandPt(counter).EndChainage = expandPt(counter).startChainage + fPBDist(xLine1, yLine1, xLine2, yLine2)
            expandPt(counter).InTanX = xLine1
            expandPt(counter).InTanY = yLine1
            expandPt(counter).OutTanX = xLine2
            expandPt(counter).OutTanY = yLine2
            ' Only the inbound bearing is stored. returnTangent reports it as the tangent's
            ' direction.
            expandPt(counter).InBearing = calcBearing(xLine1, yLine1, xLine2, yLine2)
        End With
    End Sub

    ''' <summary>
    ''' Parses the alignDescription field; the desc argument is output only. A hyphen within the
    ''' first four characters marks a type prefix, and that prefix keeps the hyphen. Example:
    ''' "rd1-Main" gives pos 4, rType "RD1-" and desc "Main". "Main Rd-East" has its hyphen at 8, so
    ''' rType is "" and desc is the whole text.
    ''' </summary>
    Public Sub splitdescription(ByRef rType As String, ByRef desc As String)

        Dim pos As Integer
        pos = InStr(alignDescription, "-")
        If (pos > 0) And (pos <= 4) Then
            rType = Mid(alignDescription, 1, pos)
            rType = UCase(rType)
            desc = Mid(alignDescription, pos + 1)
        Else
            rType = ""
            desc = alignDescription
        End If

    End Sub

    Public Property desCription() As String
        Get
            desCription = alignDescription
        End Get
        Set(ByVal Value As String)
            alignDescription = Value
        End Set
    End Property

    Public ReadOnly Property startingStation() As Double
        Get
            ' An upper bound of 0 means only the unused slot exists, so no element is stored and
            ' the start station reads as 0.
            If UBound(expandPt) >= 1 Then
                startingStation = expandPt(1).startChainage
            Else
                startingStation = 0.0
            End If
        End Get
    End Property

    ''' <summary>
    ''' This and the other start/end properties index slot 1 or the last slot directly. They need at
    ''' least one stored element to return real geometry.
    ''' </summary>
    Public ReadOnly Property startEasting() As Double
        Get
            startEasting = expandPt(1).InTanX
        End Get
    End Property

    Public ReadOnly Property startNorthing() As Double
        Get
            startNorthing = expandPt(1).InTanY
        End Get
    End Property

    Public ReadOnly Property endEasting() As Double
        Get
            Dim upperBound As Integer
            upperBound = UBound(expandPt)
            endEasting = expandPt(upperBound).OutTanX
        End Get
    End Property

    Public ReadOnly Property endNorthing() As Double
        Get
            Dim upperBound As Integer
            upperBound = UBound(expandPt)
            endNorthing = expandPt(upperBound).OutTanY
        End Get
    End Property

    Public ReadOnly Property endingStation() As Double
        Get
            Dim upperBound As Integer
            upperBound = UBound(expandPt)
            endingStation = expandPt(upperBound).EndChainage
        End Get
    End Property

    ''' <summary>
    ''' Returns the midpoint station of the first element, scanning forward, whose station span
    ''' exceeds 1.0. Example: spans 0–0.5 and 0.5–20 give 10.25. If no span qualifies, the function
    ''' returns the Double default of 0.
    ''' </summary>
    Public Function topPipeMiddleChainage() As Double
        Dim upperBound As Integer, i As Integer, tmp As Double
        upperBound = UBound(expandPt)
        For i = 1 To upperBound
            tmp = expandPt(i).EndChainage - expandPt(i).startChainage
            If tmp > 1.0 Then
                tmp = (expandPt(i).EndChainage + expandPt(i).startChainage) * 0.5
                topPipeMiddleChainage = tmp
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Mirror of topPipeMiddleChainage: it scans from the last element backwards and returns the
    ''' midpoint of the first span longer than 1.0, or 0 if there is none.
    ''' </summary>
    Public Function dsPipeMiddleChainage() As Double
        Dim upperBound As Integer, i As Integer, tmp As Double
        upperBound = UBound(expandPt)
        For i = upperBound To 1 Step -1
            tmp = expandPt(i).EndChainage - expandPt(i).startChainage
            If tmp > 1.0 Then
                tmp = (expandPt(i).EndChainage + expandPt(i).startChainage) * 0.5
                dsPipeMiddleChainage = tmp
                Exit For
            End If
        Next
    End Function


    Public Sub swap(ByRef a1 As Double, ByRef a2 As Double)
        Dim t As Double
        t = a1
        a1 = a2
        a2 = t
    End Sub
    ''' <summary>
    ''' Returns the expandCount field. It is not derived here from expandPt's bound, so it only
    ''' matches the array when the code that fills expandPt keeps it in step.
    ''' </summary>
    Public Function numSegments() As Integer
        numSegments = expandCount
    End Function

    ''' <summary>
    ''' One record can hold a spiral–curve–spiral group, so the start point depends on which part
    ''' the code names. An in-spiral starts at the tangent point, an out-spiral at the curve end,
    ''' and a curve at its own start. An unmatched code returns 0.
    ''' </summary>
    Public Function entStartEasting(ByRef pos As Integer) As Double
        Select Case expandPt(pos).sequenceCode
            Case "TANGENT"
                entStartEasting = expandPt(pos).InTanX
            Case "INSPIRAL"
                entStartEasting = expandPt(pos).InTanX
            Case "OUTSPIRAL"
                entStartEasting = expandPt(pos).EndCveX
            Case "CURVE"
                entStartEasting = expandPt(pos).StartCveX
        End Select
    End Function
    Public Function entStartNorthing(ByRef pos As Integer) As Double
        Select Case expandPt(pos).sequenceCode
            Case "TANGENT"
                entStartNorthing = expandPt(pos).InTanY
            Case "INSPIRAL"
                entStartNorthing = expandPt(pos).InTanY
            Case "OUTSPIRAL"
                entStartNorthing = expandPt(pos).EndCveY
            Case "CURVE"
                entStartNorthing = expandPt(pos).StartCveY
        End Select
    End Function

    ''' <summary>
    ''' The curve end is assigned before the Select, so an unmatched sequence code returns EndCveX
    ''' here instead of 0 as in the start functions.
    ''' </summary>
    Public Function entEndEasting(ByRef pos As Integer) As Double
        entEndEasting = expandPt(pos).EndCveX
        Select Case expandPt(pos).sequenceCode
            Case "TANGENT"
                entEndEasting = expandPt(pos).OutTanX
            Case "INSPIRAL"
                entEndEasting = expandPt(pos).StartCveX
            Case "OUTSPIRAL"
                entEndEasting = expandPt(pos).OutTanX
            Case "CURVE"
                entEndEasting = expandPt(pos).EndCveX
        End Select
    End Function
    Public Function entEndNorthing(ByRef pos As Integer) As Double
        entEndNorthing = expandPt(pos).EndCveY
        Select Case expandPt(pos).sequenceCode
            Case "TANGENT"
                entEndNorthing = expandPt(pos).OutTanY
            Case "INSPIRAL"
                entEndNorthing = expandPt(pos).StartCveY
            Case "OUTSPIRAL"
                entEndNorthing = expandPt(pos).OutTanY
            Case "CURVE"
                entEndNorthing = expandPt(pos).EndCveY
        End Select
    End Function

    ''' <summary>
    ''' Records carry four stations: startChainage, startcurveChainage, StartOutSpiralChainage and
    ''' EndChainage. The in-spiral covers the first two, the curve the middle two, and the
    ''' out-spiral the last two. entEndingStation picks the matching upper bound.
    ''' </summary>
    Public Function entStartingStation(ByRef pos As Integer) As Double
        Select Case expandPt(pos).sequenceCode
            Case "TANGENT"
                entStartingStation = expandPt(pos).startChainage
            Case "INSPIRAL"
                entStartingStation = expandPt(pos).startChainage
            Case "OUTSPIRAL"
                entStartingStation = expandPt(pos).StartOutSpiralChainage
            Case "CURVE"
                entStartingStation = expandPt(pos).startcurveChainage
        End Select
    End Function

    Public Function entEndingStation(ByRef pos As Integer) As Double
        Select Case expandPt(pos).sequenceCode
            Case "TANGENT"
                entEndingStation = expandPt(pos).EndChainage
            Case "INSPIRAL"
                entEndingStation = expandPt(pos).startcurveChainage
            Case "OUTSPIRAL"
                entEndingStation = expandPt(pos).EndChainage
            Case "CURVE"
                entEndingStation = expandPt(pos).StartOutSpiralChainage
        End Select
    End Function

    Public Sub returnIPCoords(ByVal pos As Integer, ByRef x As Double, ByRef y As Double)
        x = expandPt(pos).IpX
        y = expandPt(pos).IpY
    End Sub

    Public Sub returnCentreCoords(ByVal pos As Integer, ByRef x As Double, ByRef y As Double)
        x = expandPt(pos).CurveCentrex
        y = expandPt(pos).CurveCentreY
    End Sub

    ''' <summary>
    ''' A negative iHand flips the radius sign. The same case sets ccwFlag True in returnArc.
    ''' </summary>
    Public Sub returnRadius(ByVal pos As Integer, ByRef radius As Double)
        radius = expandPt(pos).curveRadius
        If (expandPt(pos).iHand < 0) Then
            radius = -radius
        End If
    End Sub

    ''' <summary>
    ''' Only for plotCode "C". The chord from curve start to curve end is divided, and at the
    ''' quarter point and the midpoint a line of chord length is cast at the chord bearing plus
    ''' RTAngle. Its circle intersection gives the chord-to-arc offset. Example, radius 100 and
    ''' chord 100: the quarter offset is √(100²−25²)−√(100²−50²) ≈ 10.22, and the mid offset is
    ''' 100−86.60 ≈ 13.40.
    ''' </summary>
    Public Sub calculateOffsetsFromChord1(ByVal pos As Integer, ByRef start2Cord As Double, ByRef start2Chord1 As Double, ByRef cord2Quar1 As Double)
        Dim ch_Bearing As Double
        Dim ch_Length As Double
        Dim quar1X As Double
        Dim quar1Y As Double
        Dim quar1X2 As Double
        Dim quar1Y2 As Double

        Dim isectPts As List(Of clsXYPoint)
        Dim midP As clsXYPoint
        Dim tmpDist As Double
        If expandPt(pos).plotCode = "C" Then
            With expandPt(pos)
                ch_Bearing = myUtility.calcbearing(.StartCveX, .StartCveY, .EndCveX, .EndCveY)
                ch_Length = myUtility.distance(.StartCveX, .StartCveY, .EndCveX, .EndCveY)
                start2Cord = ch_Length * 0.25
                myUtility.sPBBandD(.StartCveX, .StartCveY, ch_Bearing, ch_Length * 0.25, quar1X, quar1Y)
                myUtility.sPBBandD(quar1X, quar1Y, ch_Bearing + RTAngle, ch_Length, quar1X2, quar1Y2)
                isectPts = New List(Of clsXYPoint)
                myUtility.lineCircleIntersect(quar1X, quar1Y, quar1X2, quar1Y2, .CurveCentrex, .CurveCentreY, .curveRadius, isectPts)

                ' Only an intersection within one radius of the cast point is accepted, so the far
                ' crossing of the circle is skipped. If none qualifies, start2Chord1 keeps the
                ' value the caller passed in.
                For Each midP In isectPts
                    tmpDist = myUtility.distance(quar1X, quar1Y, midP.x, midP.y)
                    If tmpDist <= .curveRadius Then
                        start2Chord1 = tmpDist
                        Exit For
                    End If

                Next

                myUtility.sPBBandD(.StartCveX, .StartCveY, ch_Bearing, ch_Length * 0.5, quar1X, quar1Y)
                myUtility.sPBBandD(quar1X, quar1Y, ch_Bearing + RTAngle, ch_Length, quar1X2, quar1Y2)
                isectPts = New List(Of clsXYPoint)
                myUtility.lineCircleIntersect(quar1X, quar1Y, quar1X2, quar1Y2, .CurveCentrex, .CurveCentreY, .curveRadius, isectPts)

                For Each midP In isectPts
                    tmpDist = myUtility.distance(quar1X, quar1Y, midP.x, midP.y)
                    If tmpDist <= .curveRadius Then
                        cord2Quar1 = tmpDist
                        Exit For
                    End If

                Next
            End With

        Else

            ' Non-curve elements get UndefDbl for every output, so callers can tell that no
            ' offsets apply.
            start2Cord = UndefDbl
            start2Chord1 = UndefDbl
            cord2Quar1 = UndefDbl

        End If

    End Sub

    ''' <summary>
    ''' Uses the curve's middle ordinates instead of cast lines. Start2Chord1 is the radius minus
    ''' the centre-to-chord-midpoint distance. The arc midpoint is then found by projecting one
    ''' radius from the centre through that chord midpoint. The same measures are repeated for the
    ''' half-arc sub-chord. Example, radius 100 and chord 100: middle ordinate 13.40, sub-chord half
    ''' 25.88, sub-chord ordinate 100−100·cos15° ≈ 3.41.
    ''' </summary>
    Public Sub calculateOffsetsFromChord2(ByVal pos As Integer, ByRef start2Cord As Double, ByRef Start2Chord1 As Double, ByRef cord2Quar1 As Double, ByRef cord2Quar11 As Double)
        Dim useX As Double
        Dim useY As Double
        Dim ch_Bearing As Double
        Dim ch_Length As Double

        Dim s2cx As Double
        Dim s2cy As Double

        Dim mid2cordX As Double
        Dim mid2cordY As Double

        If expandPt(pos).plotCode = "C" Then
            With expandPt(pos)
                ch_Bearing = myUtility.calcbearing(.StartCveX, .StartCveY, .EndCveX, .EndCveY)
                ch_Length = myUtility.distance(.StartCveX, .StartCveY, .EndCveX, .EndCveY)
                start2Cord = ch_Length * 0.5
                useX = (.StartCveX + .EndCveX) / 2
                useY = (.StartCveY + .EndCveY) / 2
                Start2Chord1 = .curveRadius - myUtility.distance(.CurveCentrex, .CurveCentreY, useX, useY)
                ch_Bearing = myUtility.calcbearing(.CurveCentrex, .CurveCentreY, useX, useY)

                myUtility.sPBBandD(.CurveCentrex, .CurveCentreY, ch_Bearing, .curveRadius, s2cx, s2cy)
                mid2cordX = (.StartCveX + s2cx) / 2
                mid2cordY = (.StartCveY + s2cy) / 2

                cord2Quar1 = 0.5 * myUtility.distance(.StartCveX, .StartCveY, s2cx, s2cy)
                cord2Quar11 = .curveRadius - myUtility.distance(.CurveCentrex, .CurveCentreY, mid2cordX, mid2cordY)

            End With

        Else


            start2Cord = UndefDbl
            Start2Chord1 = UndefDbl
            cord2Quar1 = UndefDbl
            cord2Quar11 = UndefDbl

        End If

    End Sub

    ''' <summary>
    ''' Tangent length is R·tan(Δ/2), and Math.Tan needs MinorIntAngle in radians. Example: R 100
    ''' and Δ 1.0472 rad (60°) give about 57.74.
    ''' </summary>
    Public Function returnTangentLength(ByVal pos As Integer) As Double
        If expandPt(pos).plotCode = "C" Then
            returnTangentLength = expandPt(pos).curveRadius * Math.Tan(expandPt(pos).MinorIntAngle / 2.0)
        Else
            returnTangentLength = UndefDbl
        End If
    End Function

    Public Function returnChordBearing(ByVal pos As Integer) As String
        Dim tmp As Double
        If expandPt(pos).plotCode = "C" Then
            tmp = myUtility.calcbearing(expandPt(pos).StartCveX, expandPt(pos).StartCveY, expandPt(pos).EndCveX, expandPt(pos).EndCveY)
            returnChordBearing = fRadToDMS(tmp, 2)
        Else
            ' The result is text, so non-curves return "-" instead of UndefDbl.
            returnChordBearing = "-"
        End If
    End Function
    Public Function returnChordLength(ByVal pos As Integer) As Double
        If expandPt(pos).plotCode = "C" Then
            returnChordLength = myUtility.distance(expandPt(pos).StartCveX, expandPt(pos).StartCveY, expandPt(pos).EndCveX, expandPt(pos).EndCveY)
        Else
            returnChordLength = UndefDbl
        End If
    End Function
    Public Function returnDelta(ByVal pos As Integer) As Double
        If expandPt(pos).plotCode = "C" Then
            returnDelta = expandPt(pos).MinorIntAngle
        Else
            returnDelta = UndefDbl
        End If
    End Function
    Public Function EntType(ByRef pos As Integer) As String
        ' returns "T" for tangent
        ' returns "S" for spiral
        ' returns "C" for curve
        Select Case expandPt(pos).sequenceCode
            Case "TANGENT"
                EntType = "T"
            Case "INSPIRAL"
                EntType = "S"
            Case "OUTSPIRAL"
                EntType = "S"
            Case "CURVE"
                EntType = "C"
        End Select
    End Function

    ''' <summary>
    ''' Tangent and curve records leave all three outputs unchanged, so callers should check EntType
    ''' first.
    ''' </summary>
    Public Sub returnSPiral(ByRef pos As Integer, ByRef startStation As Double, ByRef endingStation As Double, ByRef spiralDirection As String) ' Use "I" for in spiral, "O" for out spiral
        Select Case expandPt(pos).sequenceCode
            Case "INSPIRAL"
                startStation = expandPt(pos).startChainage
                endingStation = expandPt(pos).startcurveChainage
                spiralDirection = "I"
            Case "OUTSPIRAL"
                startStation = expandPt(pos).StartOutSpiralChainage
                endingStation = expandPt(pos).EndChainage
                spiralDirection = "O"
        End Select
    End Sub

    ''' <summary>
    ''' Copies the tangent fields without checking sequenceCode. The length is the station span, not
    ''' a recomputed distance.
    ''' </summary>
    Public Sub returnTangent(ByRef pos As Integer, ByRef startEasting As Double, ByRef endEasting As Double, ByRef startNorthing As Double, ByRef endNorthing As Double, ByRef length As Double, ByRef startingStation As Double, ByRef endingStation As Double, ByRef direction As Double)
        startEasting = expandPt(pos).InTanX
        startNorthing = expandPt(pos).InTanY
        endEasting = expandPt(pos).OutTanX
        endNorthing = expandPt(pos).OutTanY
        length = expandPt(pos).EndChainage - expandPt(pos).startChainage
        startingStation = expandPt(pos).startChainage
        endingStation = expandPt(pos).EndChainage
        direction = expandPt(pos).InBearing
    End Sub

    ''' <summary>
    ''' The arc length is the station difference from curve start to out-spiral start, matching
    ''' entStartingStation and entEndingStation for "CURVE". An iHand of zero or less reports
    ''' counter-clockwise.
    ''' </summary>
    Public Sub returnArc(ByRef pos As Integer, ByRef radius As Double, ByRef ccwFlag As Boolean, ByRef centreEasting As Double, ByRef centreNorthing As Double, ByRef startEasting As Double, ByRef startNorthing As Double, ByRef endEasting As Double, ByRef endNorthing As Double, ByRef length As Double, ByRef startStation As Double, ByRef endingStation As Double, ByRef delta As Double, ByRef PiEasting As Double, ByRef PiNorthing As Double)
        radius = expandPt(pos).curveRadius
        If expandPt(pos).iHand > 0 Then
            ccwFlag = False
        Else
            ccwFlag = True
        End If
        centreEasting = expandPt(pos).CurveCentrex
        centreNorthing = expandPt(pos).CurveCentreY
        startEasting = expandPt(pos).StartCveX
        startNorthing = expandPt(pos).StartCveY
        endEasting = expandPt(pos).EndCveX
        endNorthing = expandPt(pos).EndCveY
        startStation = expandPt(pos).startcurveChainage
        endingStation = expandPt(pos).StartOutSpiralChainage
        length = endingStation - startStation
        PiEasting = expandPt(pos).IpX
        PiNorthing = expandPt(pos).IpY
    End Sub

    ''' <summary>
    ''' Ensures a Driveways subfolder exists under the data folder and returns its path.
    ''' CreateDirectory does nothing if the folder already exists.
    ''' </summary>
    Public Function createDrivewayFolder() As String
        Dim folder As String
        folder = pbFixed(zdat.filePaths.datafolder) & "Driveways\"
        My.Computer.FileSystem.CreateDirectory(folder)
        createDrivewayFolder = folder
    End Function

    ''' <summary>
    ''' Temporary and imported alignments are never written. Otherwise the name prefix and folder
    ''' depend on the driveway flag, and the overload decides which format is used.
    ''' </summary>
    Public Sub saveAlignment()
        If temporary = True Then
            Exit Sub
        End If
        If isImported Then
            Exit Sub
        End If
        Dim sFileName As String
        If driveWay Then
            Dim folder As String
            folder = createDrivewayFolder()
            sFileName = pbFixed(folder) & "DriveAlign-" & name & ".xml"
        Else
            ' An empty dataFolder is filled from the global data path and kept in the field for
            ' later saves.
            If Trim(dataFolder) = "" Then
                dataFolder = zdat.filePaths.datafolder
            End If
            sFileName = dataFolder & "AL-" & name & ".xml"
        End If
        ' An alignid of 99999999 sends the write to clsACW.importedAlignmentFileName with
        ' ignoreGeometry True. The file then holds headers, annotation and ranges but no ID, IPs
        ' or elements.
        If Me.alignid = 99999999 Then
            saveAlignment(clsACW.importedAlignmentFileName(name), True)
        Else
            saveAlignment(sFileName, False)
        End If
    End Sub

    ''' <summary>
    ''' Reads an AlignmentDefinition.aln written by alignSaveGUID. The leading numeric ID on each
    ''' line picks the parser, and a non-numeric or unknown ID makes Val yield a value that matches
    ''' no case, so the line is skipped.
    ''' </summary>
    Public Sub readguid(ByVal filename As String)
        Dim dataLine As String
        Dim terms() As String
        Dim id As Integer
        Dim data() As String

        data = IO.File.ReadAllLines(filename)
        ' Resets expandPt to the single unused slot so that element lines append from index 1.
        ReDim Me.expandPt(0)
        For Each dataLine In data

            If Trim(dataLine) <> "" Then 'leaves out blank lines from the memo
                ' The limit of 2 keeps any later pipes inside terms(1) for the specific parser.
                ' The main settings line is the exception: it is passed whole because
                ' breakGUIDMainString counts fields from the ID.
                terms = Split(dataLine, "|", 2)
                id = Val(terms(0))

                Select Case id
                    Case DataID.alignSettingData3070
                        breakGUIDMainString(dataLine)
                    Case DataID.alignIPData3071
                        breakGUIDIP(terms(1))

                    Case DataID.alignAnnotate3072
                        breakGUIDAnnotate(terms(1))
                    Case DataID.alignElements3073
                        breakGUIDElement(terms(1))
                    Case DataID.alignRange3074
                        breakRange(terms(1))
                End Select
            End If

        Next
    End Sub
    ''' <summary>
    ''' Each range line adds one annotation object to the existing rangeSelect list.
    ''' </summary>
    Public Sub breakRange(ByVal data As String)
        Dim obj As New clsAlignmentChainageRangeAnnotation0
        obj.breakString(data)
        annotateChainageRange.rangeSelect.Add(obj)

    End Sub

    ''' <summary>
    ''' Appends the parsed record one slot past the current upper bound. This depends on readguid
    ''' having reset expandPt first.
    ''' </summary>
    Public Sub breakGUIDElement(ByVal data As String)
        Dim p As modStructFromRoads.AlignmentPtTYP
        Dim counter As Integer

        breakGeomString(data, p)
        counter = UBound(expandPt) + 1
        ReDim Preserve Me.expandPt(counter)
        expandPt(counter) = p
    End Sub
    Public Sub breakGUIDAnnotate(ByVal data As String)
        Me.alignAnnotate_cc.breakString(data)
    End Sub

    ''' <summary>
    ''' IP lines are saved as ID, then "1", then the IP text. After readguid strips the ID, this
    ''' second split drops the "1" field.
    ''' </summary>
    Public Sub breakGUIDIP(ByVal data As String)
        Dim terms() As String
        terms = Split(data, "|", 2)
        breakString(terms(1))
    End Sub

    ''' <summary>
    ''' Field positions must match the order in alignSaveGUID: ID at 0, alignID at 1, through
    ''' description at 14. A missing GUID is generated, so a loaded alignment always has one.
    ''' </summary>
    Public Sub breakGUIDMainString(ByVal data As String)
        Dim terms() As String
        terms = Split(data, "|")
        _alignID = Val(terms(1))
        startChainage = myUVal(terms(2))

        annotationStyle = Val(terms(3))
        ipCounter = Val(terms(4))

        cboRoadColourList = terms(5)
        txtSAlignmentChainageFile = terms(6)
        GUIDAL = terms(7)
        If Trim(GUIDAL) = "" Then
            GUIDAL = createAlignmentGUID()

        End If
        alignmentChainageReport1 = terms(8)
        alignmentCurveReport99 = terms(9)
        dateTime.breakDateTimeString(terms(10))

        alignSource = terms(11)
        autocadEntity = terms(12)
        name = terms(13)
        desCription = terms(14)
    End Sub

    ''' <summary>
    ''' Builds the whole file in memory first: one settings line, one line per IP, element lines
    ''' only when there are no more than one IP, then annotation and range lines. The file is
    ''' written only while the shared Multi_Lock is held.
    ''' </summary>
    Public Sub alignSaveGUID()
        Dim d As New List(Of String)
        Dim s As New StringBuilder
        Dim i, cnt As Integer, dataFolder, folder, lockName As String

        appendItem(s, DataID.alignSettingData3070)
        appendItem(s, _alignID)
        ' "G17" writes enough digits for the start station to round-trip exactly through myUVal on
        ' reading.
        appendItem(s, startChainage.ToString("G17"))

        appendItem(s, annotationStyle)
        appendItem(s, ipCounter)
        appendItem(s, cboRoadColourList)
        appendItem(s, txtSAlignmentChainageFile)
        ' The GUID must exist before writing because it also names the folder that receives the
        ' file.
        If Trim(GUIDAL) = "" Then
            GUIDAL = createAlignmentGUID()

        End If
        appendItem(s, GUIDAL)
        appendItem(s, alignmentChainageReport1)
        appendItem(s, alignmentCurveReport99)
        appendItem(s, dateTime.makeDateString())

        appendItem(s, alignSource)
        appendItem(s, autocadEntity)
        appendItem(s, name)
        appendItem(s, desCription)
        d.Add(s.ToString)

        cnt = UBound(HorizAlignIntPt)
        For i = 1 To cnt
            d.Add(DataID.alignIPData3071 & "|1|" & Me.makeString(i))
        Next

        ' Element records are saved only when at most one IP exists, so geometry that has no IP
        ' set survives a reload.
        If UBound(HorizAlignIntPt) <= 1 Then
            cnt = UBound(expandPt)
            For i = 1 To cnt
                d.Add(DataID.alignElements3073 & "|" & modACADStructures.makeGeomString(Me.expandPt(i)))
            Next

        End If

        d.Add(DataID.alignAnnotate3072 & "|" & Me.alignAnnotate_cc.makeARDString())
        For Each oo As clsAlignmentChainageRangeAnnotation0 In annotateChainageRange.rangeSelect
            d.Add(DataID.alignRange3074 & "|" & oo.makeString)

        Next

        dataFolder = pbFixed(zdat.filePaths.AlignmentFolder)
        folder = pbFixed(dataFolder & Me.GUIDAL)
        My.Computer.FileSystem.CreateDirectory(folder)

        lockName = dataFolder & "Multi_Lock"
        ' The loop retries until LockAcquire(16) succeeds and has no other exit, so a lock that is
        ' never released stalls the save.
        Do
            Using lck As New clsLockFileHelper(lockName)
                If lck.LockAcquire(16) Then
                    Dim alignFileName As String
                    alignFileName = folder & "AlignmentDefinition.aln"
                    IO.File.WriteAllLines(alignFileName, d)

                    Exit Do
                End If
            End Using
        Loop

    End Sub

    ''' <summary>
    ''' When GUIDSave() is true, the GUID format is written and both arguments are ignored.
    ''' Otherwise the XML is written under the lock that lookupLockFile names for this file.
    ''' </summary>
    Public Sub saveAlignment(ByVal _fileName As String, ByVal ignoreGeometry As Boolean)

        If GUIDSave() Then
            alignSaveGUID()
            Exit Sub

        End If
        Dim lockname As String
        lockname = lookupLockFile(_fileName, "")
        Do
            Using lck As New clsLockFileHelper(lockname)
                If (lck.LockAcquire(16)) Then
                    Dim alignments As XmlTextWriter
                    Dim cnt, cnt1, i, j As Integer
                    ' XmlTextWriter creates the file, replacing any existing one.
                    alignments = New XmlTextWriter(_fileName, System.Text.Encoding.UTF8)
                    alignments.Formatting = Formatting.Indented
                    alignments.Indentation = 4
                    alignments.WriteStartDocument(True)
                    alignments.WriteStartElement("AlignmentDefinition")

                    '  write out the headers
                    alignments.WriteStartElement("Headers")
                    ' ignoreGeometry drops the ID tag here and the IPS and ELEMENTS sections
                    ' below, leaving headers, annotation and ranges.
                    If Not ignoreGeometry Then
                        addTag(alignments, "ID", _alignID.ToString)
                    End If
                    addTag(alignments, "Start", startChainage.ToString)

                    addTag(alignments, "Anno", annotationStyle)
                    addTag(alignments, "Counter", ipCounter)
                    addTag(alignments, "cboRoadColourList", cboRoadColourList)
                    addTag(alignments, "txtSAlignmentChainageFile", txtSAlignmentChainageFile)
                    If Trim(GUIDAL) = "" Then
                        GUIDAL = createAlignmentGUID()

                    End If
                    addTag(alignments, "GUID", GUIDAL)
                    addTag(alignments, "alignmentChainageReport1", alignmentChainageReport1)
                    addTag(alignments, "alignmentCurveReport99", alignmentCurveReport99)
                    addTag(alignments, "dateTime", dateTime.makeDateString)
                    addTag(alignments, "source", alignSource)
                    addTag(alignments, "autocadEntity", autocadEntity)

                    alignments.WriteEndElement()

                    If Not ignoreGeometry Then
                        alignments.WriteStartElement("IPS")
                        cnt = UBound(HorizAlignIntPt)

                        For i = 1 To cnt
                            addTag(alignments, "IP", makeString(i))
                        Next
                        alignments.WriteEndElement()

                        If UBound(HorizAlignIntPt) <= 1 Then
                            alignments.WriteStartElement("ELEMENTS")
                            cnt1 = UBound(expandPt)
                            For j = 1 To cnt1
                                ' Element records are also tagged "IP", so a reader must tell them
                                ' apart by their ELEMENTS parent.
                                addTag(alignments, "IP", modACADStructures.makeGeomString(Me.expandPt(j)))

                            Next
                            alignments.WriteEndElement()
                        End If
                    End If
                    alignments.WriteStartElement("Annotation")
                    addTag(alignments, "Annotate", alignAnnotate_cc.makeARDString())

                    alignments.WriteEndElement()

                    alignments.WriteStartElement("RANGES")
                    For Each oo As clsAlignmentChainageRangeAnnotation0 In annotateChainageRange.rangeSelect
                        addTag(alignments, "RANGE", oo.makeString)

                    Next

                    ' WriteEndDocument closes every open element, including RANGES and the root,
                    ' which have no explicit WriteEndElement.
                    alignments.WriteEndDocument()
                    alignments.Flush()
                    alignments.Close()
                    Exit Do
                End If
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' Only driveway alignments are deleted, using the same path that saveAlignment builds. Any
    ''' failure, such as a missing file, is caught and ignored, and the Driveways folder is created
    ''' as a side effect.
    ''' </summary>
    Public Sub deleteAlignment()
        If driveWay Then
            Dim sFileName As String
            Dim folder As String
            folder = createDrivewayFolder()
            sFileName = pbFixed(folder) & "DriveAlign-" & name & ".xml"
            Try
                My.Computer.FileSystem.DeleteFile(sFileName)
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class

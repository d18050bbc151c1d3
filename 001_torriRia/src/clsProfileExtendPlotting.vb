Option Compare Text
Imports TD
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsProfileExtendPlotting
    'designed for use when creating long sections while using the PLOT command in ARD.

    'Public properties to be saved to the ARD file
    Public useStartExtension As Boolean
    Public useEndExtension As Boolean

    ''' <summary>
    ''' Values below 2 give no extension at that end. 2 builds a straight temporary tangent, and 3
    ''' uses the alignment named in cboStartAlignment or cboEndAlignment.
    ''' </summary>
    Public optStart As Integer
    Public optEnd As Integer

    Public txtDStartDistance As Double
    Public cboStartAlignment As String

    Public txtDEndDistance As Double
    Public cboEndAlignment As String

    Public txtDSectionSpacings As Double

    Private tempAlignStart As String
    ''' <summary>
    ''' Start and ending stations of the start extension alignment, set in
    ''' computeExtensionCHainages. ch3 and ch4 hold the same for the end extension.
    ''' </summary>
    Private ch1 As Double
    Private ch2 As Double
    Private tempAlignEnd As String
    Private ch3 As Double
    Private ch4 As Double
    ''' <summary>
    ''' Indices from myalign.findAlignment; 0 means not found.
    ''' </summary>
    Private startAlign As Integer
    Private endALign As Integer
    Private roadAlign As Integer
    Private mainRoadName As String

    Public extensionUsed As Boolean

    'start and end align nearest to the start of the road or the end of the road
    Private startAlignStartClosest As Boolean
    Private endAlignStartClosest As Boolean
    'start and end of the main road
    Private startChMainAlign As Double
    Private endChMainAlign As Double

    Public Function makeARDString() As String
        'used to save string in the ard file
        'ProfileExtension, (long section extension string)
        'this command must take place before ROADPLOTDATA, because this populates the Plot pick lists

        Dim s As String
        Dim par As String

        par = "ProfileExtension" & ","

        ' Field order must match breakString: optStart, optEnd, start distance, start alignment,
        ' end distance, end alignment, spacing, each followed by a comma. useStartExtension and
        ' useEndExtension are not written.
        s = Trim(Str(optStart))
        par = par & s & ","
        s = Trim(Str(optEnd))
        par = par & s & ","

        ' Distances keep three decimals, so 12.5 is written as 12.500.
        s = Trim(txtDStartDistance.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture))
        par = par & s & ","

        par = par & cboStartAlignment & ","

        s = Trim(txtDEndDistance.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture))
        par = par & s & ","

        par = par & cboEndAlignment & ","

        s = Trim(txtDSectionSpacings.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture))
        par = par & s & ","

        Return par

    End Function

    ''' <summary>
    ''' Needs computeTempAlignments for the Closest flags and computeExtensionCHainages for ch1 to
    ''' ch4 and the main station range. Until both have run, those fields are 0 or False.
    ''' </summary>
    Public Function fixCh(roadChainage As Double) As Double
        '********************************************************************************
        'takes a chainage which is on the corridor and returns a chainage which is
        'on the original road. this requires three situations to be dealt with
        '1) chainage is less than startChMainAlign
        '2) chainage is more than endChMain align
        '3) chainage is betwen startChMainAlign and endChMainAlign
        '********************************************************************************
        Dim ch, chDiff As Double

        If roadChainage <= startChMainAlign Then
            ' Example: with startChMainAlign 100 and roadChainage 80, chDiff is 20, giving ch1 +
            ' 20 or ch2 - 20. Exactly at 100 the result is the extension's joining end.
            chDiff = Math.Abs(roadChainage - startChMainAlign)
            If startAlignStartClosest Then
                Return chDiff + ch1
            Else
                ch = ch2 - chDiff
                Return ch
            End If
        ElseIf roadChainage >= endChMainAlign Then
            chDiff = Math.Abs(roadChainage - endChMainAlign)
            If endAlignStartClosest Then
                Return ch3 + chDiff
            Else
                Return ch4 - chDiff
            End If
        Else
            Return roadChainage
        End If
    End Function

    Public Sub breakString(ByRef param As String)
        '******************************************************************************
        'converts the string stored in the ard file to the local variables
        '******************************************************************************
        Dim res() As String
        res = Split(param, ",")

        On Error Resume Next

        ' res(0) holds the ProfileExtension tag. Under On Error Resume Next, a string with too few
        ' fields leaves the remaining fields at their previous values.
        optStart = Val(res(1))
        optEnd = Val(res(2))
        txtDStartDistance = Val(res(3))
        cboStartAlignment = Trim(res(4))
        txtDEndDistance = Val(res(5))
        cboEndAlignment = Trim(res(6))
        txtDSectionSpacings = Val(res(7))

    End Sub

    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        '*****************************************************************************
        '   used in reading the check box and expressing the result as a string for
        '   inclusion in the cmdLine
        '*****************************************************************************

        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        '******************************************************************************
        '   Sets the state of a check box from a string
        '******************************************************************************
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub

    Public Sub computeExtensionCHainages(ByRef startCh() As Double, ByRef endCh() As Double)
        'Routine to compute chainages of ordinates and longitudinal sections taking into account the
        'extension taking place in the start and end

        Dim roadLength As Double
        Dim sectionRequired As Integer, sectionChainage As Double
        Dim i As Integer, positionInList As Integer

        'default spacing of sections in the absense of any input... as at 24/09/08
        Dim spacings As Double

        Dim justUsed As Integer
        Dim linesAdded As Boolean
        Dim useThisCH As Double

        'put dummy values into chainage arrays so that entry can be tested
        ReDim startCh(0)
        ReDim endCh(0)

        roadAlign = myalign.findAlignment(mainRoadName)
        ' Exiting here leaves both arrays at bound 0, and leaves ch1 to ch4 and the main station
        ' range unchanged.
        If roadAlign = 0 Then Exit Sub
        'compute the start and end ch of the main road

        startChMainAlign = myalign(roadAlign)
        endChMainAlign = myalign.endingStation(roadAlign)

        spacings = txtDSectionSpacings
        ' A spacing below 0.1, including 0 when never set, falls back to 10.
        If spacings < 0.1 Then
            'we want to dodge around dumb values
            spacings = 10
        End If

        'default spacing of 10 metres in the event of this happening... as at 24/09/08

        If optStart > 1 Then
            positionInList = myalign.findAlignment(tempAlignStart)
            If positionInList > 0 Then
                ch1 = myalign(positionInList)
                ch2 = myalign.endingStation(positionInList)
                roadLength = myalign.endingStation(positionInList) - myalign(positionInList)
                'first compute the chainages before the current alignments which require extending
                sectionRequired = roadLength / spacings + 1
                ReDim startCh(sectionRequired)
                justUsed = 0
                linesAdded = False
                For i = 1 To sectionRequired
                    sectionChainage = i * spacings
                    If sectionChainage > roadLength Then
                        sectionChainage = roadLength
                        linesAdded = True
                    End If
                    ' Start stations count back from the road's start station, so all of them lie
                    ' below it.
                    useThisCH = myalign(roadAlign) - sectionChainage
                    If justUsed > 1 Then
                        'to prevent a line being added at the place where there is a change in the
                        'chainage to prevent overlays
                        If Math.Abs(useThisCH - startCh(justUsed)) < spacings * 0.5 Then
                            ' The entry just written is overwritten, not appended. With roadLength
                            ' 43, spacing 10 and a road start of 100, the list 90, 80, 70, 60 gets
                            ' 57 in place of 60, because 57 is within half a spacing of 60. With
                            ' roadLength 40 the repeated 60 replaces itself. The first entry is
                            ' never replaced, because of justUsed > 1.
                            justUsed = justUsed - 1
                        End If
                    End If
                    justUsed = justUsed + 1
                    startCh(justUsed) = useThisCH
                    If linesAdded = True Then Exit For
                Next i
                'reduce the size of the array to the number used
                ReDim Preserve startCh(justUsed)
            End If
        End If

        'now for the end of the alignment if required
        If optEnd > 1 Then
            positionInList = myalign.findAlignment(tempAlignEnd)
            If positionInList > 0 Then
                ch3 = myalign(positionInList)
                ch4 = myalign.endingStation(positionInList)
                roadLength = myalign.endingStation(positionInList) - myalign(positionInList)
                'first compute the chainages before the current alignments which require extending
                sectionRequired = roadLength / spacings + 1
                ReDim endCh(sectionRequired)
                justUsed = 0
                linesAdded = False
                For i = 1 To sectionRequired
                    sectionChainage = i * spacings
                    If sectionChainage > roadLength Then
                        sectionChainage = roadLength
                        linesAdded = True
                    End If
                    ' End stations count forward from the road's ending station.
                    useThisCH = myalign.endingStation(roadAlign) + sectionChainage
                    If justUsed > 1 Then
                        'to prevent a line being added at the place where there is a change in the
                        'chainage to prevent overlays
                        If Math.Abs(useThisCH - endCh(justUsed)) < spacings * 0.5 Then
                            justUsed = justUsed - 1
                        End If
                    End If
                    justUsed = justUsed + 1

                    endCh(justUsed) = useThisCH

                    If linesAdded Then Exit For

                Next i
                ReDim Preserve endCh(justUsed)
            End If
        End If


    End Sub

    ''' <summary>
    ''' From the main start station to the ending station, boundaries included, nothing is assigned,
    ''' so the caller gets Nothing.
    ''' </summary>
    Public Function currentalign(chainage As Double) As String
        If chainage < startChMainAlign Then
            Return tempAlignStart
        ElseIf chainage > endChMainAlign Then
            Return tempAlignEnd
        Else
            'should be on the main alignment
        End If
    End Function

    Public Sub computeTempAlignments(ByRef roadName As String)
        ' This local roadAlign hides the field of the same name, so the field is not updated by
        ' this method.
        Dim roadAlign As Integer
        Dim startLength, endingExtra, startExtra As Double

        Dim startX, startY, startBear As Double
        Dim endX, endY, endBear As Double
        Dim finishX, finishY As Double

        roadAlign = myalign.findAlignment(roadName)
        ' mainRoadName is stored before the check, so later methods use it even when the road is
        ' not found.
        mainRoadName = roadName
        If roadAlign = 0 Then Exit Sub
        'we have no roads of interest to use...

        endingExtra = txtDEndDistance

        ' A distance of 0.1 or less falls back to 20. endingExtra serves the end tangent and
        ' startExtra the start tangent.
        If endingExtra <= 0.1 Then
            endingExtra = 20
        End If

        startExtra = txtDStartDistance
        If startExtra <= 0.1 Then
            startExtra = 20
        End If


        If optStart = 2 Then
            'AUTOMATED EXTENSION, so start of current alignment is to be extended
            useStartExtension = True

            startLength = myalign(roadAlign)
            'get co-ords of the chainages of interest along the existing Alignment
            myalign.pointLocation(roadAlign, startLength, 0, startX, startY, startBear)
            ' The third pointLocation argument is an offset, as in ReturnCoords, so the bearing
            ' from the centre point to the point 10 off it is square to the road. Adding a quarter
            ' turn here lines it up with the road; the end case subtracts the quarter turn
            ' instead.
            myalign.pointLocation(roadAlign, startLength, 10, endX, endY, endBear)
            'Measure the bearing of the first part of the existing alignment
            endBear = myUtility.fGetBearRad(startX, startY, endX, endY)
            ' Extend the algnment by the initial additional length
            'and the total adjusted length
            myUtility.sPBBandD(startX, startY, endBear + 1.570796326794895, startExtra, finishX, finishY)

            tempAlignStart = "_T_E_M_P_S_T_A_R_T"
            ' Any alignment already under this name is deleted before the new one is added, so
            ' repeated plots reuse the name.
            myalign.delete(tempAlignStart)
            myalign.createAlignmentList()

            startAlign = myalign.add(tempAlignStart, 0, "TEMPORARY", False)
            myalign.addTangent(startAlign, startX, startY, finishX, finishY)
            zdat.alignmentListCreated = False
            myalign.passInAmendedAlignments(Nothing, tempAlignStart, "ADD")
            myalign.createAlignmentList()

            ' Indices are looked up again after createAlignmentList rather than kept from before
            ' it.
            roadAlign = myalign.findAlignment(roadName)

        End If
        If optStart = 3 Then
            'WE ALREADY HAVE AN ALIGNMENT TO USE
            tempAlignStart = cboStartAlignment
            startAlign = myalign.findAlignment(tempAlignStart)
            ' A missing chosen alignment clears the name, so later lookups give 0.
            ' useStartExtension is only ever set to True and is not cleared here.
            If startAlign = 0 Then
                tempAlignStart = ""
            Else
                'we have our alignment set up
                useStartExtension = True
            End If
        End If

        'now do the same for the end...

        If optEnd = 3 Then
            tempAlignEnd = cboEndAlignment
            endALign = myalign.findAlignment(tempAlignEnd)
            ' Same handling as the start: a missing alignment clears the name.
            If endALign = 0 Then
                tempAlignEnd = ""
            Else
                'we have our alignment set up
                useEndExtension = True
            End If

        End If

        If optEnd = 2 Then
            'AUTOMATED EXTENSION, so end of current alignment is to be extended
            useEndExtension = True

            roadAlign = myalign.findAlignment(roadName)
            startLength = myalign.endingStation(roadAlign)
            'get co-ords of the chainages of interest along the existing Alignment
            myalign.pointLocation(roadAlign, startLength, 0, startX, startY, startBear)
            myalign.pointLocation(roadAlign, startLength, 10, endX, endY, endBear)
            'Measure the bearing of the last part of the existing alignment
            endBear = myUtility.fGetBearRad(startX, startY, endX, endY)

            ' Extend the algnment by the initial additional length
            'and the total adjusted length
            myUtility.sPBBandD(startX, startY, endBear - 1.570796326794895, endingExtra, finishX, finishY)

            tempAlignEnd = "_T_E_M_P_E_N_D"
            myalign.delete(tempAlignEnd)
            endALign = myalign.add(tempAlignEnd, 0, "TEMPORARY", False)
            myalign.addTangent(endALign, startX, startY, finishX, finishY)
            zdat.alignmentListCreated = False

            myalign.passInAmendedAlignments(Nothing, tempAlignEnd, "ADD")

        End If

        myalign.createAlignmentList()

        'get pointers for each of the alignments of interest
        roadAlign = myalign.findAlignment(roadName)
        ' An empty or missing name gives index 0, so the nearest tests return False.
        startAlign = myalign.findAlignment(tempAlignStart)
        endALign = myalign.findAlignment(tempAlignEnd)

        'at this point we have created the alignments we need.

        If optStart = 2 Or optStart = 3 Then
            'something to do now with the startAlignStartClosest and endAlignStartClosest values
            startAlignStartClosest = startNearestSTART(roadAlign, startAlign)
        End If

        If optEnd = 2 Or optEnd = 3 Then
            endAlignStartClosest = startNearestEND(roadAlign, endALign)
        End If


    End Sub

    Private Function startNearestSTART(ByRef roadAlign As Integer, ByRef tempalign As Integer) As Boolean
        Dim bearing As Double

        Dim startX, startY As Double
        Dim endX, endY As Double
        Dim distance1, distance2, Station As Double

        ' With no extension alignment this returns False.
        If tempalign = 0 Then Exit Function

        Station = myalign(roadAlign)
        myalign.pointLocation(roadAlign, Station, 0, startX, startY, bearing)

        'co-ordinates at the start of the part of interest
        Station = myalign(tempalign)
        myalign.pointLocation(tempalign, Station, 0, endX, endY, bearing)
        'co-ordinates at the other end
        distance1 = myUtility.distance(startX, startY, endX, endY)

        'now distance to the other end
        Station = myalign.endingStation(tempalign)
        myalign.pointLocation(tempalign, Station, 0, endX, endY, bearing)
        'co-ordinates at the other end
        distance2 = myUtility.distance(startX, startY, endX, endY)

        ' True when the extension's start station lies nearer the road's start point than its
        ' ending station. An automated start tangent begins at the road's start point, so it gives
        ' True. A tie gives False.
        If distance1 < distance2 Then
            Return True
        Else
            Return False
        End If

    End Function


    Private Function startNearestEND(ByRef roadAlign As Integer, ByRef tempalign As Integer) As Boolean
        Dim bearing As Double
        Dim startX, startY As Double
        Dim endX, endY As Double
        Dim distance1, distance2, Station As Double

        If tempalign = 0 Then Exit Function

        printDebug(myalign.name(tempalign), False)

        Station = myalign.endingStation(roadAlign)
        myalign.pointLocation(roadAlign, Station, 0, startX, startY, bearing)

        'co-ordinates at the end of the part of interest
        Station = myalign(tempalign)
        myalign.pointLocation(tempalign, Station, 0, endX, endY, bearing)
        'co-ordinates at the start of the other
        distance1 = myUtility.distance(startX, startY, endX, endY)

        'now distance to the other end
        Station = myalign.endingStation(tempalign)
        myalign.pointLocation(tempalign, Station, 0, endX, endY, bearing)
        'co-ordinates at the other end
        distance2 = myUtility.distance(startX, startY, endX, endY)

        ' Same test against the road's end point. A tie gives False.
        If distance1 < distance2 Then
            Return True
        Else
            Return False
        End If

    End Function


    Public Sub ReturnCoords(ByRef chainage As Double, ByRef xLeft As Double, ByRef yLeft As Double, ByRef xCentre As Double, ByRef yCentre As Double, ByRef xRight As Double, ByRef yRIght As Double, ByRef leftW As Double, ByRef rightW As Double)
        '********************************************************************************
        'takes the chainage on the existing road which is to be used in computing the longsection
        'chainage and returns the coordinates of the three points to be used for computing the intermediate points
        '********************************************************************************
        Dim alignChainage As Double
        Dim chDiff As Double
        Dim chgidx As Double

        roadAlign = myalign.findAlignment(mainRoadName)

        ' Every chainage at or above the road's start station takes the end branch. Chainages
        ' inside the road are not told apart.
        If chainage < myalign(roadAlign) Then
            'we are looking at the start point
            startAlign = myalign.findAlignment(tempAlignStart)
            chDiff = Math.Abs(myalign(roadAlign) - chainage)
            ' When the extension is walked from its start it runs against the road's direction, so
            ' leftW and rightW change sides. The end branch below changes sides in the opposite
            ' case.
            If startAlignStartClosest Then
                alignChainage = myalign(startAlign) + chDiff
                myalign.pointLocation(startAlign, alignChainage, -Math.Abs(rightW), xLeft, yLeft, chgidx)
                myalign.pointLocation(startAlign, alignChainage, 0, xCentre, yCentre, chgidx)
                myalign.pointLocation(startAlign, alignChainage, Math.Abs(leftW), xRight, yRIght, chgidx)

            Else
                alignChainage = myalign.endingStation(startAlign) - chDiff
                myalign.pointLocation(startAlign, alignChainage, -Math.Abs(leftW), xLeft, yLeft, chgidx)
                myalign.pointLocation(startAlign, alignChainage, 0, xCentre, yCentre, chgidx)
                myalign.pointLocation(startAlign, alignChainage, Math.Abs(rightW), xRight, yRIght, chgidx)

            End If
        Else

            'we are proccessing the end point
            endALign = myalign.findAlignment(tempAlignEnd)

            chDiff = Math.Abs(chainage - myalign.endingStation(roadAlign))
            If endAlignStartClosest Then
                alignChainage = myalign(endALign) + chDiff
                myalign.pointLocation(endALign, alignChainage, -Math.Abs(leftW), xLeft, yLeft, chgidx)
                myalign.pointLocation(endALign, alignChainage, 0, xCentre, yCentre, chgidx)
                myalign.pointLocation(endALign, alignChainage, Math.Abs(rightW), xRight, yRIght, chgidx)
            Else
                alignChainage = myalign.endingStation(endALign) - chDiff
                myalign.pointLocation(endALign, alignChainage, -Math.Abs(rightW), xLeft, yLeft, chgidx)
                myalign.pointLocation(endALign, alignChainage, 0, xCentre, yCentre, chgidx)
                myalign.pointLocation(endALign, alignChainage, Math.Abs(leftW), xRight, yRIght, chgidx)
            End If

        End If

    End Sub

    Friend Sub computeStartProfile(ByRef surfaceName As String, ByRef profile() As modStructures.profileType)
        '********************************************************************************************
        'method to compute the longitudinal section of the map
        'this routine should only be called if optStarts=2 or 3
        '*******************************************************************************************
        Dim lsalign As clsProfileAlignmentNOEXTENSION
        Dim i, j As Integer

        Dim chgConstruct, newChg, lengthCorridor As Double
        Dim chgMainFinish As Double
        Dim chgCorridorFinish As Double
        Dim reversedAlign As Boolean

        roadAlign = myalign.findAlignment(mainRoadName)

        lsalign = New clsProfileAlignmentNOEXTENSION

        startAlign = myalign.findAlignment(tempAlignStart)

        lsalign.surfaceNameToUse = surfaceName
        lsalign.setALignmentName(tempAlignStart, surfaceName)
        ' This fills profile with ground points along the extension in the extension's own
        ' chainages. The loop keeps levels above -900 and remaps each chainage onto the main road.
        lsalign.returnJustProfilePoints(profile)

        'compute chainage of profiles...
        If startAlignStartClosest Then
            reversedAlign = True
            chgMainFinish = myalign(roadAlign)
            chgCorridorFinish = myalign(startAlign)
            'construct point is the point at which the corridor meets the road
            chgConstruct = chgMainFinish - (myalign.endingStation(startAlign) - myalign(startAlign))
            lengthCorridor = myalign.endingStation(startAlign)
        Else
            reversedAlign = False
            chgMainFinish = myalign(roadAlign)
            chgCorridorFinish = myalign.endingStation(startAlign)
            'construct point is the point at which the corridor meets the road
            chgConstruct = chgMainFinish - (myalign.endingStation(startAlign) - myalign(startAlign))
            lengthCorridor = myalign(startAlign)
        End If

        Dim fixProfile() As modStructures.profileType

        ReDim fixProfile(UBound(profile))

        j = 0

        ' Entries from index 1 are read and written; index 0 keeps its default. With no usable
        ' points j stays 0 and the result holds only index 0.
        For i = 1 To UBound(profile)
            If profile(i).level > -900 Then
                j = j + 1

                fixProfile(j) = profile(i)
                'the corridor and the road may not be at the same vertical or horizontal datum, but for the purpose of cross sections we will assume 
                'they are the same... ie interpolation/extrapolation of the root is not necessary during the calcuations
                myUtility.RoadPtsInterpolate(chgCorridorFinish, chgMainFinish, lengthCorridor, chgConstruct, profile(i).chainage, newChg)

                fixProfile(j).chainage = newChg
            Else
                'this is where the chainage goes off into space
            End If
        Next i

        ReDim Preserve fixProfile(j)

        ' profile is replaced by the filtered array, so the caller sees the new upper bound.
        profile = VB6.CopyArray(fixProfile)

        ' extensionUsed is set only here and in computeEndProfile; New clears it.
        extensionUsed = True

    End Sub

    Friend Sub computeEndProfile(ByRef surfaceName As String, ByRef profile() As modStructures.profileType)
        '********************************************************************************************
        'method to compute the longitudinal section of the corridor
        'this routine should only be called if optEnd=2 or 3
        '*******************************************************************************************
        Dim lsalign As clsProfileAlignmentNOEXTENSION
        Dim i, j As Integer

        Dim chgConstruct, newChg, lengthCorridor As Double
        Dim chgMainFinish As Double
        Dim chgCorridorFinish As Double
        Dim reversedAlign As Boolean

        roadAlign = myalign.findAlignment(mainRoadName)

        lsalign = New clsProfileAlignmentNOEXTENSION

        endALign = myalign.findAlignment(tempAlignEnd)

        lsalign.surfaceNameToUse = surfaceName
        lsalign.setALignmentName(tempAlignEnd, surfaceName)
        lsalign.returnJustProfilePoints(profile)

        'compute chainage of profiles...
        If endAlignStartClosest Then
            chgMainFinish = myalign.endingStation(roadAlign)
            chgCorridorFinish = myalign(endALign)
            'construct point is the point at which the corridor meets the road
            chgConstruct = chgMainFinish + (myalign.endingStation(endALign) - myalign(endALign))
            lengthCorridor = myalign.endingStation(endALign)
        Else
            reversedAlign = False
            chgMainFinish = myalign.endingStation(roadAlign)
            chgCorridorFinish = myalign.endingStation(endALign)
            'construct point is the point at which the corridor meets the road
            chgConstruct = chgMainFinish + (myalign.endingStation(endALign) - myalign(endALign))
            lengthCorridor = myalign(endALign)
        End If

        Dim fixProfile() As modStructures.profileType

        ReDim fixProfile(UBound(profile))

        j = 0

        For i = 1 To UBound(profile)
            If profile(i).level > -900 Then
                j = j + 1

                fixProfile(j) = profile(i)
                myUtility.RoadPtsInterpolate(chgCorridorFinish, chgMainFinish, lengthCorridor, chgConstruct, profile(i).chainage, newChg)

                fixProfile(j).chainage = newChg
            Else
                'this is where the chainage goes off into space
            End If
        Next i

        ReDim Preserve fixProfile(j)

        profile = VB6.CopyArray(fixProfile)

        extensionUsed = True

    End Sub

    ''' <summary>
    ''' Only automated tangents (option 2) are deleted. Alignments chosen with option 3 are left in
    ''' place.
    ''' </summary>
    Public Sub deleteTempAlignments()
        '*****************************************************************************
        'only called at the end of a plot to tidy up
        '*****************************************************************************
        If optStart = 2 Then
            'delete temporary alignment
            myalign.delete(tempAlignStart)
        End If
        If optEnd = 2 Then
            myalign.delete(tempAlignEnd)
        End If
        myalign.createAlignmentList()
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
        extensionUsed = False
    End Sub


    Private Sub Class_Initialize_Renamed()
        useStartExtension = False
        useEndExtension = False
    End Sub
End Class

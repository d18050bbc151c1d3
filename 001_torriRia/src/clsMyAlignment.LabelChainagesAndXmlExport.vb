' Builds the sorted list of chainages to label along an alignment, checks bearing continuity at
' segment ends, samples a bounding box over a chainage range, maps chainages from another
' alignment, and writes the alignment as LandXML. returnTextList merges chainages from geometry,
' spacing rules, annotation groups and an optional text file into one dictionary keyed on the
' chainage rounded to four decimals, so the first source to claim a chainage wins.
' addOneXMLAlignment emits Line, Curve and Spiral elements from expandPt, and writeXML wraps that
' output in a header and project tags before writing the file. Option Compare Text makes every "="
' and "<>" string comparison here case-insensitive.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Bricscad.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.Geometry
Imports BG = Bricscad.Geometry
Imports TG = Teigha.Geometry


Imports System.Math
Imports ACSMGD = AeccDbMgd
Imports HatchStyle = Bricscad.DatabaseServices.HatchStyle
Imports System.IO
Partial Public Class clsMyAlignment


    ''' <summary>
    ''' Fills geomList (ByRef, always replaced) with one clsAlignmentGeometryPt per distinct
    ''' chainage, in priority order geometry, global major, global minor, per-group spacings, then
    ''' file entries, and tags each with the source that claimed it.
    ''' </summary>
    Public Sub returnTextList(majorSpacing As Double, minorSpacing As Double, ByRef geomList As List(Of clsAlignmentGeometryPt), annotateChainageRange As clsAlignmentChainageRangeAnnotationCollection1, annoGroups As List(Of clsAlignAnnotation_cc), defaultAnnoStyle As String)


        Dim zzChainageKey As String

        ' The key is the formatted chainage, so two points that round to the same four decimals
        ' collide and the one added later is dropped with its source unchanged.
        Dim zzChainageDict As New Dictionary(Of String, clsAlignmentGeometryPt)
        ' For example 1234.56789 formats as "1234.5679" and 0.5 as "0.5000".
        Dim zzChainageFormat As String = "#######0.0000"


        'Add chainage ambiguous text
        Dim zzAlignmentGeom As List(Of clsAlignmentGeometryPt)
        ' makeGeometryList fills zzAlignmentGeom, and the loop below links each entry to its
        ' neighbours by geomID.
        makeGeometryList(zzAlignmentGeom)
        For zzI = 0 To zzAlignmentGeom.Count - 1
            ' At index 0 the lookup of zzI - 1 throws and is swallowed, as is zzI + 1 at the last
            ' index, so the first point keeps its previous and the last its nextSeg as they were.
            Try
                zzAlignmentGeom(zzI).previous = zzAlignmentGeom(zzI - 1).geomID
            Catch ex As Exception

            End Try
            Try

                zzAlignmentGeom(zzI).nextSeg = zzAlignmentGeom(zzI + 1).geomID
            Catch ex As Exception

            End Try
        Next
        ' Geometry points are added first, so a spaced or file chainage landing on a tangent point
        ' never replaces it.
        For Each zzPt In zzAlignmentGeom
            zzChainageKey = Format(zzPt.chainage, zzChainageFormat)
            If (Not (zzChainageDict.ContainsKey(zzChainageKey))) Then
                zzChainageDict.Add(zzChainageKey, zzPt)
                zzPt.source = modAlignmentDetails.alignmentLabellingPts.geometry
            End If
        Next

        ' The same list is handed to addChSpacings, and the loop that follows reads chainages from
        ' it. Chainages inside annotateChainageRange are skipped here, leaving those ranges to the
        ' annotation groups further down.
        If (majorSpacing > 0) Then
            addChSpacings(majorSpacing, majorSpacing, majorSpacing, zzAlignmentGeom)
            For Each ch In zzAlignmentGeom
                zzChainageKey = Format(ch.chainage, zzChainageFormat)
                If (Not (annotateChainageRange.InsideRange(ch.chainage))) Then
                    If (Not (zzChainageDict.ContainsKey(zzChainageKey))) Then
                        zzChainageDict.Add(zzChainageKey, ch)
                        ch.source = modAlignmentDetails.alignmentLabellingPts.major
                    End If
                End If
            Next
        End If

        If (minorSpacing > 0) Then
            addChSpacings(minorSpacing, minorSpacing, minorSpacing, zzAlignmentGeom)
            For Each zzCh In zzAlignmentGeom
                zzChainageKey = Format(zzCh.chainage, zzChainageFormat)
                If (Not (annotateChainageRange.InsideRange(zzCh.chainage))) Then
                    If (Not (zzChainageDict.ContainsKey(zzChainageKey))) Then
                        zzChainageDict.Add(zzChainageKey, zzCh)
                        zzCh.source = modAlignmentDetails.alignmentLabellingPts.minor
                    End If
                End If
            Next
        End If


        ' Group 0 is skipped; getAnnoGroup falls back to it, so it serves as the default and its
        ' spacing arrives through majorSpacing and minorSpacing.
        If (annoGroups.Count > 1) Then
            For z1 = 1 To annoGroups.Count - 1
                Dim zz1 = annoGroups(z1)
                If (zz1.txtDMajorSpacing > 0) Then
                    addChSpacings(zz1.txtDMajorSpacing, zz1.txtDMajorSpacing, zz1.txtDMajorSpacing, zzAlignmentGeom)
                    For Each gch1 In zzAlignmentGeom
                        ' Only chainages within the group's rangeSelect, widened by 0.001, are
                        ' kept; a point at endCh + 0.0005 still counts.
                        If inBetweenWithTolerance(gch1.chainage, zz1.rangeSelect.startCh, zz1.rangeSelect.endCh, 0.001) Then
                            zzChainageKey = Format(gch1.chainage, zzChainageFormat)
                            If (Not (zzChainageDict.ContainsKey(zzChainageKey))) Then
                                zzChainageDict.Add(zzChainageKey, gch1)
                                gch1.source = modAlignmentDetails.alignmentLabellingPts.major
                            End If
                        End If
                    Next
                End If

                If (zz1.txtDMinorSpacing > 0) Then
                    addChSpacings(zz1.txtDMinorSpacing, zz1.txtDMinorSpacing, zz1.txtDMinorSpacing, zzAlignmentGeom)
                    For Each zzCh In zzAlignmentGeom
                        If inBetweenWithTolerance(zzCh.chainage, zz1.rangeSelect.startCh, zz1.rangeSelect.endCh, 0.001) Then
                            zzChainageKey = Format(zzCh.chainage, zzChainageFormat)
                            If (Not (zzChainageDict.ContainsKey(zzChainageKey))) Then
                                zzChainageDict.Add(zzChainageKey, zzCh)
                                zzCh.source = modAlignmentDetails.alignmentLabellingPts.minor
                            End If
                        End If
                    Next
                End If


            Next
        End If

        ' The optional chainage file lives in dataFolder and is only read if it exists; lines are
        ' trimmed first so blank and "#" tests see the first real character.
        If (Trim(txtSAlignmentChainageFile) <> "") Then
            Dim zzFile = pbFixed(dataFolder) & txtSAlignmentChainageFile
            If (PBFileExists(zzFile)) Then


                Dim a1() As String = System.IO.File.ReadAllLines(zzFile)
                For zzi = 0 To UBound(a1)
                    a1(zzi) = Trim(a1(zzi))
                Next

                For Each z1 In a1

                    If (Trim(z1) = "") Then Continue For
                    ' Lines starting with "#" are comments.
                    If Mid(z1, 1, 1) = "#" Then Continue For
                    Dim z2() As String = Split(z1, ",")
                    ' One or two comma fields, "chainage" or "chainage,style", add a single
                    ' chainage; three or four fields describe a range; five or more are ignored.
                    If (UBound(z2) <= 1) Then
                        Dim zChainage As Double
                        Dim annoStyle As String = ""
                        ' With only one field z2(1) throws after the chainage is read, so
                        ' annoStyle stays empty and the default style is used. Val turns text it
                        ' cannot parse into 0.
                        Try
                            zChainage = Val(z2(0))
                            annoStyle = Trim(z2(1))

                        Catch ex As Exception

                        End Try
                        zzChainageKey = Format(zChainage, zzChainageFormat)
                        If (Not (zzChainageDict.ContainsKey(zzChainageKey))) Then
                            Dim agp As New clsAlignmentGeometryPt
                            agp.chainage = zChainage
                            agp.source = modAlignmentDetails.alignmentLabellingPts.file


                            ' A named style that addGeometryStyle cannot resolve leaves dStyle
                            ' Nothing, and the default style is applied instead.
                            If (annoStyle <> "") Then

                                addGeometryStyle(annoStyle, agp)

                                If agp.dStyle Is Nothing Then
                                    addGeometryStyle(defaultAnnoStyle, agp)
                                End If
                            Else
                                addGeometryStyle(defaultAnnoStyle, agp)


                            End If

                            zzChainageDict.Add(zzChainageKey, agp)

                        End If
                    Else
                        ' Range line "from,to,spacing[,style]". With only three fields the z2(3)
                        ' read throws and annoStyle is left unset, which compares equal to "" and
                        ' selects the default style.
                        If (UBound(z2) <= 3) Then
                            Dim fromCh, toCh, spacing As Double
                            Dim annoStyle As String

                            Try
                                fromCh = Val(z2(0))
                                toCh = Val(z2(1))
                                spacing = Val(z2(2))
                                annoStyle = Trim(z2(3))

                            Catch ex As Exception

                            End Try
                            Dim finishFlag As Boolean = False
                            Dim c1 As Integer
                            Const maxChainagesAllowed As Integer = 500
                            ' Spacing is floored at 0.1 so a zero or missing spacing cannot stall
                            ' the loop at one chainage.
                            If (spacing < 0.1) Then
                                spacing = 0.1
                            End If

                            ' Stepping back one spacing lets the loop's first add land exactly on
                            ' fromCh.
                            fromCh = fromCh - spacing

                            While (Not (finishFlag))
                                fromCh = fromCh + spacing
                                c1 += 1
                                ' Once the counter passes maxChainagesAllowed, the current
                                ' chainage is still added and then the loop stops.
                                If (c1 > maxChainagesAllowed) Then
                                    finishFlag = True
                                End If
                                ' The last point is clamped to toCh. For "100,125,10" the
                                ' chainages are 100, 110, 120, then 130 is clamped to 125. If toCh
                                ' is below fromCh only toCh itself is added.
                                If (fromCh >= toCh) Then
                                    fromCh = toCh
                                    finishFlag = True
                                End If

                                zzChainageKey = Format(fromCh, zzChainageFormat)
                                If (Not (zzChainageDict.ContainsKey(zzChainageKey))) Then

                                    Dim agp As New clsAlignmentGeometryPt
                                    agp.chainage = fromCh
                                    agp.source = modAlignmentDetails.alignmentLabellingPts.file


                                    If (annoStyle <> "") Then

                                        addGeometryStyle(annoStyle, agp)

                                        If agp.dStyle Is Nothing Then
                                            addGeometryStyle(defaultAnnoStyle, agp)
                                        End If
                                    Else
                                        addGeometryStyle(defaultAnnoStyle, agp)


                                    End If

                                    zzChainageDict.Add(zzChainageKey, agp)

                                End If

                            End While


                        End If
                    End If
                Next
            End If
        End If

        ' Dictionary order is insertion order, not chainage order, hence the sort below.
        geomList = New List(Of clsAlignmentGeometryPt)
        For Each dl In zzChainageDict
            geomList.Add(dl.Value)
        Next
        ' Sorting relies on clsAlignmentGeometryPt's default comparison.
        geomList.Sort()

    End Sub
    'this method checks small changes in angle at tangent points
    Public Sub checkALign(output As List(Of String), ByRef errorCount As Integer)

        ' Compares the bearing just before and just after each segment end to find kinks. It
        ' writes one line per end (chainage, bearing in, bearing out, plus "Error" when over
        ' tolerance) and adds the number of errors to errorCount.
        Dim loopCount As Integer = 0
        Dim bEast1, bEast2, Bear1, Bear2, Bear3, pX, pY, rad, DIFF, pt1x, pt1Y, pt2x, pt2y As Double
        Dim Sa As String
        Dim BrngTol, BrngRad, chainage As Double

        Dim pSeg, pType As Integer
        Dim lineText As String

        ' The tolerance setting is in arc seconds. Dividing by 3600 gives degrees, so 10 seconds
        ' becomes about 0.002778 degrees, or about 4.85e-5 radians.
        BrngTol = zdat.myDefaults.txtDTangentCheckTolerance / 3600
        BrngRad = fDegToRadians(BrngTol)
        ' The loop starts at 1 and stops one short of UBound, so only end chainages of interior
        ' expandPt entries are tested.
        For loopCount = 1 To UBound(expandPt) - 1

            chainage = Me.expandPt(loopCount).EndChainage


            ' Bearings are taken 0.001 either side of the end chainage on the centreline, offset
            ' 0. rad, pSeg and pType are overwritten and not used.
            Me.pointSegLocation(chainage - 0.001, 0, pt1x, pt1Y, bEast1, rad, pSeg, pType)
            Me.pointSegLocation(chainage + 0.001, 0, pt2x, pt2y, bEast2, rad, pSeg, pType)
            lineText = myUtility.fPbFormat(chainage, 10, 3) & " " 'Chainage
            Sa = fRadToDMS(CSng(bEast1), 2)
            lineText = lineText & Sa & " " ' Bearing into POT
            Sa = fRadToDMS(CSng(bEast2), 2)
            lineText = lineText & Sa & " " ' Bearing out of POT
            ' Turning the incoming bearing by pi makes a straight continuation give a difference
            ' of exactly pi.
            bEast1 = bEast1 + cPI
            DIFF = (bEast1 - bEast2)

            ' The difference is folded into 0 to 2*pi before measuring its distance from pi.
            If DIFF < 0 Then
                DIFF = DIFF + cPI + cPI
            End If
            If DIFF > cPI + cPI Then
                DIFF = DIFF - cPI - cPI
            End If

            ' Worked case: in 1.0 rad and out 1.0 rad gives 1.0 + pi - 1.0 = pi and a deviation of
            ' 0. In 1.0 and out 1.01 gives a deviation of 0.01, which is flagged against a
            ' tolerance of 4.85e-5.
            DIFF = Abs(DIFF - cPI)
            Sa = ""
            If (DIFF > BrngRad) Then
                errorCount += 1
                Sa = "Error"

            End If
            If (Sa = "") Then

            Else
                lineText = lineText & "   " & Sa

            End If
            output.Add(lineText)

        Next
    End Sub
    ''' <summary>
    ''' Returns the extents of the centreline between two chainages by sampling points every 5
    ''' units.
    ''' </summary>
    Public Sub coordsRange(startChainage As Double, endChainage As Double, ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)

        Dim x0 As Double
        Dim myObjects As New clsMyObjectCollection
        Dim AlignmentTangent As String = "ARD-AlignmentsTangent"
        Dim AlignmentArcs As String = "ARD-AlignmentsArcs"
        Dim AlignmentSpirals As String = "ARD-AlignmentSpirals"

        Dim z2, y2, z3, y3, startC, endC, dc As Double
        Dim finishFlag As Boolean
        dc = 5
        finishFlag = False
        ' The requested range is clamped to the alignment's own start and end stations.
        If (startChainage < startingStation) Then
            startChainage = startingStation
        End If
        If (endChainage > endingStation) Then
            endChainage = endingStation
        End If
        ' The minimums start at LargeNum so the first sampled point replaces them.
        xmin = LargeNum
        ymin = LargeNum
        xmax = UndefDbl
        ymax = UndefDbl
        ' Each step evaluates both ends of a 5 unit slice; the last slice is shortened to
        ' endChainage, which ends the sub. At most 10000 steps, 50000 units, are sampled, and a
        ' curve's bulge between samples is not captured.
        For ch1 = 1 To 10000
            startC = startChainage + (ch1 - 1) * dc
            endC = startC + dc
            If (endC > endChainage) Then
                endC = endChainage
                finishFlag = True
            End If
            ' An offset of 0 puts each sample on the centreline.
            pointLocation(startC, -Math.Abs(0), z2, y2, x0)
            pointLocation(endC, -Math.Abs(0), z3, y3, x0)
            xmax = Math.Max(xmax, z2)
            xmax = Math.Max(xmax, z3)
            ymax = Math.Max(ymax, y2)
            ymax = Math.Max(ymax, y3)

            xmin = Math.Min(xmin, z2)
            xmin = Math.Min(xmin, z3)
            ymin = Math.Min(ymin, y2)
            ymin = Math.Min(ymin, y3)
            If (finishFlag) Then
                Exit Sub
            End If


        Next
    End Sub
    ''' <summary>
    ''' Returns the first geomlist point within XsectTol of the chainage, or Nothing when none
    ''' matches or the list lookup throws.
    ''' </summary>
    Public Function returnEditChainage(chainage As Double) As clsAlignmentGeometryPt
        Try
            For Each zzPt In Me.geomlist

                If (Math.Abs(zzPt.chainage - chainage) < XsectTol) Then
                    Return zzPt
                End If

            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Finds an annotation group by name. Because of Option Compare Text the match ignores case.
    ''' </summary>
    Public Function getAnnoGroup(selectedAnnoName As String, annoGroups As List(Of clsAlignAnnotation_cc)) As clsAlignAnnotation_cc
        For Each a1 In annoGroups
            If (a1.txtsName = selectedAnnoName) Then
                Return a1
            End If
        Next
        ' An unmatched name falls back to the first group; an empty list makes this line throw.
        Return annoGroups(0)
    End Function
    ''' <summary>
    ''' Converts a chainage on oldAlign into a chainage on this alignment and returns True on
    ''' success. Chainages beyond oldAlign's ends are mirrored by the overshoot rather than
    ''' projected.
    ''' </summary>
    Public Function fixUpDesignChainage(oldAlign As clsMyAlignment, ByRef chainage As Double, reversing As Boolean) As Boolean

        ' With stations 100 to 500 and chainage 90, the overshoot is 10: not reversing returns 90,
        ' reversing returns 510. A chainage of 520 gives 520, or 80 when reversing.
        If (chainage < oldAlign.startingStation) Then
            'Use Bearing only This is a small travel way and
            Dim extracH = oldAlign.startingStation - chainage
            If (reversing) Then
                chainage = oldAlign.endingStation + extracH
            Else
                chainage = oldAlign.startingStation - extracH
            End If

            Return True
        End If
        If (chainage > oldAlign.endingStation) Then
            ' This is a travel way and we need to add a chainge to the end
            Dim extracH = chainage - oldAlign.endingStation
            If (reversing) Then
                chainage = oldAlign.startingStation - extracH
            Else
                chainage = oldAlign.endingStation + extracH
            End If

            Return True
        End If

        Dim z2, y2, b1 As Double

        ' Inside the range, the centreline point on oldAlign is found first; if that fails,
        ' chainage is left unchanged and False is returned.
        If (oldAlign.pointLocation(chainage, 0, z2, y2, b1)) Then
            Dim newX, newY As Double
            ' checkOffsetSeg projects that point onto this alignment, and its newX result becomes
            ' the new chainage.
            If (checkOffsetSeg(z2, y2, newX, newY)) Then
                chainage = newX

                Return True
            Else

                Return False
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Appends one LandXML Alignment element built from expandPt to outputlist. Lengths and
    ''' coordinates pass through usfootconversion; delta angles and staStart are written as stored.
    ''' </summary>
    Public Sub addOneXMLAlignment(outputlist As List(Of String), usfootconversion As clsUSFootConversion)
        Dim sp2, bearin, elm, xvalue, yvalue As Double
        Dim uDirn, chordName, xmlline, DeflStr, spiType As String

        Dim Quotes As String = """"
        ' A GUID name is swapped for its grading name from roadBridge before being written.
        If (isGUID(name)) Then
            Dim gradeName = roadBridge.nameForGradingGUID(name)

            xmlline = "<Alignment name=" & Quotes & gradeName & Quotes
        Else
            xmlline = "<Alignment name=" & Quotes & name & Quotes
        End If


        ' length is taken from endingStation after conversion. "G17" keeps every significant digit
        ' of a Double.
        elm = usfootconversion.convertValue(endingStation)
        xmlline = xmlline & " length=" & Quotes & elm.ToString("G17") & Quotes
        xmlline = xmlline & " staStart=" & Quotes & startChainage.ToString("G17") & Quotes
        xmlline = xmlline & " desc=" & Quotes & desCription & Quotes
        ' count is the value returned by ipCount(), and the opening tag is closed here.
        xmlline = xmlline & " count=" & Quotes & ipCount() & Quotes & ">"
        outputlist.Add(xmlline)
        outputlist.Add("<CoordGeom>")
        'here setup lines
        For i = 1 To UBound(expandPt)
            ' Index 0 is skipped. Each entry writes only the element its sequenceCode names, so a
            ' single IP becomes separate Spiral, Curve, Spiral and Line entries.
            With expandPt(i)
                ' UCase together with Option Compare Text makes the match case-insensitive;
                ' unknown codes write nothing.
                Select Case UCase(.sequenceCode)
                    Case "TANGENT"
                        xmlline = "<Line>"
                        outputlist.Add(xmlline)
                        ' Coordinates are written Y then X, the northing-easting order LandXML
                        ' uses.
                        xmlline = "<Start>" & (usfootconversion.convertValue(expandPt(i).InTanY)).ToString("G17") & " " & (usfootconversion.convertValue(expandPt(i).InTanX)).ToString("G17") & "</Start>"
                        outputlist.Add(xmlline)
                        xmlline = "<End>" & (usfootconversion.convertValue(expandPt(i).OutTanY)).ToString("G17") & " " & (usfootconversion.convertValue(expandPt(i).OutTanX)).ToString("G17") & "</End>"
                        outputlist.Add(xmlline)
                        outputlist.Add("</Line>")
                    Case "CURVE"

                        ' Curves with radius of 0.0001 or less are left out entirely, keeping
                        ' straight IPs from producing zero-radius arcs.
                        If (.curveRadius > 0.0001) Then
                            sp2 = .MinorIntAngle
                            Dim cc As Boolean
                            ' A negative iHand is written as counter-clockwise; zero or positive
                            ' is written as clockwise.
                            If (.iHand < 0) Then
                                xmlline = "<Curve rot=" & Quotes & "ccw" & Quotes & " crvType=" & Quotes & "arc" & Quotes & " delta=" & Quotes & sp2.ToString("G17") & Quotes & ">"
                                cc = True
                            Else
                                xmlline = "<Curve rot=" & Quotes & "cw" & Quotes & " crvType=" & Quotes & "arc" & Quotes & " delta=" & Quotes & sp2.ToString("G17") & Quotes & ">"
                                cc = False
                            End If
                            outputlist.Add(xmlline)
                            xmlline = "<Start>" & (usfootconversion.convertValue(.StartCveY)).ToString("G17") & " " & (usfootconversion.convertValue(.StartCveX)).ToString("G17") & "</Start>"

                            outputlist.Add(xmlline)
                            xmlline = "<Center>" & (usfootconversion.convertValue(.CurveCentreY)).ToString("G17") & " " & (usfootconversion.convertValue(.CurveCentrex)).ToString("G17") & "</Center>"
                            outputlist.Add(xmlline)
                            xmlline = "<End>" & (usfootconversion.convertValue(.EndCveY)).ToString("G17") & " " & (usfootconversion.convertValue(.EndCveX)).ToString("G17") & "</End>"
                            outputlist.Add(xmlline)
                            Dim IpX, IpY, nocurveLength, tangentLength As Double

                            ' computeIP derives the curve's PI from its start, end, radius and
                            ' direction; the length outputs are not used.
                            computeIP(.StartCveX, .StartCveY, .EndCveX, .EndCveY, .curveRadius, cc, IpX, IpY, nocurveLength, tangentLength)
                            xmlline = "<PI>" & (usfootconversion.convertValue(IpY)).ToString("G17") & " " & (usfootconversion.convertValue(IpX)).ToString("G17") & "</PI>"

                            outputlist.Add(xmlline)
                            outputlist.Add("</Curve>")
                        End If
                    Case "INSPIRAL"

                        ' The in-spiral runs from InTan to the curve start, with radius going from
                        ' infinite to curveRadius. Spirals of 0.001 or less are left out.
                        If (.CurveInSpiral > 0.001) Then
                            xmlline = "<Spiral length=" & Quotes & (usfootconversion.convertValue(.CurveInSpiral)).ToString("G17") & Quotes
                            xmlline = xmlline & " radiusEnd=" & Quotes & (usfootconversion.convertValue(.curveRadius)).ToString("G17") & Quotes
                            xmlline = xmlline & " radiusStart=" & Quotes & "INF" & Quotes

                            xmlline = xmlline & " spiType=" & Quotes & "clothoid" & Quotes

                            If (.iHand < 0) Then
                                xmlline = xmlline & " rot=" & Quotes & "ccw" & Quotes & ">"
                                ' Turning the bearing to the centre back by a right angle gives
                                ' the direction that is projected from the curve start below.
                                bearin = .InBearingToCentre - RTAngle
                            Else
                                xmlline = xmlline & " rot=" & Quotes & "cw" & Quotes & ">"
                                bearin = .InBearingToCentre - RTAngle
                            End If

                            outputlist.Add(xmlline)
                            xmlline = "<Start>" & (usfootconversion.convertValue(.InTanY)).ToString("G17") & " " & (usfootconversion.convertValue(.InTanX)).ToString("G17") & "</Start>"
                            outputlist.Add(xmlline)
                            Dim xc, yc, x2, y2 As Double
                            ' sPBBandD is given the curve start, bearin and half the spiral
                            ' length, and the line from the curve start to its result is crossed
                            ' with the incoming tangent (IpX,IpY to InTanX,InTanY). The crossing
                            ' is written as the spiral's PI.
                            myUtility.sPBBandD(.StartCveX, .StartCveY, bearin, .CurveInSpiral * 0.5, xc, yc)
                            myUtility.LineIntersectPts(.StartCveX, .StartCveY, xc, yc, .IpX, .IpY, .InTanX, .InTanY, x2, y2, True, 0)
                            xmlline = "<PI>" & (usfootconversion.convertValue(y2)).ToString("G17") & " " & (usfootconversion.convertValue(x2)).ToString("G17") & "</PI>"
                            outputlist.Add(xmlline)

                            xmlline = "<End>" & (usfootconversion.convertValue(.StartCveY)).ToString("G17") & " " & (usfootconversion.convertValue(.StartCveX)).ToString("G17") & "</End>"
                            outputlist.Add(xmlline)
                            outputlist.Add("</Spiral>")
                        End If

                    Case "OUTSPIRAL"

                        ' The out-spiral mirrors the in-spiral, running from the curve end to
                        ' OutTan with radius going from curveRadius to infinite.
                        If (.CurveOutSpiral > 0.001) Then

                            xmlline = "<Spiral length=" & Quotes & (usfootconversion.convertValue(.CurveOutSpiral)).ToString("G17") & Quotes
                            xmlline = xmlline & " radiusStart=" & Quotes & (usfootconversion.convertValue(.curveRadius)).ToString("G17") & Quotes
                            xmlline = xmlline & " radiusEnd=" & Quotes & "INF" & Quotes

                            xmlline = xmlline & " spiType=" & Quotes & "clothoid" & Quotes
                            ' Here the right angle is subtracted for counter-clockwise and added
                            ' for clockwise, and the PI comes from the outgoing tangent.
                            If (.iHand < 0) Then
                                xmlline = xmlline & " rot=" & Quotes & "ccw" & Quotes & ">"
                                bearin = .OutBearingToCentre - RTAngle
                            Else
                                xmlline = xmlline & " rot=" & Quotes & "cw" & Quotes & ">"
                                bearin = .OutBearingToCentre + RTAngle
                            End If

                            outputlist.Add(xmlline)
                            xmlline = "<Start>" & (usfootconversion.convertValue(.EndCveY)).ToString("G17") & " " & (usfootconversion.convertValue(.EndCveX)).ToString("G17") & "</Start>"
                            outputlist.Add(xmlline)
                            Dim xc1, yc1, x21, y21 As Double
                            myUtility.sPBBandD(.EndCveX, .EndCveY, bearin, .CurveOutSpiral * 0.5, xc1, yc1)
                            myUtility.LineIntersectPts(.EndCveX, .EndCveY, xc1, yc1, .IpX, .IpY, .OutTanX, .OutTanY, x21, y21, True, 0)
                            xmlline = "<PI>" & (usfootconversion.convertValue(y21)).ToString("G17") & " " & (usfootconversion.convertValue(x21)).ToString("G17") & "</PI>"
                            outputlist.Add(xmlline)
                            xmlline = "<End>" & (usfootconversion.convertValue(.OutTanY)).ToString("G17") & " " & (usfootconversion.convertValue(.OutTanX)).ToString("G17") & "</End>"
                            outputlist.Add(xmlline)
                            outputlist.Add("</Spiral>")

                        End If

                End Select

            End With
        Next
        outputlist.Add("</CoordGeom>")
        outputlist.Add("</Alignment>")
    End Sub
    ''' <summary>
    ''' Writes the current alignment as a LandXML file named after xmlName in the XML folder,
    ''' overwriting any earlier export.
    ''' </summary>
    Public Sub writeXML(xmlName As String)
        Dim pDoc As Document
        Dim Quotes As String = """"
        pDoc = Application.DocumentManager.MdiActiveDocument
        Dim pName As String = pDoc.Name


        Dim usfootconversion As clsUSFootConversion
        Dim newFoc As New List(Of String)
        Dim filename As String
        ' Without the header file nothing is written.
        If (xmlHeaderExists() = False) Then Exit Sub
        usfootconversion = setUpUSFUUT()
        ' Header lines are read from xmlHeader.txt and passed to fixupheaderWRITE, which may
        ' adjust them for the chosen units. The file must open the LandXML root that this sub
        ' closes.
        Dim xmlheader() As String = System.IO.File.ReadAllLines(pbFixed(zdat.filePaths.commonFolder) & "xmlHeader.txt")
        usfootconversion.fixupheaderWRITE(xmlheader)
        newFoc.AddRange(xmlheader)
        ' The project is named after the active drawing document.
        newFoc.Add("<Project name=" & Quotes & pName & Quotes & "" & "></Project>")
        newFoc.Add("<Alignments name=" & Quotes & Quotes & ">")

        addOneXMLAlignment(newFoc, usfootconversion)
        newFoc.Add("</Alignments>")
        newFoc.Add("</LandXML>")
        ' The output name is xmlName plus ".Export.XML" in the configured XML folder.
        filename = pbFixed(zdat.filePaths.xmlFolder) & xmlName & ".Export.XML"
        System.IO.File.WriteAllLines(filename, newFoc.ToArray)
    End Sub
    ''' <summary>
    ''' Returns False as soon as any element is classed as spiral-spiral, line-spiral-line or
    ''' curve-curve, and True otherwise.
    ''' </summary>
    Public Function canSupportIPMethod(ele As List(Of modStructFromRoads.AlignmentPtTYP)) As Boolean
        Try
            For i = 0 To ele.Count - 1
                ' returnEntityType classifies element i from the whole list, so its neighbours can
                ' affect the type.
                Dim etype = EntityToIP.returnEntityType(ele, i)

                Select Case etype
                    Case EntityToIP.alignmentEntityType.spiralSpiral
                        Return False
                    Case EntityToIP.alignmentEntityType.lineSpiralLine
                        Return False
                    Case EntityToIP.alignmentEntityType.curveCurve
                        Return False
                End Select
            Next

        Catch ex As Exception
            ' If classification throws, the method still reports True, as if no blocking type had
            ' been found.
            Return True
        End Try
        Return True
    End Function
End Class

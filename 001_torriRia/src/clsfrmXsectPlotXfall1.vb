Option Compare Text

''' <summary>
''' Holds the slope and width records of one cross-section, keyed by "leftLabel|rightLabel". Option
''' Compare Text makes every label comparison in this file case-insensitive.
''' </summary>
Public Class clsfrmXsectPlotXfall1
    Public xfalllist As Dictionary(Of String, clsfrmXsectPlotXfall0)
    Public differences As List(Of clsfrmXsectPlotXfall0)
    Public parentEntry As clsfrmXsectGeneric50


    ''' <summary>
    ''' Only the constructor creates xfalllist. The create methods add to it and never overwrite a
    ''' key, so a second call keeps the first record for any repeated pair.
    ''' </summary>
    Public Sub New()
        xfalllist = New Dictionary(Of String, clsfrmXsectPlotXfall0)
    End Sub
    Public Sub createListAnnotateList(ByVal section As clsSection1, ByVal LabelSpecData() As modPublics.LabelSpecTYPE)
        Dim sc1 As String
        Dim lxfall As clsfrmXsectPlotXfall0

        Dim LDUM1startoffset, LDUM2startoffset As Double
        Dim LDUM1startlevel, LDUM2startlevel As Double

        Dim i As Integer
        ' Starts at 1, so element 0 of LabelSpecData is never read.
        For i = 1 To UBound(LabelSpecData, 1) 'this is the no. of codes user wishes to annotate

            ' A pair is recorded only when both of its codes are found on the section; otherwise
            ' it is skipped silently.
            If (section.findCODE(LabelSpecData(i).leftCode, LDUM1startoffset, LDUM1startlevel)) Then
            Else
                GoTo nextPair
            End If


            'now find data on remaining point

            If (section.findCODE(LabelSpecData(i).rightCode, LDUM2startoffset, LDUM2startlevel)) Then

            Else
                GoTo nextPair
            End If


            sc1 = LabelSpecData(i).leftCode & "|" & LabelSpecData(i).rightCode

            lxfall = New clsfrmXsectPlotXfall0
            With lxfall
                .x1 = LDUM1startoffset
                .y1 = LDUM1startlevel
                .x2 = LDUM2startoffset
                .y2 = LDUM2startlevel

                .xfall = modPublics.myUtility.calcSlope(.x1, .y1, .x2, .y2)
                .dist = Math.Abs(.x1 - .x2) 'horiz dist 
            End With

            ' If the same code pair is asked for twice, the first record is kept.
            If (xfalllist.ContainsKey(sc1)) Then
            Else
                xfalllist.Add(sc1, lxfall) 'xfall dictionary including annotated codes
            End If

nextPair:
        Next i

    End Sub


    ''' <summary>
    ''' With one point or fewer this returns before ptlist is touched, so the caller's list is left
    ''' as it was passed in.
    ''' </summary>
    Public Sub xfallFiltering(ByVal section As clsSection1, ByVal newData As genericData, ByRef ptlist As List(Of sectionTYPEQZ))
        If (section.ptCount <= 1) Then Return

        Dim pts As sectionTYPEQZ
        ptlist = New List(Of sectionTYPEQZ)

        For i As Integer = 1 To section.ptCount
            ' The first and last points are always kept, whatever their label. This guarantees
            ' ptlist(0) exists at 110 once ptCount is 2 or more.
            If (i = section.ptCount Or i = 1) Then
                pts = section.xsectCLS(i)
                ' pointNumber keeps the 1-based index into the unfiltered section. Later code uses
                ' it to reach the points that were dropped between two kept points.
                pts.pointNumber = i
                ptlist.Add(pts)
            Else
                If (checkForCodeWeWant(section.xsectCLS(i).desLabelQZ) = True) Then
                    pts = section.xsectCLS(i)
                    pts.pointNumber = i
                    ptlist.Add(pts)
                Else
                    'do not include
                End If
            End If
        Next i


        'now check for consecutive points with the same description 
        'coming from teh chaqnge in label list
        'eg. table configuration
        'A
        '       A
        'A
        '       B
        'coming from table configuration

        'we only want 2 points with desc A
        'first
        'and last - others excluded


        'need a list of lists
        Dim biglist As List(Of consecutives)
        Dim conseq As consecutives
        Dim duplicateCodes As Boolean

        biglist = New List(Of consecutives)
        conseq = New consecutives
        conseq.data.Add(ptlist(0))
        conseq.dupCode = ptlist(0).desLabelQZ
        biglist.Add(conseq)
        duplicateCodes = False

        For i As Integer = 1 To ptlist.Count - 1
            ' Groups runs of equal adjacent labels. Labels that repeat but are not next to each
            ' other start separate groups.
            If (ptlist(i).desLabelQZ = conseq.dupCode) Then
                'add
                conseq.data.Add(ptlist(i))
                duplicateCodes = True
            Else
                conseq = New consecutives
                conseq.data.Add(ptlist(i))
                conseq.dupCode = ptlist(i).desLabelQZ
                biglist.Add(conseq)
            End If
        Next i


        If (duplicateCodes) Then
            'now filter on heights and optionally filter any changes in grade

            For Each p In biglist
                ' Runs of one or two points are never filtered, so both ends of a run survive.
                If (p.data.Count > 2) Then
                    'do some filtering

                    p.applyFilter(newData)

                End If

            Next p

            'create the new data file:

            ptlist = New List(Of sectionTYPEQZ)
            For Each p In biglist
                For Each pp In p.data
                    ptlist.Add(pp)
                Next pp
            Next p
        End If

    End Sub
    Private Class consecutives
        Public data As List(Of sectionTYPEQZ)
        Public dupCode As String

        Public Sub New()
            data = New List(Of sectionTYPEQZ)
        End Sub

        ''' <summary>
        ''' The filters run in a fixed order: height, minimum offset, chord, grade. Each one works
        ''' on the output of the one before. Returns True if any filter was enabled. data is
        ''' replaced with the result.
        ''' </summary>
        Public Function applyFilter(ByVal newData As genericData) As Boolean

            Dim returnVal As Boolean = False
            Dim sect As New clsSection1

            For Each p In data
                sect.addPoint(p)
            Next p

            ' Returns before clearing data, so a run of two or fewer points stays unchanged.
            If (sect.ptCount <= 2) Then Return (False)

            'filter heights
            If (newData.filter.chkHeightDifference = "1") Then

                'using string values eliminates type errors.
                Dim hf1 As clsFilterHt = New clsFilterHt
                Dim sect1 As clsSection1 = hf1.filterByHt(sect, newData.filter.cboProcessing, newData.filter.txtdHeightDifference)
                sect = sect1
                returnVal = True
            End If

            If (newData.filter.chkMinDist = "1") Then

                Dim hf As clsFilterOffset = New clsFilterOffset
                Dim sect1 As clsSection1 = hf.filterByOffset(sect, newData.filter.cboProcessing, newData.filter.txtdMinimumDistance)
                sect = sect1
                returnVal = True
            End If
            If (newData.filter.chkChordOffset = "1") Then

                'using string values eliminates type errors.


                Dim hf As clsfilterChord = New clsfilterChord
                Dim sect1 As clsSection1 = hf.filterByChord(sect, newData.filter.cboProcessing, newData.filter.txtdChordOffset)
                sect = sect1
                returnVal = True
            End If
            If (newData.filter.chkGradeBreak = "1") Then

                'using string values eliminates type errors.


                Dim hf As clsFilterGrade = New clsFilterGrade
                Dim sect1 As clsSection1 = hf.filterByGrade(sect, newData.filter.cboProcessing, newData.filter.txtdGradeBreak)
                sect = sect1
                returnVal = True
            End If

            data.Clear()
            For i As Integer = 1 To sect.ptCount
                data.Add(sect.xsectCLS(i))
            Next i

            Return (returnVal)

        End Function

    End Class

    Public Function checkForCodeWeWant(ByVal code As String) As Boolean
        code = Trim(code)

        If (code = "") Then Return (False)
        If (code = "NS") Then Return (False)
        ' Rejects any label that contains LDUM or RDUM anywhere, in any case, not just labels
        ' equal to them.
        If (InStr(code, "LDUM", CompareMethod.Text) > 0) Then Return (False)
        If (InStr(code, "RDUM", CompareMethod.Text) > 0) Then Return (False)

        Return (True)

    End Function
    ''' <summary>
    ''' Builds one record per adjacent point pair. When ignoreNoise is set, the pairs come from
    ''' filtered points, and a code pair that repeats gets a numbered key instead of being dropped.
    ''' </summary>
    Public Sub createList(ByVal section As clsSection1, ByVal newData As genericData, ByVal ignoreNoise As Boolean)
        'this creates a list of xfalls in teh CURRENT processing state, filtered if needed

        If (newData Is Nothing) Then newData = New genericData 'used for nav plane

        ' Noise filtering runs only when the average or midpoint option is chosen; otherwise every
        ' raw pair is used.
        If (newData.xfall.optAverage = "1" Or
            newData.xfall.optMidPoint = "1") Then
            'continue
        Else
            ignoreNoise = False
        End If

        Dim sc1 As String
        Dim sc2 As String
        Dim lxfall As clsfrmXsectPlotXfall0
        Dim prevPt As Integer

        If (ignoreNoise) Then

            Dim newsection As New List(Of sectionTYPEQZ)

            xfallFiltering(section, newData, newsection)

            Dim duplist As New List(Of duplicateKey)

            'using filtered Data
            For ip As Integer = 0 To newsection.Count - 2
                'we need to only pick up xfalls of the sections 
                'if the flags are set

                Select Case newData.xfall.cboFlagSetting
                    ' ALL, NOTY and any other setting keep every pair. Only BOTHY and ANYY skip
                    ' pairs, based on the Plot flags of the two points.
                    Case "ALL" 'always
                        'we want all
                    Case "BOTHY"
                        If (newsection(ip).Plot = "Y" And
                            newsection(ip + 1).Plot = "Y") Then

                        Else
                            Continue For
                        End If
                    Case "ANYY"
                        If (newsection(ip).Plot = "Y" Or
                            newsection(ip + 1).Plot = "Y") Then

                        Else
                            Continue For
                        End If
                    Case "NOTY"
                    Case Else
                        'convention also allows ALL,BOTHY,ANYY,NOTY to follow the name of the Xfall
                End Select


                'if either of the points that form an xfall have theflag showing they are NOY containing Xfalls (surface ARTEFACt) then chuck them onto the new list. 
                'param 1 - BEFORE code
                'param-2 AFTER code

                sc1 = newsection(ip).desLabelQZ
                sc2 = newsection(ip + 1).desLabelQZ


                sc1 = sc1 & "|" & sc2

                lxfall = New clsfrmXsectPlotXfall0
                Dim slopeCalculatedUsingRegression As Boolean = False
                With lxfall

                    'maybe x1 /x2 should be average of the two??
                    .x1 = newsection(ip).offsetQZ
                    .y1 = newsection(ip).levelQZ
                    .x2 = newsection(ip + 1).offsetQZ
                    .y2 = newsection(ip + 1).levelQZ

                    .pointCount1 = newsection(ip).pointNumber
                    .pointCount2 = newsection(ip + 1).pointNumber

                    .plotFlag1 = newsection(ip).Plot
                    .plotFlag2 = newsection(ip + 1).Plot


                    'we do not need to keep track of the average y's or midpoint y's because this is not used.
                    If (newData.xfall.optAverage = "1") Then
                        Dim myFurthestFromList As New List(Of IGetXy)

                        'get the average of y's between the two points at hand.

                        If (newsection(ip + 1).pointNumber - newsection(ip).pointNumber > 1) Then
                            'if there are more than one points besides the top and bottom of the xfall - we have to evaluate the midpoint
                            'first the furthest distance from the midpoint - we have to scan to find out the extreme which is the furthest distance from the largest y 
                            Dim furydist As Double = -1.0E+30
                            ' Inclusive of both ends, so the regression always has at least three
                            ' points.
                            For ip1 As Integer = newsection(ip).pointNumber To newsection(ip + 1).pointNumber
                                myFurthestFromList.Add(New clsRegpoint(section.xsectCLS(ip1).offsetQZ, section.xsectCLS(ip1).levelQZ))
                                furydist = Math.Max(furydist, section.xsectCLS(ip1).levelQZ)
                            Next ip1

                            Dim q27 As clsRegression = New clsRegression(myFurthestFromList)
                            Dim myR, bearadj As Double
                            q27.computeRegression(myR, bearadj)
                            'then get the slope from the best possible fit of the points.

                            lxfall.copyYValuesToOriginal()

                            ' The regression slope is stored as the cross fall. The check at 367
                            ' keeps it from being replaced by the end-to-end slope.
                            .xfall = bearadj
                            .slopemethod = 1
                            .surfaceXFAalls = True
                            Dim xmid As Double = (.x1 + .x2) * 0.5
                            section.FindLevelOnSection(xmid, .clearY, prevPt)
                            .textAngle = modPublics.myUtility.fGetBearRad(0.0, 0.0, 1.0, bearadj)
                            slopeCalculatedUsingRegression = True
                        End If
                    Else
                        If (newData.xfall.optMidPoint = 1) Then
                            'then must find the place where the midpoint of the line joining the two points crosses the surface line

                            If (newsection(ip + 1).pointNumber - newsection(ip).pointNumber > 1) Then
                                Dim xmid As Double = (.x1 + .x2) * 0.5 'we know that one variable is > 1
                                For ip2 As Integer = newsection(ip).pointNumber To newsection(ip + 1).pointNumber - 1
                                    ' Finds the original segment that contains the midpoint
                                    ' offset, within 0.001.
                                    If (modStandardRoutines.inBetweenWithTolerance(xmid, section.xsectCLS(ip2).offsetQZ, section.xsectCLS(ip2 + 1).offsetQZ, 0.001)) Then
                                        'yes
                                        section.FindLevelOnSection(xmid, .clearY, prevPt)
                                        .textAngle = modUtilStandard.myutilities.fGetBearRad(section.xsectCLS(ip2).offsetQZ, section.xsectCLS(ip2).levelQZ, section.xsectCLS(ip2 + 1).offsetQZ, section.xsectCLS(ip2 + 1).levelQZ)


                                        lxfall.copyYValuesToOriginal()
                                        .xfall = modPublics.myUtility.calcSlope(section.xsectCLS(ip2).offsetQZ, section.xsectCLS(ip2).levelQZ, section.xsectCLS(ip2 + 1).offsetQZ, section.xsectCLS(ip2 + 1).levelQZ)
                                        .surfaceXFAalls = True
                                        .slopemethod = 2
                                        slopeCalculatedUsingRegression = True
                                        Exit For
                                    End If
                                Next ip2
                            End If
                        End If
                    End If


                    If (slopeCalculatedUsingRegression = False) Then
                        .xfall = modPublics.myUtility.calcSlope(.x1, .y1, .x2, .y2)
                    End If


                    ' Horizontal width only; levels are ignored. For example, offsets 2.5 and 6.0
                    ' give 3.5.
                    .dist = Math.Abs(.x2 - .x1) 'horiz dist 

                    .codePair = sc1

                    'assume new file
                    If (Not xfalllist.ContainsKey(sc1)) Then
                        xfalllist.Add(sc1, lxfall)
                    Else
                        'duplicate key so method needed
                        'find if already a duplicate

                        Dim dupkey As duplicateKey = searchDupKey(duplist, sc1)
                        ' Repeats of a code pair are counted per pair, starting at 1. For example,
                        ' the keys are "A|B", then "A|B//1", then "A|B//2".
                        If (dupkey Is Nothing) Then
                            dupkey = New duplicateKey
                            dupkey.key = sc1
                            dupkey.number = 1
                            duplist.Add(dupkey)
                        Else
                            dupkey.number += 1
                        End If

                        'make a new key - same code pair
                        sc1 = sc1 & "//" & dupkey.number.ToString 'double /for purpose of string replacement in load file
                        .codePair = sc1
                        xfalllist.Add(sc1, lxfall) 'xfall dictionary

                    End If
                End With
            Next ip


            ' Leaves here so the raw pass below runs only when noise is not ignored.
            Exit Sub
        End If


        Dim sc1code, sc2Code As String
        'Do ALL pairs
        For i As Integer = 1 To section.ptCount - 1
            'scan through section in pairs.


            If (section.xsectCLS(i).desLabelQZ = "NS" And section.xsectCLS(i + 1).desLabelQZ = "C.L.") Then
                sc1code = i.ToString
                sc2Code = (i + 1).ToString
            ElseIf (section.xsectCLS(i).desLabelQZ = "C.L." And section.xsectCLS(i + 1).desLabelQZ = "NS") Then
                sc1code = i.ToString
                sc2Code = (i + 1).ToString
            Else
                ' An NS label is replaced by its point number, so unlabelled pairs get distinct
                ' keys such as "3|4".
                If (section.xsectCLS(i).desLabelQZ = "NS") Then

                    sc1code = i.ToString
                Else
                    sc1code = section.xsectCLS(i).desLabelQZ
                End If

                If (section.xsectCLS(i + 1).desLabelQZ = "NS") Then
                    sc2Code = (i + 1).ToString
                Else
                    sc2Code = section.xsectCLS(i + 1).desLabelQZ
                End If
            End If

            sc1 = sc1code & "|" & sc2Code

            lxfall = New clsfrmXsectPlotXfall0
            With lxfall


                'maybe x1 /x2 should be average of the two??
                .x1 = section.xsectCLS(i).offsetQZ
                .y1 = section.xsectCLS(i).levelQZ
                .x2 = section.xsectCLS(i + 1).offsetQZ
                .y2 = section.xsectCLS(i + 1).levelQZ

                .xfall = modPublics.myUtility.calcSlope(.x1, .y1, .x2, .y2)

                .dist = Math.Abs(.x2 - .x1) 'horiz dist 


                .codePair = sc1

                ' In this pass a repeated code pair keeps only its first occurrence. This differs
                ' from the numbered keys used in the filtered pass.
                If (Not xfalllist.ContainsKey(sc1)) Then
                    xfalllist.Add(sc1, lxfall) 'xfall dictionary

                End If
            End With
        Next i
    End Sub
    Private Class duplicateKey
        Public key As String
        Public number As Integer
        Public Sub New()

        End Sub

    End Class

    Private Function searchDupKey(ByVal thelist As List(Of duplicateKey), ByVal key As String) As duplicateKey
        For Each k In thelist
            If (k.key = key) Then Return k
        Next k

        Return Nothing
    End Function
    Public Sub createListNOTUSED(ByVal section As clsSection1, ByVal subsNumbersforBlanks As Boolean)
        'here if no label required the code is allocated the point number of the point
        'eg 23|24

        Dim sc1 As String
        Dim lxfall As clsfrmXsectPlotXfall0

        Dim sc1code, sc2Code As String
        'Do ALL pairs
        For i As Integer = 1 To section.ptCount - 1
            'scan through section in pairs.

            sc1code = section.xsectCLS(i).desLabelQZ
            sc2Code = section.xsectCLS(i + 1).desLabelQZ

            ' A blank or all-space label becomes the point's 1-based number, for example "23|24".
            If (Trim(sc1code) = "") Then sc1code = i.ToString
            If (Trim(sc2Code) = "") Then sc2Code = (i + 1).ToString

            sc1 = sc1code & "|" & sc2Code

            lxfall = New clsfrmXsectPlotXfall0
            With lxfall

                .x1 = section.xsectCLS(i).offsetQZ
                .y1 = section.xsectCLS(i).levelQZ
                .x2 = section.xsectCLS(i + 1).offsetQZ
                .y2 = section.xsectCLS(i + 1).levelQZ

                .xfall = modPublics.myUtility.calcSlope(.x1, .y1, .x2, .y2)

                .dist = Math.Abs(.x2 - .x1) 'horiz dist 

                If (Not xfalllist.ContainsKey(sc1)) Then
                    xfalllist.Add(sc1, lxfall) 'xfall dictionary

                End If
            End With
        Next i
    End Sub


    ''' <summary>
    ''' Keys are built only from point numbers, such as "1|2" and "2|3". They are unique within one
    ''' call, so the ContainsKey check only matters for entries already in xfalllist.
    ''' </summary>
    Public Sub createListNS(ByVal section As clsSection1)

        Dim sc1 As String
        Dim lxfall As clsfrmXsectPlotXfall0

        'Do ALL pairs
        For i As Integer = 1 To section.ptCount - 1
            'scan through section in pairs.

            sc1 = i.ToString & "|" & (i + 1).ToString

            lxfall = New clsfrmXsectPlotXfall0
            With lxfall
                .x1 = section.xsectCLS(i).offsetQZ
                .y1 = section.xsectCLS(i).levelQZ
                .x2 = section.xsectCLS(i + 1).offsetQZ
                .y2 = section.xsectCLS(i + 1).levelQZ

                .xfall = modPublics.myUtility.calcSlope(.x1, .y1, .x2, .y2)

                .dist = Math.Abs(.x2 - .x1) 'horiz dist 


                If (Not xfalllist.ContainsKey(sc1)) Then
                    xfalllist.Add(sc1, lxfall) 'xfall dictionary

                End If
            End With
        Next i
    End Sub

    ''' <summary>
    ''' lastSection must not be Nothing. A pair is reported if it is missing from lastSection, or if
    ''' its cross fall or width differs by more than 0.0001. Pairs found only in lastSection are not
    ''' reported.
    ''' </summary>
    Public Sub createDifferences(ByVal lastSection As clsfrmXsectPlotXfall1, ByVal checkxfall As Boolean, ByVal checkdist As Boolean)
        'process the  current Xfalllist against the previous one and add the differences to a directory of differences

        differences = New List(Of clsfrmXsectPlotXfall0)

        Dim lastxfall As clsfrmXsectPlotXfall0

        For Each kvp In xfalllist

            If (lastSection.xfalllist.ContainsKey(kvp.Key)) Then

                lastxfall = lastSection.xfalllist.Item(kvp.Key)

                'we need to compare the xfall for this code pair with the former asection.
                If (checkxfall) Then
                    ' Continue For stops a pair from being added a second time when its width also
                    ' differs.
                    If (Math.Abs(lastxfall.xfall - kvp.Value.xfall) > 0.0001) Then
                        'different codes
                        kvp.Value.codePair = kvp.Key
                        ' The record added is the same object held in xfalllist, so codePair is
                        ' also set on that entry.
                        differences.Add(kvp.Value) 'xfall dictionary
                        Continue For
                    End If


                End If

                If (checkdist) Then
                    If (Math.Abs(lastxfall.dist - kvp.Value.dist) > 0.0001) Then
                        'different codes
                        kvp.Value.codePair = kvp.Key
                        differences.Add(kvp.Value) 'xfall dictionary
                    Else
                    End If
                End If


            Else
                'different codes
                kvp.Value.codePair = kvp.Key
                differences.Add(kvp.Value) 'xfall dictionary

            End If

        Next kvp

    End Sub

End Class

' Builds the per-section parts of a cross-section plot: the line through the section's points,
' extra step, step-strip and unstable lines, the list of offsets to label, point filtering, and
' the heading and band frame. returnOffsets picks genericWorkingSection by data source. For
' ordinary surfaces it calls filtering, which fills filteredSection through applyFilter or
' cross-fall filtering, and the label loop then reads filteredSection. plotSectionLine reads
' genericWorkingSection and skips the section line while it is Nothing. It converts world offsets
' and levels to plotted units through plotmm and hands results on by adding them to plotobjects.
' Option Compare Text makes the = and <> string tests here case-insensitive, such as the "1" flags
' and "NODATA".
Option Compare Text

Imports Teigha.Geometry

Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting, IXsectCollect




    ''' <summary>
    ''' Draws the rural text overlay, then, if linework is on, draws the working section as one
    ''' polyline plus any step, step-strip and unstable lines stored for this chainage.
    ''' </summary>
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

        'plots the road bottom points of section as a polyline if required.
        'but does not plot the demarcation lines.

        If isundefined() Then Exit Sub
        If thisMasking IsNot Nothing Then
        End If

        ' The overlay is given every settings object and both sections before ruralTextplot runs.
        ' It sits ahead of the PlotLineWork gate, so the text is still drawn when linework is
        ' switched off.
        With ruralText
            If .textOverlay Is Nothing Then
            Else
                .localSettings = localsettings
                .basicSetting = basicSetting
                .globalSettings = globalsettings
                .existingsection = section.existing
                .designSection = section.design
                .plotobjects = plotobjects
                .designObject = Me
                .ruralTextplot()

            End If
        End With


        ' Nothing below runs when linework is off, so no polylines are added and updatePolyLines
        ' is left untouched.
        If Not PlotLineWork() Then Exit Sub

        plotobjects.updatePolyLines = True

        Dim plotdistance As Double
        Dim y As Double
        Dim point As Point2d

        Dim polyline As New clsAutocadPolyLine

        polyline.polyLineLayer = newData.baseSettings.cboLineLayer
        ' One key, made from the chainage, looks up all three stored line sets, so the
        ' chainageSteps, stepStrippping and unstableLines dictionaries must be keyed with
        ' makeProfileKey.
        Dim chainageKey As String = clsACW.makeProfileKey(localSettings.chainage)

        ' With no working section, the extra lines below are skipped too, because the Sub exits
        ' here.
        If genericWorkingSection Is Nothing Then Exit Sub
        If genericWorkingSection.ptCount > 1 Then
            addLinesToPoly(genericWorkingSection, polyline)
            ' A polyline is only handed on when it has at least two vertices after clipping and
            ' conversion.
            If polyline.coords.Count >= 2 Then plotobjects.polylines.Add(polyline)
        End If

        'step stripping
        Dim stepStrip As crossSectionType
        ' Steps stored for this chainage go on a layer named "Step-" plus the road name. A key
        ' that is present but holds Nothing draws nothing.
        If globalsettings.dataHolder.chainageSteps IsNot Nothing Then
            If globalsettings.dataHolder.chainageSteps.ContainsKey(chainageKey) Then
                stepStrip = globalsettings.dataHolder.chainageSteps(chainageKey)
                If stepStrip IsNot Nothing Then


                    polyline = New clsAutocadPolyLine()
                    polyline.polyLineLayer = "Step-" & localSettings.roadName
                    ' xsect is read from index 1, so index 0 is never plotted. An array whose only
                    ' element is index 0 gives UBound 0 and no vertices, and the two-vertex check
                    ' then drops the polyline.
                    For i As Integer = 1 To UBound(stepStrip.xsect)
                        ' Offsets use profileChainageOffset and scalex, and levels use
                        ' positionOfTopLine, datumlevelWorld and scaley. This is the same
                        ' transform as addLinesToPoly, so these lines sit on the section line.
                        plotdistance = plotmm(stepStrip.xsect(i).offsetQZ, 0, profileChainageOffset, globalsettings.scalex)
                        y = plotmm(stepStrip.xsect(i).levelQZ, localsettings.positionOfTopLine, localsettings.datumlevelWorld, globalsettings.scaley)
                        point = New Point2d(plotdistance, y)
                        polyline.addNextPoint(point)
                    Next
                    If polyline.coords.Count >= 2 Then plotobjects.polylines.Add(polyline)
                End If
            End If


        End If

        'step stripping
        If globalsettings.dataHolder.stepStrippping IsNot Nothing Then
            If globalsettings.dataHolder.stepStrippping.ContainsKey(chainageKey) Then
                stepStrip = globalsettings.dataHolder.stepStrippping(chainageKey)
                If stepStrip IsNot Nothing Then


                    ' Same as the step block, but read from stepStrippping and drawn on a
                    ' "StepStrip-" layer. Both blocks can draw for one chainage.
                    polyline = New clsAutocadPolyLine()
                    polyline.polyLineLayer = "StepStrip-" & localsettings.roadName
                    For i As Integer = 1 To UBound(stepStrip.xsect)
                        plotdistance = plotmm(stepStrip.xsect(i).offsetQZ, 0, profileChainageOffset, globalsettings.scalex)
                        y = plotmm(stepStrip.xsect(i).levelQZ, localsettings.positionOfTopLine, localsettings.datumlevelWorld, globalsettings.scaley)
                        point = New Point2d(plotdistance, y)
                        polyline.addNextPoint(point)
                    Next
                    If polyline.coords.Count >= 2 Then plotobjects.polylines.Add(polyline)
                End If
            End If


        End If

        'unstable line
        Dim uLines As List(Of clsUnstableLineVolumes)
        If globalSettings.dataHolder.unstableLines IsNot Nothing Then
            If globalSettings.dataHolder.unstableLines.ContainsKey(chainageKey) Then
                uLines = globalSettings.dataHolder.unstableLines(chainageKey)
                ' Each clsUnstableLineVolumes in the list becomes its own polyline on the
                ' "Unstable-" layer.
                If uLines IsNot Nothing Then
                    If uLines.Count > 0 Then
                        For Each uline As clsUnstableLineVolumes In uLines


                            polyline = New clsAutocadPolyLine()
                            polyline.polyLineLayer = "Unstable-" & localSettings.roadName
                            ' Every segment adds both of its end points. Three joined segments
                            ' therefore give six vertices, with each shared joint repeated, and a
                            ' single segment is enough for the two-vertex minimum.
                            For Each linepart As clsAutocadLine In uline.linelist
                                plotdistance = plotmm(linepart.x1, 0, profileChainageOffset, globalSettings.scalex)
                                y = plotmm(linepart.y1, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                                point = New Point2d(plotdistance, y)
                                polyline.addNextPoint(point)

                                plotdistance = plotmm(linepart.x2, 0, profileChainageOffset, globalSettings.scalex)
                                y = plotmm(linepart.y2, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                                point = New Point2d(plotdistance, y)
                                polyline.addNextPoint(point)
                            Next


                            If polyline.coords.Count >= 2 Then plotobjects.polylines.Add(polyline)
                        Next
                    End If
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Turns user widths into left and right offsets. When both inputs are within 0.0001 of zero,
    ''' xleft and xright keep the values passed in. The result is always ordered so that xleft is
    ''' not greater than xright.
    ''' </summary>
    Public Sub getwidths(userleft As Double, userright As Double, ByRef xleft As Double, ByRef xright As Double)

        'interprets the fact that if userleft and use-=rright are both zero, then use the normal left-xoff and rightXoff values.

        If Math.Abs(userleft) < 0.0001 And Math.Abs(userright) < 0.0001 Then
        Else
            ' Equal inputs are read as a half-width on each side. For example, 5 and 5 give -5 and
            ' 5, and -5 and -5 give 5 and -5, which the swap turns into -5 and 5.
            If Math.Abs(userleft - userright) < 0.0001 Then
                xleft = -userleft
                xright = userright
            Else
                ' Different inputs are used as given. For example, 10 and -3 become xleft 10 and
                ' xright -3 here, and then -3 and 10 after the swap.
                xleft = userleft
                xright = userright
            End If
        End If


        If xleft > xright Then swapDouble(xleft, xright)
    End Sub




    ''' <summary>
    ''' Fills polyline from theSection between the line-drawing extents, then converts every vertex
    ''' from world to plotted units in place.
    ''' </summary>
    Private Sub addLinesToPoly(theSection As clsSection1, polyline As clsAutocadPolyLine)

        Dim xleft As Double = localSettings.xleftDrawLines.world
        Dim xright As Double = localSettings.xrightDrawLines.world

        ' For a CSD surface, the user widths replace the default extents unless
        ' chkUseSectionExtents is "1".
        If isCSDSurface() Then
            If newData.dSUrface.chkUseSectionExtents <> "1" Then
                getwidths(newData.dSUrface.txtDLeftWidth, newData.dSUrface.txtDRightWidth, xleft, xright)
            End If

        End If

        ' The clipper receives the section and both limits and writes its vertices into polyline
        ' in world units. The loop after it depends on that.
        Dim clipper As New clspolyclipperToVerticals
        clipper.clipper(theSection, xleft, xright, polyline)

        Dim maxheight As Double
        Dim minHeight As Double
        Dim heightOffset As Double
        Dim leftOffset As Double

        For i As Integer = 0 To polyline.coords.Count - 1

            leftOffset = plotmm(polyline.coords(i).X, 0, profileChainageOffset, globalsettings.scalex)
            heightOffset = plotmm(polyline.coords(i).Y, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalsettings.scaley)
            ' Point2d is replaced, not edited, so each vertex is written back as a new value.
            polyline.coords(i) = New Point2d(leftOffset, heightOffset)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds localOffsetList, the offsets to label for this section, from the source chosen by
    ''' the surface type. When returnOffsets is True, it also merges them into the offset
    ''' dictionaries. The parameter localSettings hides the class member of the same name (VB
    ''' ignores case), so every localSettings and localsettings here means the argument.
    ''' </summary>
    Public Sub returnOffsets(localSettings As clsXsectLocal2, returnOffsets As Boolean) Implements IMultiPlotting.returnOffsets

        If profilePlotCodeFound(newData.baseSettings.optDataSource) Then Exit Sub

        Dim i As Integer = 0
        Dim localsection As clsSection1
        Dim ixIn As Integer
        Dim chainagePosition As clsfrmprofilePlotChainagePosition
        Dim key As String

        ' A new list is made on every call, so the early exits below leave it empty.
        localOffsetList = New List(Of clsfrmprofilePlotChainagePosition)

        ' Offset and blank surfaces label nothing, and clearing both sections also stops
        ' plotSectionLine from drawing a section line.
        If isOffset() = True Or isBlank() = True Then

            genericWorkingSection = Nothing
            filteredSection = Nothing
            Exit Sub
        End If

        If isDesign() = True Then
        End If

        If plotEngineType = torriRia.plotEngineType.roadprofile Then
            ' In road-profile mode, surface 0 becomes the working section. Labels come from the
            ' stored bucket chainages inside the text extents, not from section points.
            genericWorkingSection = chainageData.surfaceData(0).section
            Dim bucket As bucketChainages = modStandardRoutines.returnBucketChainage(roadName, chainageListName)
            If bucket IsNot Nothing Then
                Dim chainages As List(Of clsProfilePlotChainagePointData)
                chainages = bucket.returnChainageListBetween(localSettings.xleftDrawText.world, localSettings.xrightDrawText.world)
                For Each chainage As clsProfilePlotChainagePointData In chainages
                    chainagePosition = New clsfrmprofilePlotChainagePosition(newData.baseSettings.txtIDrawingID)
                    chainagePosition.actualChainage = chainage.chainage
                    chainagePosition.priority = 0
                    ' -10^30 is far below any real level, and every position in this method starts
                    ' from that same value.
                    chainagePosition.actualMaxYValue = -10 ^ 30
                    chainagePosition.profileData = chainage
                    localOffsetList.Add(chainagePosition)

                Next
            End If

        ElseIf isLayer() Then

            Dim layerChainages As New List(Of clsfrmprofilePlotChainagePosition)
            Dim low As Double
            Dim high As Double
            ' Layer labels come from the dLayers offsets. When the two are within 0.001 of each
            ' other (for example both 0), the text extents are used instead.
            low = newData.dLayers.txtdleftoffset
            high = newData.dLayers.txtdrightoffset

            If Math.Abs(low - high) < 0.001 Then
                low = localSettings.xleftDrawText.world
                high = localSettings.xrightDrawText.world

            End If

            ' Only tagged points of GUIDSurface inside the range, with 0.001 tolerance, are kept,
            ' and each tag's offset becomes the label position.
            For Each tagpt In GUIDSurface.taggedpts
                If inBetweenWithTolerance(tagpt.offset, low, high, 0.001) Then
                    chainagePosition = New clsfrmprofilePlotChainagePosition(newData.baseSettings.txtIDrawingID)
                    chainagePosition.actualChainage = tagpt.offset

                    chainagePosition.priority = 0
                    chainagePosition.actualMaxYValue = -10 ^ 30
                    layerChainages.Add(chainagePosition)
                End If
            Next
            For Each chain As clsfrmprofilePlotChainagePosition In layerChainages
                localOffsetList.Add(chain)
            Next

        ElseIf isHeightDiff() = False Then
            'add ground and design chainages

            If useGUID() = False Then
                ' The GUID surface is used only when useGUID is True. Otherwise the normal surface
                ' is used.
                genericWorkingSection = normalSurface.section
            Else
                genericWorkingSection = GUIDSurface.section
            End If


            If genericWorkingSection.ptCount > 0 Then
                ' A section whose first point is labelled NODATA (in any case) is deleted before
                ' filtering, so it yields no labels. With ptCount 0 the label is not read.
                If UCase(genericWorkingSection.xsectCLS(1).desLabelQZ) = "NODATA" Then
                    genericWorkingSection.deleteSection()
                End If
            End If

            ' filtering must run before the loop below, because the loop reads filteredSection,
            ' which filtering replaces.
            filtering(UseCodesFromSurface())

            ' The same CSD width override as addLinesToPoly, but applied to the text extents.
            Dim xleft As Double = localSettings.xleftDrawText.world
            Dim xright As Double = localSettings.xrightDrawText.world
            If isCSDSurface() Then
                If newData.dSUrface.chkUseSectionExtents <> "1" Then
                    getwidths(newData.dSUrface.txtDLeftWidth, newData.dSUrface.txtDRightWidth, xleft, xright)
                End If
            End If

            'within clsFrmXsectgeneric50 sub returnoffsets
            For ixIn = 1 To filteredSection.ptCount

                ' For design, code and coded surfaces, only points whose Plot flag
                ' converts to "1" are labelled. Other sources label every point within the
                ' extents.
                If isDesign() Or isCode() Or UseCodesFromSurface() Then
                    If yesToZeroOne(filteredSection.xsectCLS(ixIn).Plot) <> "1" Then
                        Continue For
                    End If

                End If

                ' Points within 0.001 of either extent still count as inside. For example, an
                ' offset of -10.0005 is kept when xleft is -10.
                If inBetweenWithTolerance(filteredSection.xsectCLS(ixIn).offsetQZ, xleft, xright, 0.001) Then

                    chainagePosition = New clsfrmprofilePlotChainagePosition(newData.baseSettings.txtIDrawingID)

                    chainagePosition.actualChainage = filteredSection.xsectCLS(ixIn).offsetQZ
                    chainagePosition.priority = 0
                    chainagePosition.actualMaxYValue = -10 ^ 30
                    localOffsetList.Add(chainagePosition)

                End If
            Next


        ElseIf isHeightDiff() Then
            Dim heightDiff As New List(Of clsfrmprofilePlotChainagePosition)
            ' In height-difference mode, either surface, both or neither can supply offsets, each
            ' limited to the text extents. With neither box ticked, the list stays empty.
            If newData.htDiff.chkOffsetsFirstSurface = "1" Then
                localsection = chainageData.surfaceData(surface1No).section
                For i = 1 To localsection.ptCount

                    If inBetweenWithTolerance(localsection.xsectCLS(i).offsetQZ, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then

                        chainagePosition = New clsfrmprofilePlotChainagePosition(newData.baseSettings.txtIDrawingID)
                        chainagePosition.actualChainage = localsection.xsectCLS(i).offsetQZ
                        chainagePosition.priority = 0
                        chainagePosition.actualMaxYValue = -10 ^ 30

                        heightDiff.Add(chainagePosition)
                    End If
                Next
            End If

            If newData.htDiff.chkOffsets2NDSurface = "1" Then
                localsection = chainageData.surfaceData(surface2No).section
                For i = 1 To localsection.ptCount

                    If inBetweenWithTolerance(localsection.xsectCLS(i).offsetQZ, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then

                        chainagePosition = New clsfrmprofilePlotChainagePosition(newData.baseSettings.txtIDrawingID)
                        chainagePosition.actualChainage = localsection.xsectCLS(i).offsetQZ
                        chainagePosition.priority = 0
                        chainagePosition.actualMaxYValue = -10 ^ 30
                        heightDiff.Add(chainagePosition)
                    End If
                Next
            End If

            'sort this list of chainagepositions
            heightDiff.Sort()
            'remove any with same chainage
            Dim tempChain As Double = -10 ^ 30

            ' After sorting, a position is dropped when it lies within 0.001 of the last one kept.
            ' For example, 2.0000, 2.0005 and 2.0020 keep 2.0000 and 2.0020, because the
            ' comparison is made against the kept value, not the previous one.
            For Each position In heightDiff
                If Math.Abs(position.actualChainage - tempChain) <= 0.001 Then

                Else
                    localOffsetList.Add(position)
                    tempChain = position.actualChainage
                End If
            Next

            'add to offsetlist if required.  currently only works on chainage offset.

        End If
        ' Each non-blank entry of flexAddTo names a dictionary fetched from the local settings.
        ' Positions are added to it only when their makeKey value is not already there, so an
        ' earlier entry for the same key wins.
        If returnOffsets Then
            If newData.addToOffsetList.flexAddTo.Count > 0 Then

                For Each strin As String In newData.addToOffsetList.flexAddTo
                    key = strin
                    If Trim(key) = "" Then
                    Else
                        Dim addCollection As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition) = localsettings.plotOffsetsSearchSortedDict(key, True)



                        For Each chainagePost As clsfrmprofilePlotChainagePosition In localOffsetList
                            key = chainagePost.makeKey()
                            If addCollection.ContainsKey(key) Then
                            Else
                                addCollection.Add(key, chainagePost)
                            End If


                        Next
                    End If
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds filteredSection from a copy of genericWorkingSection and sets filterApplied when a
    ''' filter runs. Sections with one point or none are left as the unfiltered copy.
    ''' </summary>
    Public Sub filtering(useCodes As Boolean)
        filterApplied = False
        filteredSection = New clsSection1
        genericWorkingSection.copyData(filteredSection, False, False)
        If filteredSection.ptCount <= 1 Then Exit Sub

        Dim xFallXsect As List(Of sectionTYPEQZ)
        If useCodes = False Then

            ' The section is passed ByRef, so applyFilter can replace filteredSection itself with
            ' a filter's result.
            applyFilter(filteredSection)
        Else
            filteredSection = New clsSection1
            genericWorkingSection.copyData(filteredSection, False, False)
            Dim xFallPlot As New clsfrmXsectPlotXfall1


            ' When codes are used, the height, distance, chord and grade filters are skipped.
            ' Instead, the cross-fall filter fills xFallXsect, and those points are added to the
            ' copied section.
            xFallPlot.xfallFiltering(filteredSection, newData, xFallXsect)


            filteredSection.addpoints(xFallXsect)

            Dim printit As Boolean = False
            printit = False
            If printit Then
                Dim mystrings As New List(Of String)
                mystrings.Add("surface " & newData.baseSettings.cboStandardSelection)
                mystrings.Add("Chainage " & localSettings.chainage)
                mystrings.Add("filtering   clsfrmxsectGeneric50  sub filtering")

                mystrings.Add("")
                For ix = 1 To genericWorkingSection.ptCount
                    mystrings.Add(ix & " " & myutilities.fPbFormat(genericWorkingSection.xsectCLS(ix).offsetQZ, 10, 3) & " " & myutilities.fPbFormat(genericWorkingSection.xsectCLS(ix).levelQZ, 10, 3) & " " &
                                  genericWorkingSection.xsectCLS(ix).desLabelQZ & " " & genericWorkingSection.xsectCLS(ix).Plot)
                Next
                mystrings.Add("")
                For ix = 1 To filteredSection.ptCount
                    mystrings.Add(ix & " " & myutilities.fPbFormat(filteredSection.xsectCLS(ix).offsetQZ, 10, 3) & " " & myutilities.fPbFormat(filteredSection.xsectCLS(ix).levelQZ, 10, 3) & " " & filteredSection.xsectCLS(ix).desLabelQZ & " " & filteredSection.xsectCLS(ix).Plot)
                Next
                Dim fillename As String = "c:\temp\filter.txt"
                IO.File.AppendAllLines(fillename, mystrings)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs the enabled filters in a fixed order: height difference, minimum distance, chord
    ''' offset, grade break. Each takes the previous result, so changing the order changes which
    ''' points survive. filterApplied becomes True if any filter runs, and the caller's section is
    ''' replaced.
    ''' </summary>
    Public Sub applyFilter(ByRef localSect As clsSection1)

        If newData.filter.chkHeightDifference = "1" Then
            Dim filterHt As New clsFilterHt
            ' All four filters share cboProcessing and differ only in their own threshold field.
            Dim sectionFiltered As clsSection1 = filterHt.filterByHt(localSect, newData.filter.cboProcessing, newData.filter.txtdHeightDifference)
            localSect = sectionFiltered
            filterApplied = True
        End If

        If newData.filter.chkMinDist = "1" Then
            Dim filterOffset As New clsFilterOffset

            Dim sectionFiltered As clsSection1 = filterOffset.filterByOffset(localSect, newData.filter.cboProcessing, newData.filter.txtdMinimumDistance)
            localSect = sectionFiltered
            filterApplied = True
        End If

        If newData.filter.chkChordOffset = "1" Then
            Dim filterChord As New clsfilterChord

            Dim sectionFiltered As clsSection1 = filterChord.filterByChord(localSect, newData.filter.cboProcessing, newData.filter.txtdChordOffset)
            localSect = sectionFiltered
            filterApplied = True
        End If

        If newData.filter.chkGradeBreak = "1" Then
            Dim filterGrade As New clsFilterGrade

            Dim sectionFiltered As clsSection1 = filterGrade.filterByGrade(localSect, newData.filter.cboProcessing, newData.filter.txtdGradeBreak)
            localSect = sectionFiltered
            filterApplied = True
        End If
    End Sub


    ''' <summary>
    ''' Draws the heading box and band frame for this section, or only a datum line when the grid is
    ''' off and bands are omitted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

        If profilePlotCodeFound(newData.baseSettings.optDataSource) Then Exit Sub


        'this is a broken up plot plan.  do not plot
        If basicSetting.data.chkEnableGrid <> "1" And basicSetting.data.chkOmitBands = "1" Then
            ' In this layout, only the datum line is drawn, across the plotted text extents, and
            ' no heading follows.
            Dim tempHead As New clsProfilePlotHeadingValues
            tempHead.cboLineWorkLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer

            tempHead.leftxoffset = localSettings.xleftDrawText.plotted
            tempHead.rightXOffset = localSettings.xrightDrawText.plotted
            tempHead.plotobjects = plotobjects
            drawDatumLine(tempHead)

            Exit Sub
        End If

        ' Sections not plotted in bands get no heading or frame.
        If plottedInBands = False Then Exit Sub
        Dim headings As New clsProfilePlotHeadingValues()

        With headings
            ' The default heading width is the class value, replaced below when a box length is
            ' set. For example, a box length of 40 with clearance 2 gives a width of 36.
            .headingWidth = headingWidth
            ' A box length set in Headings is the whole box, its clearances included.
            If globalSettings.headingsSetting.headingFrameLengthSet Then .headingWidth = globalSettings.headingsSetting.txtDHeadingBoxLength - 2 * headingCLearance

            .headingCLearance = headingCLearance
            .cboHeadingLayer = newData.baseSettings.cboHeadingLayer
            .cboHeadingStyle = newData.baseSettings.cboHeadingTextStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettingsProfile.maximumXValuePlotted
            ._lastPlotted = _lastPlotted

            ' Only band location 2 is flagged as a top section.
            If bandLocation = 2 Then
                .topSection = True
            End If

            .txtSHeadingLine1 = newData.baseSettings.txtsHeadingLine1
            .txtSHeadingLine2 = newData.baseSettings.txtsHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = newData.baseSettings.txtdHeadingHeight


            .cboLineWorkLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer

            .leftxoffset = localSettings.xleftDrawText.plotted
            .rightXOffset = localSettings.xrightDrawText.plotted
            ' The sample layer is set only when chkSampleLine is "1" and linework is on. Either
            ' condition failing leaves it blank.
            If globalSettings.formatData.chkSampleLine = "1" Then .cboSampleLayer = newData.baseSettings.cboLineLayer Else .cboSampleLayer = ""
            If PlotLineWork() = False Then .cboSampleLayer = ""

            ' The band frame lines come straight from the section data, and headings is then
            ' passed with row, column and top settings to drawHeadingAndFrame.
            .bandFrameLines = newData.bandLines
        End With

        'draw the heading
        drawHeadingAndFrame(headings, globalSettings.headingsSetting, localSettings.rowNum, localSettings.columnNum, globalSettings.topsettings)

    End Sub

End Class

' Option Compare Text makes every string comparison in this file case-insensitive, including the
' Select Case on group names and the "1"/"Y" flag checks. The file draws the text band and
' vertical frame for one cross-section or road-profile chainage. plotVerticalFrameAndTextSection
' gathers the offsets of the listed groups and can build a surface-difference section. It packs
' the settings into one clsOffsetPlotTransfer that the band plotter and plotonsurface both
' receive. plotonsurface turns tagged points into labels through the addbanddata variable names,
' and drawVerticals adds leader polylines. Both append to the shared labelsPlotting list and use
' the band's topLineY/bottomLineY and localSettings.
Option Compare Text

Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting, IXsectCollect
    'map settings are transfered to this table...
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        ' When the data source carries a profile plot code, only the profile annotations are drawn
        ' and all the band, label and vertical work below is skipped.
        If profilePlotCodeFound(newData.baseSettings.optDataSource) Then
            Me.plotProfileAnnotations(0, Nothing)
            Exit Sub
        End If
        ' plotVerticalFrameBand decides whether drawVerticals runs at the end. It is cleared when
        ' the plot is not in bands or when the band is too short for text.
        Dim plotVerticalFrameBand As Boolean = True
        Dim SectionIsZeroHeightAndOnlyFrameToPlot As Boolean = False
        If plottedInBands = False Then
            plotVerticalFrameBand = False
        End If

        ' Cross falls are drawn before the early exits below, so they still appear when the band
        ' is near zero height or no offset groups are listed.
        Me.plotCrossFalls()

        ' A band under 0.002 high has no room for text. Verticals are suppressed and the offsets
        ' band plot is skipped, but the surface label branches further down still run.
        If bandHeight < 0.002 Then
            plotVerticalFrameBand = False
            SectionIsZeroHeightAndOnlyFrameToPlot = True
        End If

        ' With no groups listed nothing more is drawn, not even the verticals.
        If newData.useOffsetList.flexUseFrom.Count = 0 Then Exit Sub
        Dim offsetstoplot As New List(Of clsfrmprofilePlotChainagePosition)
        'code adjust for extracted to one location in memory to avoid multiple access in loops
        Dim fornumberOfObjectsToPlot, fornumberOfOffsets As Integer
        fornumberOfObjectsToPlot = 0
        'limits the collecion size entered to one, as i start to limit the collecion to a offset/chaibnage if selected and add one gorup at a time....
        '2 options
        '1) use offset grid view initially to create sorted dictionaries
        'then select sorted dictionry with respective offsets....
        '2) in searching in loop for respective offsets if offsets picking then
        Dim groupOfDictOffsets As clsOffsetGroup
        If Me.isOffset Then
        End If
        If Me.isDesign Then
        End If

        If isBlank() Then

        End If

        If Me.isLayer Then
        End If
        If Me.isCode Then

        End If

        ' First pass only counts, so the list capacity can be set once. Each non-blank group adds
        ' its offset count plus one: groups of 4 and 6 offsets give a capacity of 12. A blank name
        ' adds nothing.
        For Each listIndex As String In newData.useOffsetList.flexUseFrom
            Select Case listIndex
                Case ""
                    'use zero as default
                Case Else
                    groupOfDictOffsets = localSettings.plotOffsetsSearchSortedDict(listIndex, 1)
                    fornumberOfObjectsToPlot += groupOfDictOffsets.offsetGroup.Count + 1
            End Select
        Next
        offsetstoplot.Capacity = fornumberOfObjectsToPlot
        'CURRENT IDEA.....save each dictionary in its own clsfrmChainageGroups collection
        'as clsOffsetGroup, then add the offsetGroup.cranky.plothcrankForBand(localSettings.plotOffsetsSearchSortedDict(-1))
        For Each listIndex As String In newData.useOffsetList.flexUseFrom
            Select Case listIndex
                Case ""
                    'use zero as default

                Case Else
                    groupOfDictOffsets = localSettings.plotOffsetsSearchSortedDict(listIndex, 1)
                    For Each pt In groupOfDictOffsets.offsetGroup
                        offsetstoplot.Add(pt.Value)
                    Next
            End Select
        Next
        ' Decimal places default to 3. A non-blank setting is parsed with Val, so text that does
        ' not start with a digit gives 0 decimals.
        Dim numofDec As Integer = 3
        If Trim(newData.baseSettings.cboFiguresDecimal) <> "" Then
            numofDec = Val(newData.baseSettings.cboFiguresDecimal)
        Else
            numofDec = 3
        End If
        Dim plotlabelsinfirstpoitn As Boolean = True
        '
        If labelsPlotting Is Nothing Then
            labelsPlotting = New List(Of clsMyObjectCollection)
        End If
        Dim labelcoll As New List(Of clsMyObjectCollection)
        Dim IDrawingID As Integer = newData.baseSettings.txtIDrawingID

        '
        'define a section for data to be plotted from...
        '
        Dim xsection As clsSection1 = genericWorkingSection
        Dim plotzzdifference As clsSection1 = Nothing
        ' Height-difference mode builds a new section whose levels are surface1 minus surface2,
        ' taken at the vertices of either surface where the other surface has a level. If either
        ' surface index is negative the whole routine returns, verticals included.
        If Me.isHeightDiff Then
            If (surface1No >= 0 And surface2No >= 0) = False Then Exit Sub
            Dim sect1 As clsSection1 = chainageData.surfaceData(surface1No).section
            Dim sect2 As clsSection1 = chainageData.surfaceData(surface2No).section
            plotzzdifference = New clsSection1
            Dim aList As New List(Of sectionTYPEQZ)
            Dim forntr, numoftr As Integer
            Dim sect1Level As Double
            Dim sect2Level As Double
            'bad examples of where can add level to sect1 if sect one is lower then the point is not plotted.....
            numoftr = sect1.ptCount
            ' sect2 is queried at each sect1 vertex, and the level it finds lands in sect1Level.
            ' Example: a sect1 vertex at level 10.2 over sect2 at 9.9 gives +0.3. Vertices where
            ' sect2 has no level are dropped.
            For forntr = 1 To numoftr
                If sect2.FindLevelOnSection(sect1.xsectCLS(forntr).offsetQZ, sect1Level, sect2Level) = True Then
                    Dim xx As New sectionTYPEQZ
                    sectCheck(154) = 1
                    xx.offsetQZ = sect1.xsectCLS(forntr).offsetQZ
                    xx.levelQZ = sect1.xsectCLS(forntr).levelQZ - sect1Level
                    xx.Plot = "Y"
                    aList.Add(xx)
                End If
            Next
            numoftr = sect2.ptCount
            ' From sect2's vertices the roles swap: sect1 is queried, and the difference is still
            ' written as sect1 minus sect2, so both passes share one sign.
            For forntr = 1 To numoftr
                If sect1.FindLevelOnSection(sect2.xsectCLS(forntr).offsetQZ, sect1Level, sect2Level) = True Then

                    Dim xx As New sectionTYPEQZ
                    sectCheck(155) = 1
                    xx.offsetQZ = sect2.xsectCLS(forntr).offsetQZ
                    xx.levelQZ = sect1Level - sect2.xsectCLS(forntr).levelQZ
                    xx.Plot = "Y"
                    aList.Add(xx)
                End If
            Next
            ' Sorting merges the two passes into one list ordered by sectionTYPEQZ's own
            ' comparison before the points are loaded.
            aList.Sort()
            plotzzdifference.addpoints(aList)
            ' Differences come out in metres. For CM or MM the stored levels are multiplied by 100
            ' or 1000 after loading, so 0.3 m becomes 30 or 300. Any other unit leaves them
            ' unchanged.
            Select Case UCase(newData.htDiff.cboUnits)
                Case "M" 'no write no conversion...
                Case "CM"
                    For forntr = 1 To plotzzdifference.ptCount
                        plotzzdifference.xsectCLS(forntr).levelQZ = plotzzdifference.xsectCLS(forntr).levelQZ * 100
                    Next
                Case "MM"
                    For forntr = 1 To plotzzdifference.ptCount
                        plotzzdifference.xsectCLS(forntr).levelQZ = plotzzdifference.xsectCLS(forntr).levelQZ * 1000
                    Next
                Case Else
            End Select
        End If

        ' Each of the three styles follows the same rule. The band-specific style is used when the
        ' label-style option is "1"; the general style is used otherwise, and also when the band
        ' style is missing.
        Dim plotStyle As clsPlotDrawAllItems
        If newData.labelStyles.chkApplyLabelStyle = "1" Then
            plotStyle = bandlabelstyle
        Else
            plotStyle = textStyle
        End If
        If plotStyle Is Nothing Then
            plotStyle = textStyle
        End If
        Dim leftJustifyStyle As clsPlotDrawAllItems
        If newData.labelStyles.chkApplyLabelStyle = "1" Then
            leftJustifyStyle = bandLeftLabelStyle
        Else
            leftJustifyStyle = leftTextStyle
        End If
        If leftJustifyStyle Is Nothing Then
            leftJustifyStyle = leftTextStyle
        End If
        Dim horizontolJustifyLine As clsPlotDrawAllItems
        If newData.labelStyles.chkApplyLabelStyle = "1" Then
            horizontolJustifyLine = bandLineOnlyStyle
        Else
            horizontolJustifyLine = lineOnlyStyle
        End If
        If horizontolJustifyLine Is Nothing Then
            horizontolJustifyLine = lineOnlyStyle
        End If
        ' This one transfer object goes to plotOffsetsBandUsingStyle and to every plotonsurface
        ' call. The surface label branches later replace its layerData.
        Dim setOffsetFrame As New clsOffsetPlotTransfer

        With setOffsetFrame
            .plotEngineType = plotEngineType
            .profileChainageOffset = profileChainageOffset
            .asection = xsection
            ' By default the plotted section and the interpolation section are both the working
            ' section. In height-difference mode both become the difference section, with absolute
            ' values optional.
            .htDiffInterpolation = xsection

            If isHeightDiff() Then
                .htDiffInterpolation = plotzzdifference
                .asection = plotzzdifference
                .isHeightDiff = True
                If newData.htDiff.chkAbsolute = "1" Then .takeAbsValues = True
            End If

            .optoffsetstouse = newData.masking.optPlotOptions
            .chkApplyLabelStyle = newData.labelStyles.chkApplyLabelStyle
            ' Only the first listed group name is passed on as the group to add to.
            If newData.useOffsetList.flexUseFrom.Count > 0 Then
                .cboAddToGroup = newData.useOffsetList.flexUseFrom.Item(0)
            Else
                .cboAddToGroup = ""
            End If
            .txtIDrawingID = newData.baseSettings.txtIDrawingID
            .txtdcrankdistance = newData.baseSettings.txtDCrankDistance
            .cboCrankSettings = newData.labelStyles.cboCrankSettings


            .txtSTextPrefix = newData.baseSettings.txtSTextprefix
            .txtSTextSuffix = newData.baseSettings.txtSTextSuffix
            .numdec = numofDec
            ' The design and existing sides of the section object point to the same working
            ' section. Ground coordinates are attached only when chainage data exists.
            .section = New clsSection2
            .section.design = xsection
            .section.existing = xsection
            If chainageData Is Nothing = False Then
                .section.gch = chainageData.coords
            End If
            .bandLines = newData.bandLines
            .localOffsetList = localOffsetList
            .interpolationIsMeaningful = allowInterpolation()

            .isOffsetsSelection = isOffset()

            If Me.basicSetting.data.chkOffsetsAbsolute = "1" Then
                .takeAbsValueOfOffsets = True
            Else
                .takeAbsValueOfOffsets = False
            End If

            .isCodes = isCode()

            .isDesign = isDesign()
            .isCSDSurface = isCSDSurface() AndAlso UseCodesFromSurface()
            .isLayer = isLayer()
            ' In layer mode layerData starts as the GUID surface data. The sections layer branch
            ' below labels from it, while the other label branches replace it.
            If isLayer() Then
                .layerData = GUIDSurface()
            End If
            .codeLookUp = codeLookUp

        End With

        ' A zero-height band skips only the offsets text band; surface labels are still considered
        ' below.
        If SectionIsZeroHeightAndOnlyFrameToPlot = False Then

            plotOffsetsBandUsingStyle("", topLineY, bottomLineY, labelsPlotting, basicSetting,
                                  globalSettings, localSettings, setOffsetFrame.txtIDrawingID, labelscache, leftJustifyStyle,
                                                                  horizontolJustifyLine, plotStyle, setOffsetFrame.txtdcrankdistance,
                                                                  setOffsetFrame.cboCrankSettings, offsetstoplot, setOffsetFrame)
        End If
        ' The surface label source depends on the engine. Road profiles label each entry of
        ' localOffsetList. Sections label either the layer data (layer mode) or each vertex of the
        ' working or difference section.
        Select Case plotEngineType
            Case modEnums.plotEngineType.roadprofile
                If newData.baseSettings.chkSurfaceLabels = "1" Then
                    If Trim(newData.labelStyles.cboSUrfaceLabelStyle) <> "" Then
                        If localOffsetList Is Nothing = False Then
                            'we basically have the 100 or more plotting objects..
                            'approximately 0.1 to 0.2 mill per level plotted (cost of crank point an label no label then) cost using 100-200 for a chainage
                            'cost to 0.1 to 0.2 seconds per chainage, will vary between each plot of section depending on numnber of survey point codes, codes frequently
                            ' then interpolation evertime they need processing......., say labels using running/fixed text function, bigger cost, probably most string operations
                            ' say 0.1 seconds per chainage, for intertwined labels say 200 to 0.2 seconds, cost for such would be severe...
                            'cost to plot, what could be plotted.....
                            ' cost of plotting far field section, per chainage variable.....
                            'using the fast run/fixed it should improve the speed.....
                            'list of taggedpoints, make member array...


                            Dim plotLabel As clsPlotDrawAllItems
                            Dim Xsect As clsSection1
                            Dim Ph As clsTagsIntersection
                            Dim coodinateCLS As clsProfileRoadDataVC
                            Dim usept As Boolean
                            ' The label style is looked up by name here. plotonsurface looks it up
                            ' again and returns without plotting if the name is not found.
                            plotLabel = modPublics.zdat.localPlotItems.getstyle(newData.labelStyles.cboSUrfaceLabelStyle)
                            Xsect = normalSurface.section
                            ' A fresh clsSectionWidth empties layerData, so taggedpts holds only
                            ' the points added in this loop.
                            setOffsetFrame.layerData = New clsSectionWidth

                            If setOffsetFrame.isDesign Then
                                ' In design mode levels come from the road's vertical curve data
                                ' instead of the plotted section.
                                coodinateCLS = bucketfindRoadData(Me.roadName)
                            End If
                            For Each pt In localOffsetList
                                If setOffsetFrame.isDesign Then
                                    ' In design mode only entries whose vcOrHorizontal is 0 are
                                    ' labelled; otherwise every entry is used.
                                    If pt.profileData.vcOrHorizontal = 0 Then
                                        usept = True
                                    Else
                                        usept = False
                                    End If
                                Else
                                    usept = True

                                End If
                                If usept = True Then

                                    Ph = New clsTagsIntersection
                                    Ph.tagclass = New clsTags
                                    setOffsetFrame.layerData.taggedpts.Add(Ph)
                                    With Ph
                                        ' On a profile the chainage is used as both chainage and
                                        ' offset, so plotonsurface places each label along the
                                        ' profile's horizontal axis at that chainage.
                                        .chainage = pt.actualChainage
                                        .alignmentname = localSettings.roadName
                                        .tagclass.objectType = ""
                                        .tagclass.layer = ""
                                        .isalignment = False
                                        If setOffsetFrame.isDesign Then
                                            ' Design levels come from the vertical curve at the
                                            ' chainage. Other levels are interpolated on the
                                            ' plotted section, which is the difference section in
                                            ' height-difference mode.
                                            coodinateCLS.vc.getLevel(pt.actualChainage, .level)

                                        Else


                                            setOffsetFrame.asection.FindLevelOnSection(pt.actualChainage, .level, Nothing)
                                        End If
                                        .offset = pt.actualChainage
                                        .plotstyle = plotLabel
                                        If setOffsetFrame.isDesign Then
                                            .tagclass.tagText = pt.profileData.typeList
                                        End If
                                        If plotEngineType = modEnums.plotEngineType.sections Then
                                            setOffsetFrame.section.computeXY(.offset, .xint, .yint)
                                        End If


                                    End With
                                End If
                            Next
                            plotonsurface("P-P1", topLineY, bottomLineY, labelsPlotting, basicSetting,
                                      globalSettings, localSettings, setOffsetFrame.txtIDrawingID, labelscache, leftJustifyStyle,
                                                                      horizontolJustifyLine, Nothing, setOffsetFrame.txtdcrankdistance,
                                                                      setOffsetFrame.cboCrankSettings, offsetstoplot, setOffsetFrame)

                        End If
                    End If
                End If
            Case modEnums.plotEngineType.sections
                ' Layer mode labels the tagged points of the layer data set from GUIDSurface, with
                ' no points built here.
                If isLayer() Then
                    If newData.baseSettings.chkSurfaceLabels = "1" Then
                        If Trim(newData.labelStyles.cboSUrfaceLabelStyle) <> "" Then
                            plotonsurface("LR-XB", topLineY, bottomLineY, labelsPlotting, basicSetting,
                                      globalSettings, localSettings, setOffsetFrame.txtIDrawingID, labelscache, leftJustifyStyle,
                                                                      horizontolJustifyLine, Nothing, setOffsetFrame.txtdcrankdistance,
                                                                      setOffsetFrame.cboCrankSettings, offsetstoplot, setOffsetFrame)
                        End If
                    End If
                Else
                    If newData.baseSettings.chkSurfaceLabels = "1" Then
                        If Trim(newData.labelStyles.cboSUrfaceLabelStyle) <> "" Then
                            If xsection Is Nothing = False Then
                                'we basically have the 100 or more plotting objects..
                                'approximately 0.1 to 0.2 mill per level plotted (cost of crank point an label no label then) cost using 100-200 for a chainage
                                'cost to 0.1 to 0.2 seconds per chainage, will vary between each plot of section depending on numnber of survey point codes, codes frequently
                                ' then interpolation evertime they need processing......., say labels using running/fixed text function, bigger cost, probably most string operations
                                ' say 0.1 seconds per chainage, for intertwined labels say 200 to 0.2 seconds, cost for such would be severe...
                                'cost to plot, what could be plotted.....
                                ' cost of plotting far field section, per chainage variable.....
                                'using the fast run/fixed it should improve the speed.....
                                'list of taggedpoints, make member array...
                                Dim plotLabel As clsPlotDrawAllItems
                                Dim Xsect As clsSection1
                                Dim Ph As clsTagsIntersection
                                plotLabel = modPublics.zdat.localPlotItems.getstyle(newData.labelStyles.cboSUrfaceLabelStyle)
                                Xsect = normalSurface.section
                                setOffsetFrame.layerData = New clsSectionWidth
                                ' In height-difference mode the vertices of the difference section
                                ' are labelled instead of the working section.
                                If setOffsetFrame.isHeightDiff Then xsection = plotzzdifference
                                For forpt As Integer = 1 To xsection.ptCount
                                    ' For design, code and CSD surfaces only vertices whose Plot
                                    ' flag converts to "1" are labelled. Difference points were
                                    ' all created with Plot "Y".
                                    If setOffsetFrame.isDesign Or setOffsetFrame.isCodes Or setOffsetFrame.isCSDSurface Then
                                        If yesToZeroOne(xsection.xsectCLS(forpt).Plot) <> "1" Then
                                            Continue For
                                        End If
                                    End If
                                    Dim levelOnSect, SecondLevel As Double
                                    ' A difference point is kept only where the normal surface has
                                    ' a level at its offset. That level becomes the label position
                                    ' further down.
                                    If setOffsetFrame.isHeightDiff Then
                                        If Xsect.FindLevelOnSection(xsection.xsectCLS(forpt).offsetQZ, levelOnSect, SecondLevel) = False Then

                                            Continue For
                                        End If

                                    End If
                                    Ph = New clsTagsIntersection
                                    Ph.tagclass = New clsTags
                                    setOffsetFrame.layerData.taggedpts.Add(Ph)
                                    With Ph
                                        ' Every tag takes the current section chainage, while
                                        ' offset, level and text come from the vertex.
                                        .chainage = localSettings.chainage
                                        .alignmentname = localSettings.roadName
                                        .tagclass.objectType = ""
                                        .tagclass.layer = ""
                                        .isalignment = False
                                        .level = xsection.xsectCLS(forpt).levelQZ
                                        .offset = xsection.xsectCLS(forpt).offsetQZ
                                        .plotstyle = plotLabel
                                        .tagclass.tagText = xsection.xsectCLS(forpt).desLabelQZ

                                        If plotEngineType = modEnums.plotEngineType.sections Then
                                            setOffsetFrame.section.computeXY(.offset, .xint, .yint)
                                        End If
                                        ' The label sits on the surface level and carries the
                                        ' difference separately. Example: a difference of 0.3 over
                                        ' a surface at 9.9 gives level 9.9 and htDiff 0.3, in the
                                        ' chosen units.
                                        If setOffsetFrame.isHeightDiff Then
                                            .htDiff = xsection.xsectCLS(forpt).levelQZ

                                            .level = levelOnSect

                                        End If
                                    End With
                                    ' loop for each points data.....
                                Next
                                plotonsurface("P-P2", topLineY, bottomLineY, labelsPlotting, basicSetting,
                                          globalSettings, localSettings, setOffsetFrame.txtIDrawingID, labelscache, leftJustifyStyle,
                                                                          horizontolJustifyLine, Nothing, setOffsetFrame.txtdcrankdistance,
                                                                          setOffsetFrame.cboCrankSettings, offsetstoplot, setOffsetFrame)
                            End If
                        End If
                    End If
                End If
        End Select

        ' Verticals are drawn only when plotting in bands and the band has height.
        If plotVerticalFrameBand Then
            drawVerticals()

        End If

    End Sub

    ''' <summary>
    ''' Plots one label per tagged point in settings.layerData that has a real level and lies
    ''' between the left and right draw lines. The textstyle argument is replaced by the surface
    ''' label style looked up by name, and nothing is plotted if that lookup fails.
    ''' </summary>
    Public Sub plotonsurface(ByVal plotTypeIdentifier As String, ByVal topLineY As Double, ByVal bottomlineY As Double,
                              ByRef labelsplotting As List(Of clsMyObjectCollection), ByVal basicSetting As clsfrmProfBasics,
                              ByVal globalSettings As clsXsectGlobals1, ByVal localSettings As clsXsectLocal2,
                              ByVal txtIdrawingID As Integer, ByVal labelscache As clsAutocadEntities, ByVal leftTextStyle As clsPlotDrawAllItems,
                              ByVal lineOnlyStyle As clsPlotDrawAllItems, ByVal textstyle As clsPlotDrawAllItems, ByVal crankdist As Double,
                              ByVal crankOptions As String, ByVal plotOffsetList As List(Of clsfrmprofilePlotChainagePosition),
                              ByVal settings As clsOffsetPlotTransfer)

        Dim IDrawingID As Integer = txtIdrawingID
        Dim plotsettings As New RoadsDrainsCommunicator.clsPlotSettings99
        '

        plotsettings.ignoreDelete = False
        ' Layout scales are the inverse of the global scales. The band middle is the average of
        ' top and bottom: a top of 120 and a bottom of 100 give 110.
        plotsettings.layoutXScale = 1 / globalSettings.scalex
        plotsettings.layoutYScale = 1 / globalSettings.scaley
        plotsettings.layoutBandBottom = bottomlineY
        plotsettings.layoutBandTop = topLineY
        plotsettings.layoutBandMid = (bottomlineY + topLineY) * 0.5
        ' One key object is reused for every point. Offset, chainage, handle and style ID are
        ' overwritten before makestring; the fields set here stay the same throughout.
        Dim keyname As New clsPlotLayers21ItemKey
        keyname.chainage = localSettings.chainage
        keyname.entityHandle = "C"
        keyname.rowID = txtIdrawingID
        keyname.pageNumber = localSettings.pageNum
        keyname.profileNumber = localSettings.profileNumber
        keyname.roadPlotID = localSettings.roadPlotID
        textstyle = modPublics.zdat.localPlotItems.getstyle(newData.labelStyles.cboSUrfaceLabelStyle)
        If textstyle Is Nothing = True Then Exit Sub
        For Each pt In settings.layerData.taggedpts


            ' Levels at or below -1e29 mark a point with no level and are skipped.
            If pt.level > -1.0E+29 Then
                ' Points outside the left and right draw lines, allowing 0.001 of tolerance, are
                ' not labelled.
                If inBetweenWithTolerance(pt.offset, localSettings.xleftDrawLines.world, localSettings.xrightdrawlines.world, 0.001) Then
                    ' The label x comes from the offset against profileChainageOffset at scalex.
                    ' The y comes from the level against the datum level and top line position at
                    ' scaley.
                    Dim levelBase As Double = plotmm(pt.offset, 0.0#, profileChainageOffset, globalSettings.scalex)
                    Dim ypos As Double = plotmm(pt.level, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                    Dim liness As New clsfrmprofilePlotChainagePosition(newData.baseSettings.txtIDrawingID)
                    ' addbanddata lists the point's values under fixed variable names. Each is
                    ' then pushed into the style as a string ("S") or as a number parsed with Val
                    ' ("D").
                    addbanddata(liness.toplot, pt)
                    'adddata to the sttyle.....
                    textstyle.clearData()
                    For forPts As Integer = 0 To liness.toplot.Count - 1
                        Dim alab As clsTextAndSet = liness.toplot.Item(forPts)
                        Select Case alab.dType
                            Case "S"
                                textstyle.addToPlotVarString((alab.settingName), (alab.text))

                            Case "D"
                                textstyle.addToPlotVarDouble(alab.settingName, Val(alab.text))
                        End Select
                    Next
                    Dim labelcoll As New List(Of clsMyObjectCollection)
                    keyname.offset = pt.offset
                    keyname.chainage = pt.chainage
                    keyname.entityHandle = pt.tagclass.objectHandle
                    ' A blank entity handle is replaced by "X" so the plotted key always carries a
                    ' handle.
                    If Trim(keyname.entityHandle) = "" Then
                        keyname.entityHandle = "X"
                    End If
                    keyname.plotStyleID = textstyle.internalID
                    Dim klen As String = keyname.makestring()
                    textstyle.plot(plotTypeIdentifier, labelcoll, False, IDrawingID, levelBase, ypos, True, 0.0#, klen, 1.0#, -1, Nothing, labelscache,
                                            False, plotsettings, Nothing)
                    ' The new label objects join the shared labels list that the caller passed by
                    ' reference.
                    labelsplotting.AddRange(labelcoll)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the chainage, original and cranked positions and maximum Y of an existing entry into
    ''' a new entry, then appends it. Other fields keep the values the constructor gives them.
    ''' </summary>
    Public Sub addCloneItem(ByVal offsetstoplotForCombining As List(Of clsfrmprofilePlotChainagePosition),
                            ByVal existingoffset As clsfrmprofilePlotChainagePosition)
        Dim offsetstoplot As New clsfrmprofilePlotChainagePosition(newData.baseSettings.txtIDrawingID)
        With offsetstoplot
            .actualChainage = existingoffset.actualChainage

            .originalScaledPosition = existingoffset.originalScaledPosition
            .crankedScalePosition = existingoffset.crankedScalePosition

            .maximumScaledYValue = existingoffset.maximumScaledYValue
        End With
        offsetstoplotForCombining.Add(offsetstoplot)
    End Sub
    ''' <summary>
    ''' Returns True when no entry lies within 0.001 of newoffset. Example: an entry at 12.000 and a
    ''' new offset of 12.0005 gives False.
    ''' </summary>
    Public Function noOffsets(ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition), ByVal newoffset As Double)
        For Each pt In offsetstoplot
            If Math.Abs(pt.actualChainage - newoffset) < 0.001 Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Draws a straight vertical from the bottom to the top of the band at the cranked x of each
    ''' entry not yet marked plotted. The lines go to plotobjects rather than the labels list.
    ''' </summary>
    Public Sub drawVerticals(ByVal offsetstoplot As List(Of clsfrmprofilePlotChainagePosition))


        Dim vertline As clsAutocadLine
        For Each point In offsetstoplot
            If point.plotted = False Then

                vertline = New clsAutocadLine
                'add get offset
                vertline.x1 = point.crankedScalePosition

                vertline.x2 = vertline.x1
                vertline.y1 = bottomLineY
                vertline.y2 = topLineY
                vertline.lineLayer = basicSetting.data.cboBasicLineWorkLayer
                plotobjects.linesADD(vertline)
            End If 'If point.plotted = False Then


        Next

    End Sub
    ''' <summary>
    ''' Draws a leader polyline for each entry of the group returned for a blank name. With
    ''' bandLocation 2 the leaders run downward from the bottom line, but only after firstPlotted is
    ''' set and the down-leader option is "1". Otherwise they run upward from the top line once
    ''' lastPlotted is set.
    ''' </summary>
    Public Sub drawVerticals()
        Dim vertline As clsAutocadPolyLine
        Dim plotdownDash As Boolean = False

        If bandLocation = 2 Then
            If firstPlotted = False Then Exit Sub
            If IsNothing(globalSettings) = False Then
                If IsNothing(globalSettings.topsettings) = False Then
                    If globalSettings.topsettings.chkDrawDownLeaders = "1" Then
                        plotdownDash = True
                    End If
                End If
            End If
        Else
            If lastPlotted = False Then Exit Sub
        End If

        Dim plotYPosX As Double
        Dim offsetList As clsOffsetGroup

        offsetList = localSettings.plotOffsetsSearchSortedDict("", 0)
        If IsNothing(labelsPlotting) Then
            labelsPlotting = New List(Of clsMyObjectCollection)
        End If
        Dim plotGroup As List(Of clsMyObjectCollection)

        Dim keyname As New clsPlotLayers21ItemKey
        keyname.chainage = localSettings.chainage
        keyname.entityHandle = "L"
        keyname.rowID = newData.baseSettings.txtIDrawingID
        keyname.pageNumber = localSettings.pageNum
        keyname.profileNumber = localSettings.profileNumber
        keyname.roadPlotID = localSettings.roadPlotID
        For Each objectToplot In offsetList.offsetGroup
            ' Entries whose maximum Y is at or below the -1e29 sentinel have no level and get no
            ' leader.
            If objectToplot.Value.actualMaxYValue > -1.0E+29 Then
                If bandLocation = 2 Then
                    If plotdownDash = True Then
                        ' Each cranking distance is raised to at least 0.001 and then measured
                        ' below the bottom line. With a bottom of 100 and distances 2 and 5, the
                        ' polyline passes 100, 98 and 95, then drops to the entry's level
                        ' position.
                        Dim maxYValue As Double = bottomLineY - Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                        Dim minYValue As Double = bottomLineY - Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)
                        plotYPosX = plotmm(objectToplot.Value.actualChainage, 0.0#, profileChainageOffset, globalSettings.scalex)

                        keyname.offset = objectToplot.Value.actualChainage
                        ' The XData key for a downward leader ends with "T"; the upward key at 578
                        ' has none, which tells the two kinds apart.
                        Dim klen As String = "LR-XB|" & newData.baseSettings.txtIDrawingID & "|" & keyname.makestring() & "||T"
                        vertline = New clsAutocadPolyLine
                        vertline.addNextPoint(plotYPosX, Me.bottomLineY)
                        vertline.addNextPoint(plotYPosX, maxYValue)
                        vertline.addNextPoint(plotYPosX, minYValue)
                        vertline.addNextPoint(plotYPosX, plotmm(objectToplot.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                        vertline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                        Dim theState As New clsMyObjectCollection
                        theState.updatePolyLines = True
                        theState.polylines.Add(vertline)
                        theState.setOutXData = klen
                        plotGroup = New List(Of clsMyObjectCollection)
                        plotGroup.Add(theState)
                        labelsPlotting.Add(theState)
                        ' Each leader is added to the shared labels list and registered with the
                        ' group's cranking at its x position.
                        offsetList.cranking.addPlotGroup(plotYPosX, plotGroup, False, 1)
                        'CURRENTLY NOT PLOTTING THE CRANKS ONS ECTIONS, AS ONLY PLOT IS THE CLOSED POLYLINE FRAME
                    End If

                Else
                    ' Above the band the distances are added to the top line. With a top of 120
                    ' and distances 2 and 5, the polyline passes 120, 122 and 125, then goes to
                    ' the level position.
                    Dim maxYValue As Double = topLineY + Math.Max(0.001, basicSetting.data.txtDCrankingDistance1)
                    Dim minYValue As Double = topLineY + Math.Max(0.001, basicSetting.data.txtdCrankingDistance2)
                    plotYPosX = plotmm(objectToplot.Value.actualChainage, 0.0#, profileChainageOffset, globalSettings.scalex)

                    keyname.offset = objectToplot.Value.actualChainage
                    Dim klen As String = "LR-XB|" & newData.baseSettings.txtIDrawingID & "|" & keyname.makestring() & "||"
                    vertline = New clsAutocadPolyLine
                    vertline.addNextPoint(plotYPosX, Me.topLineY)
                    vertline.addNextPoint(plotYPosX, maxYValue)
                    vertline.addNextPoint(plotYPosX, minYValue)
                    vertline.addNextPoint(plotYPosX, plotmm(objectToplot.Value.actualMaxYValue, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley))
                    vertline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer
                    Dim theState As New clsMyObjectCollection
                    theState.updatePolyLines = True
                    theState.polylines.Add(vertline)
                    theState.setOutXData = klen
                    plotGroup = New List(Of clsMyObjectCollection)
                    plotGroup.Add(theState)
                    labelsPlotting.Add(theState)
                    offsetList.cranking.addPlotGroup(plotYPosX, plotGroup, False, 1)
                End If
            End If

        Next 'For Each objectToplot In offsetList.offsetGroup
    End Sub
    ''' <summary>
    ''' Pushes the eleven label variables straight into a style, using the same names as the list
    ''' overload that plotonsurface reads.
    ''' </summary>
    Public Sub addbanddata(ByVal bandlabelstyle As clsPlotDrawAllItems, ByVal data As clsTagsIntersection)

        With bandlabelstyle
            .addToPlotVarDouble("plotlayAlignCh-1", data.chainage)
            .addToPlotVarDouble("plotlayOffset-2", data.offset)
            .addToPlotVarDouble("plotlayLevel-3", data.level)
            .addToPlotVarDouble("plotlayX-4", data.xint)
            .addToPlotVarDouble("plotlayY-5", data.yint)
            .addToPlotVarString("plotlayTagName-6", data.tagclass.tagText)
            .addToPlotVarString("plotlayAlignName-7", data.alignmentname)
            .addToPlotVarString("plotlayLayerName-8", data.tagclass.layer)
            .addToPlotVarString("plotlayENtityName-9", data.tagclass.objectType)
            .addToPlotVarString("plotlayHtDiff-10", data.htDiff)
            .addToPlotVarString("plBlank", "")

        End With

    End Sub
    ''' <summary>
    ''' Builds the same eleven variables as name/value entries. The "D" or "S" tag on each decides
    ''' whether plotonsurface adds it as a number or as a string, so names and tags must match the
    ''' label styles that use them.
    ''' </summary>
    Public Sub addbanddata(ByVal toplot As List(Of clsTextAndSet), ByVal tagdata As clsTagsIntersection)
        Dim alabel As New clsTextAndSet(tagdata.chainage, "plotlayAlignCh-1", "D")
        toplot.Add(alabel)
        Dim offsetlabel As New clsTextAndSet(tagdata.offset, "plotlayOffset-2", "D")
        toplot.Add(offsetlabel)
        Dim levellabel As New clsTextAndSet(tagdata.level, "plotlayLevel-3", "D")
        toplot.Add(levellabel)
        Dim xlabel As New clsTextAndSet(tagdata.xint, "plotlayX-4", "D")
        toplot.Add(xlabel)
        Dim ylabel As New clsTextAndSet(tagdata.yint, "plotlayY-5", "D")
        toplot.Add(ylabel)
        Dim tagname As New clsTextAndSet(tagdata.tagclass.tagText, "plotlayTagName-6", "S")
        toplot.Add(tagname)
        Dim alignmentname As New clsTextAndSet(tagdata.alignmentname, "plotlayAlignName-7", "S")
        toplot.Add(alignmentname)
        Dim layername As New clsTextAndSet(tagdata.tagclass.layer, "plotlayLayerName-8", "S")
        toplot.Add(layername)
        Dim entity As New clsTextAndSet(tagdata.tagclass.objectType, "plotlayENtityName-9", "S")
        toplot.Add(entity)
        Dim htdiffAlabel As New clsTextAndSet(tagdata.htDiff, "plotlayHtDiff-10", "D")
        toplot.Add(htdiffAlabel)

        Dim blanklabel As New clsTextAndSet("", "plBlank", "S")
        toplot.Add(blanklabel)
    End Sub

End Class

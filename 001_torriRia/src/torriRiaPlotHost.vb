Option Compare Text

''' <summary>
''' The host form of the plotting screens: it handles the events frmRoadProfilePlotting,
''' frmProfMainForm and frmXsectPlotMain raise for their host, and draws the screen's band list
''' into the drawing through the section plotting class (clsxsectplotNewSection0) and the entity
''' writer (clsAutocadEntities).
''' </summary>
Public Class clsPlotScreenHost
    Private WithEvents roadForm As frmRoadProfilePlotting
    Private WithEvents driveForm As frmProfMainForm
    Private WithEvents xsectForm As frmXsectPlotMain
    ' The keys each road's last section plot drew, by the job, the road and the layout (blank for model space).
    Private Shared ReadOnly sectionKeys As New Dictionary(Of String, List(Of String))

    Public Sub New(form As frmRoadProfilePlotting)
        roadForm = form
    End Sub
    Public Sub New(form As frmProfMainForm)
        driveForm = form
    End Sub
    Public Sub New(form As frmXsectPlotMain)
        xsectForm = form
    End Sub

    ''' <summary>
    ''' A band adds to its drawing lists each time it draws, so each plot draws a fresh copy of
    ''' every band, made from its saved string (a plan viewport band's copy keeps the band's viewport,
    ''' so a later plot to the layout updates the viewport it made). Every copy is given the sheet's classes, then
    ''' draws itself into one plotting list, which write puts into the drawing.
    ''' </summary>
    Public Shared Function plot(plotItems As clsMultiPlottingInputData, roadName As String, engine As modEnums.plotEngineType, layoutName As String) As Integer
        Dim format As String = If(engine = modEnums.plotEngineType.sections, zdat.plotFormatSections, zdat.plotFormatProfiles)
        Dim bands As New clsMultiPlottingInputData(-1, roadName) With {.mode = plotItems.mode, .pagesetting = plotItems.pagesetting}
        For Each band As IMultiPlotting In plotItems.plotProfiles
            Dim copy As IMultiPlotting = profilePlotClassFactory(band.FID, format)
            If copy Is Nothing Then copy = band Else copy.breakString(band.makeString)
            copy.CurrentUsage = band.CurrentUsage
            If TypeOf band Is clsProfileViewport40 Then CType(copy, clsProfileViewport40).viewportData = CType(band, clsProfileViewport40).viewportData
            bands.plotProfiles.Add(copy)
        Next
        plotItems = bands
        Dim sheet As New clsxsectplotNewSection0
        sheet.roadname = roadName
        sheet.plotItems = plotItems
        sheet.basicSetting = TryCast(plotItems.returnFirstInstance("ProfileBaseSettings"), clsfrmProfBasics)
        sheet.section = New clsSection2
        sheet.globalSettings = New clsXsectGlobals1
        sheet.globalSettings.plotType = engine
        sheet.localSettings = New clsXsectLocal2(format)
        For Each band As IMultiPlotting In plotItems.plotProfiles
            band.passInSectionClasses(sheet.basicSetting, sheet.section, sheet.globalSettings, sheet.localSettings, Nothing)
        Next
        Dim vc As clsVCCopy = roadProfile(roadName, If(engine = modEnums.plotEngineType.driveway, "DriveWays\", "Roads\"))
        If engine <> modEnums.plotEngineType.sections Then plotProfileBands(plotItems, sheet.basicSetting, vc, sheet.globalSettings, sheet.localSettings, roadName)
        Dim plotting As New List(Of clsMyObjectCollection)
        sheet.plotToCurrentDrawing(plotting, True, New clsFrmOriginAdjustments, -1, engine, New List(Of String))
        Return write(plotting, layoutName)
    End Function

    ''' <summary>
    ''' The writer first scans the drawing, so the set-out entities of an earlier plot are replaced
    ''' (reused under their keys), and writes the list to model space, or to the named layout (made when missing) when
    ''' layoutName is not blank. The groups drawn under the keys erased (but the blank one, which
    ''' every entity's blank tag joins) are erased first. Returns the number of entity groups written.
    ''' </summary>
    Private Shared Function write(plotting As List(Of clsMyObjectCollection), layoutName As String, Optional erased As List(Of String) = Nothing) As Integer
        Dim writer As New clsAutocadEntities
        If Trim(layoutName) <> "" Then
            clsACW.createNetLayout(layoutName)
            writer.useCurrentPaperSpace = True
            writer.layOutName = layoutName
        End If
        writer.scanDrawing()
        If erased IsNot Nothing Then writer.deleteKey(writer.returnEntitiesDictBucket.Where(Function(b) b.Key <> "" And erased.Contains(b.Key)).ToDictionary(Function(b) b.Key, Function(b) b.Value))
        writer.drawSetOutObjects(plotting)
        Return plotting.Count
    End Function

    ''' <summary>
    ''' The road's design profile in the job: the IP string clsVCCopy.makeString writes, kept in
    ''' Roads\road\Design.VC.Txt (the road designs hand the library no profile file of their own
    ''' here); a driveway's is kept the same way in DriveWays\driveway\Design.VC.Txt. Nothing when
    ''' the road has none.
    ''' </summary>
    Public Shared Function roadProfile(roadName As String, Optional folder As String = "Roads\") As clsVCCopy
        Dim file As String = pbFixed(zdat.filePaths.datafolder) & folder & roadName & "\Design.VC.Txt"
        If Not PBFileExists(file) Then Return Nothing
        Dim vc As New clsVCCopy
        vc.breakString(IO.File.ReadAllText(file).Trim)
        Return vc
    End Function

    ''' <summary>
    ''' The road's data the cross-section screen reads (its chainage lists and profile sheets): the
    ''' design profile, and a section at its first and last chainage, with those clsVCCopy.addVCToList
    ''' adds at each curve, or at the stations of the named chainage list when the road has an
    ''' alignment, in chainage order, each at the profile's level and placed on the alignment. With a
    ''' half width each section gets its plot width, a design line at the profile's level across it
    ''' and its existing ground from the first surface of the job (zdat.mysurface) under the road.
    ''' </summary>
    Public Shared Function roadData(roadName As String, Optional chainageList As String = "", Optional halfWidth As Double = 0) As clsProfileRoadDataVC
        Dim road As New clsProfileRoadDataVC
        road.roadname = roadName
        Dim vc As clsVCCopy = roadProfile(roadName)
        If vc Is Nothing OrElse vc.getNumIps < 2 Then Return road
        road.vc = vc
        Dim al As Integer = myalign.findAlignment(roadName)
        Dim listed As Boolean = al > 0 And Trim(chainageList) <> ""
        Dim chainages As New List(Of Double) From {vc.firstChainageValue, vc.lastChainageValue}
        If listed Then
            Dim list As New clsChainageKeyList1(chainageList, pbFixed(pbFixed(zdat.filePaths.datafolder) & "roads\" & roadName) & chainageList & ".chmanage", vc, roadName, Nothing, False)
            list.read()
            list.createChainageList()
            chainages = list.returnChainages()
        End If
        Dim sections As New List(Of clsSection2)
        For Each ch As Double In chainages
            Dim section As New clsSection2
            section.gch.chainage = ch
            sections.Add(section)
        Next
        If Not listed Then vc.addVCToList(sections)
        sections.Sort()
        If al > 0 Then myalign.addCoords(sections, roadName)
        For Each section As clsSection2 In sections
            vc.getLevel(section.gch.chainage, section.designVCLevel)
            If halfWidth > 0 Then
                section.sectionPlotWidth = New clsSectionWidth
                section.sectionPlotWidth.plotLim(1) = -halfWidth
                section.sectionPlotWidth.plotLim(3) = halfWidth
                For Each offset As Double In {-halfWidth, 0, halfWidth}
                    Dim pt As New sectionTYPEQZ
                    pt.offsetQZ = offset
                    pt.levelQZ = section.designVCLevel
                    pt.Plot = "Y"
                    section.design.addPoint(pt)
                Next
            End If
            road.RD.SL.Add(section)
        Next
        If halfWidth <= 0 Or al <= 0 Then Return road
        Dim widths As New List(Of IComputeRoadCoords) From {Nothing}
        road.RD.computeCoords(widths, -halfWidth, halfWidth, False)
        For surface As Integer = 1 To zdat.mysurface.count
            zdat.chainageData_Sections.computeNSCrossSectionForFromSurface(widths, surface, "", Nothing, False)
            If CType(widths(1), clsSectionWidth).section.ptCount > 1 AndAlso CType(widths(1), clsSectionWidth).section.xsectCLS(1).desLabelQZ <> "NoData" Then Exit For
        Next
        For i As Integer = 1 To road.RD.UboundSL
            If CType(widths(i), clsSectionWidth).section IsNot Nothing Then road.RD.SL(i).existing = CType(widths(i), clsSectionWidth).section
        Next
        Return road
    End Function

    ''' <summary>
    ''' The cross-section sheets, as the section classes lay them out: the road's sections at the
    ''' stations of the page's chainage list (roadData, as wide as the section widths' minimum line
    ''' widths, at least 10 m each side) go into the chainage cache through addSectionChainages with
    ''' the bands' collected data; each station gets a sheet (clsxsectplotNewSection0) with its own
    ''' copy of the bands, each band its chainage's data and surface numbers, stacked from 0 in list
    ''' order; the sheet computes its offsets, datum and highest value, goes into the column
    ''' (clsXsectColumn3.addsection) and plots. The list is written as plot writes it.
    ''' A column holds the sections that fit the sheet's height (Basic Settings' default height less
    ''' its top and bottom margins); the columns stand a section width and the column spacing apart
    ''' across the sheet's width, and each further sheet a sheet's width to the right. A section plots
    ''' its offset 0 at x 0, where the section classes centre a label; its xoffset, half a section
    ''' width past the column's, puts its left edge at the column's edge. pages gets each
    ''' station (as the station lists show it) with its sheet. With the page setting's start and end
    ''' applied only the stations between them are plotted; in One Page mode only the sheet pageNo, or
    ''' the sheet holding the chosen station, which then becomes pageNo: what earlier plots drew of
    ''' the other sheets is erased. The plot replaces the road's plot before in the same place: what
    ''' that drew and this one does not is erased too.
    ''' </summary>
    Public Shared Function plotSections(plotItems As clsMultiPlottingInputData, roadName As String, layoutName As String, Optional pages As Dictionary(Of String, Integer) = Nothing) As Integer
        ' A copy: the sheets rewrite the settings they are given (a datum of Lowest Value becomes Lowest Point).
        Dim basic As New clsfrmProfBasics
        basic.breakString(plotItems.returnFirstInstance("ProfileBaseSettings").makeString)
        Dim widthBand As clsFrmXsectPlotWidths2 = TryCast(plotItems.returnFirstInstance("sectionPlotWidths2"), clsFrmXsectPlotWidths2)
        Dim halfWidth As Double = 10
        If widthBand IsNot Nothing Then halfWidth = Math.Max(halfWidth, Math.Max(widthBand.data.txtdminleftlines, widthBand.data.txtdMinRightLines))
        Dim road As clsProfileRoadDataVC = roadData(roadName, plotItems.pagesetting.cboChainageList, halfWidth)
        Dim common As New clsFrmProfilePlotCommonData
        common.passInBasicSettings(basic)
        common.maximumXValuePlotted = 2 * halfWidth / common.xScale
        Dim globals As New clsXsectGlobals1
        globals.plotType = modEnums.plotEngineType.sections
        globals.scalex = common.xScale
        globals.scaley = common.yScale
        globals.dataHolder = New clsDataHolderForPlotting
        globals.formatData = New clsfrmxsectplotFormat24Data
        globals.headingsSetting = TryCast(plotItems.returnFirstInstance("sectionPlotHeadings9"), clsfrmxsectplotHeadings9)
        If globals.headingsSetting Is Nothing Then globals.headingsSetting = New clsfrmxsectplotHeadings9
        If globals.headingsSetting.formatData Is Nothing Then globals.headingsSetting.formatData = globals.formatData
        If zdat.editItemCounter Is Nothing Then zdat.editItemCounter = New clsEditItemCounter
        Dim collected As New List(Of IXsectCollect)
        Dim surfaces As New Dictionary(Of String, String)
        For Each band As IMultiPlotting In plotItems.plotProfiles
            band.addSUrfaceToList(surfaces)
            Dim generic As clsfrmXsectGeneric50 = TryCast(band, clsfrmXsectGeneric50)
            If generic IsNot Nothing Then
                generic.newData.dLayers.bandGUID = generic.GUID
                generic.newData.dSUrface.bandGUID = generic.GUID
                generic.newData.dRoadIndex.bandGUID = generic.GUID
            End If
            band.addXsectData(collected)
        Next
        Dim plotting As New List(Of clsMyObjectCollection)
        If road.RD.UboundSL > 0 Then zdat.chainageData_Sections.addSectionChainages(roadName, surfaces.Keys.ToList, road.RD, collected)
        Dim geometry As clsUniversalDataChainage0 = zdat.chainageData_Sections.returnChainageGeometry(roadName)
        Dim column As New clsXsectColumn3(basic, globals)
        If pages Is Nothing Then pages = New Dictionary(Of String, Integer)
        Dim page As Integer = 1
        Dim columnNo As Integer = 1
        Dim columnWidth As Double = common.maximumXValuePlotted + basic.data.txtDColumnSpacing
        Dim columnsOnSheet As Integer = Math.Max(1, Int((basic.data.txtDDefaultWidth - basic.data.txtDLeftMargin - basic.data.txtDRightMargin + basic.data.txtDColumnSpacing) / columnWidth))
        globals.highYFromTitleBlock = basic.data.txtDDefaultHeight - basic.data.txtDTopMargin - basic.data.txtDBottomMargin
        Dim sheets As New List(Of clsxsectplotNewSection0)
        For i As Integer = 1 To road.RD.UboundSL
            Dim ch As Double = road.RD.SL(i).gch.chainage
            If plotItems.pagesetting.chkApplyStartEnd = "1" AndAlso (ch < plotItems.pagesetting.startCh - 0.0005 Or ch > plotItems.pagesetting.endCh + 0.0005) Then Continue For
            Dim sheet As New clsxsectplotNewSection0
            sheet.roadname = roadName
            sheet.uniqueDrivewayID = i
            sheet.section = road.RD.SL(i)
            sheet.chainage = sheet.section.gch.chainage
            sheet.basicSetting = basic
            sheet.globalSettings = globals
            sheet.localSettings = New clsXsectLocal2(zdat.plotFormatSections)
            With sheet.localSettings
                .chainage = sheet.chainage
                .roadName = roadName
                .rowNum = i
                .columnNum = 1
                .xleftDrawText.world = -halfWidth
                .xleftDrawText.plotted = -common.maximumXValuePlotted / 2
                .xrightDrawText.world = halfWidth
                .xrightDrawText.plotted = common.maximumXValuePlotted / 2
                .xleftDrawLines.world = -halfWidth
                .xleftDrawLines.plotted = -common.maximumXValuePlotted / 2
                .xrightdrawlines.world = halfWidth
                .xrightdrawlines.plotted = common.maximumXValuePlotted / 2
            End With
            sheet.plotItems = New clsMultiPlottingInputData(plotItems.mode, roadName)
            Dim y As Double = 0
            For Each band As IMultiPlotting In plotItems.plotProfiles
                Dim copy As IMultiPlotting = profilePlotClassFactory(band.FID, zdat.plotFormatSections)
                copy.breakString(band.makeString)
                copy.passInSectionClasses(basic, sheet.section, globals, sheet.localSettings, Nothing)
                copy.setCommonSettings(common)
                Dim generic As clsfrmXsectGeneric50 = TryCast(copy, clsfrmXsectGeneric50)
                If generic IsNot Nothing Then
                    generic.roadName = roadName
                    generic.plotEngineType = modEnums.plotEngineType.sections
                    generic.chainageData = geometry.chainageData(clsACW.makeProfileKey(sheet.chainage))
                    If generic.useGUID Then
                        generic.surface1No = geometry.findGUID(generic.GUID)
                    ElseIf generic.isHeightDiff Then
                        generic.surface1No = geometry.findSurface(generic.newData.htDiff.cboSurface1)
                        generic.surface2No = geometry.findSurface(generic.newData.htDiff.cboSurface2)
                    Else
                        generic.surface1No = geometry.findSurface(generic.newData.baseSettings.cboStandardSelection)
                    End If
                    If generic.surface1No < 0 And Not (generic.isOffset Or generic.isBlank) Then Continue For
                    generic.createDefaultLabelStyles()
                End If
                sheet.plotItems.plotProfiles.Add(copy)
                copy.setdefaultbandheight(basic.data.txtDDefaultBandHeight)
                copy.RowPositionBottom = y
                copy.computeRowPositions()
                y = copy.RowPositionTop
            Next
            sheet.computeOffsets()
            sheet.computeDatumPositionsAndHighestValue(globals.topsettings, basic.data.chkEnableGrid, -1.0E+30)
            If Not column.doesItFitVertically(sheet.localSettings.onTopHighValue - sheet.localSettings.lowYValuePlot) Then
                column = New clsXsectColumn3(basic, globals)
                columnNo += 1
                If columnNo > columnsOnSheet Then page += 1 : columnNo = 1
            End If
            sheet.localSettings.pageNum = page
            sheet.localSettings.columnNum = columnNo
            sheet.localSettings.xoffset = (page - 1) * basic.data.txtDDefaultWidth + (columnNo - 1) * columnWidth + common.maximumXValuePlotted / 2
            column.addsection(sheet)
            sheets.Add(sheet)
            pages(Trim(myUtility.fPbFormat(ch, 12, 3))) = page
        Next
        Dim shown As Integer = 0
        If UCase(plotItems.pagesetting.mode) <> "ALL" Then
            shown = Math.Max(1, CInt(Val(plotItems.pagesetting.pageNo)))
            Dim station As String = Trim(myUtility.fPbFormat(Val(plotItems.pagesetting.chainage), 12, 3))
            If Trim(plotItems.pagesetting.chainage) <> "" AndAlso pages.ContainsKey(station) Then shown = pages(station)
            plotItems.pagesetting.pageNo = CStr(shown)
        End If
        Dim leftOut As New List(Of clsMyObjectCollection)
        For Each sheet As clsxsectplotNewSection0 In sheets
            sheet.plot()
            sheet.plotToCurrentDrawing(If(shown = 0 Or sheet.localSettings.pageNum = shown, plotting, leftOut), True, New clsFrmOriginAdjustments, -1, modEnums.plotEngineType.sections, New List(Of String))
        Next
        Dim place As String = pbFixed(zdat.filePaths.datafolder) & roadName & "|" & layoutName
        Dim drawn As List(Of String) = plotting.Select(Function(group) Split(group.setOutXData, "\G#@")(0)).ToList
        Dim erased As List(Of String) = leftOut.Select(Function(group) Split(group.setOutXData, "\G#@")(0)).ToList
        If sectionKeys.ContainsKey(place) Then erased.AddRange(sectionKeys(place).Except(drawn))
        sectionKeys(place) = drawn
        Return write(plotting, layoutName, erased)
    End Function

    ''' <summary>
    ''' What the schematic bands draw (clsfrmProfilePlotDataHolder): the road's profile with its
    ''' tangents and curves listed (createElementList), and the
    ''' elements of its alignment as clsAlignmentSegments lists them (none when the road has no
    ''' alignment). The superelevation belongs to the road designer, which the road bridge
    ''' (clsRoadBridge) reaches; it answers no road here, so the list stays empty.
    ''' </summary>
    Public Shared Function profileData(roadName As String, vc As clsVCCopy) As clsfrmProfilePlotDataHolder
        vc.createElementList()
        Dim data As New clsfrmProfilePlotDataHolder With {.vcPlot = vc}
        If myalign.findAlignment(roadName) <= 0 Then Return data
        Dim segments As New clsAlignmentSegments
        segments.makeAlignmentSegmentList(roadName)
        Dim seg As myAlignmentSegmentTYPE
        For i As Integer = 1 To segments.NumberOfElements
            If segments.returnElement(i, seg) Then data.theGeom.Add(New GeometryTYPE With {.AlType = seg.curveType, .startCh = seg.startChain,
                .endCh = seg.endChain, .bearing = seg.bearingIn, .radius = seg.radius, .hand = If(seg.ccwFlag, -1, 1), .spiralDirection = seg.spiralDirection})
        Next
        Return data
    End Function

    ''' <summary>
    ''' The profile sheet, in the order the band classes describe: each band gets the common
    ''' scales, the default band height and the road's profile, the schematic bands their data;
    ''' the bands stack upwards from 0 in
    ''' list order to the datum line; the chainage positions of every band are scaled from the
    ''' first chainage and their highest profile level found; then each band draws its headings
    ''' and frame, its profile line and its vertical text. The datum level is a metre below the
    ''' whole metre under the lowest IP. A plan viewport band gets the viewport onto the plan:
    ''' the road from the first to the last chainage at the sheet's scale, as wide as the band's
    ''' left and right widths, turned to run along the sheet and set a gap above the highest IP.
    ''' </summary>
    Public Shared Sub plotProfileBands(plotItems As clsMultiPlottingInputData, basic As clsfrmProfBasics, vc As clsVCCopy, globals As clsXsectGlobals1, local As clsXsectLocal2, roadName As String)
        If vc Is Nothing OrElse vc.getNumIps < 2 Then Exit Sub
        Dim data As clsfrmProfilePlotDataHolder = profileData(roadName, vc)
        Dim common As New clsFrmProfilePlotCommonData
        common.passInBasicSettings(basic)
        common.vc = vc
        common.startChainage = vc.firstChainageValue
        common.endChainage = vc.lastChainageValue
        common.lowestXValueWorld = common.startChainage
        common.maximumXValuePlotted = plotmm(common.endChainage, 0, common.lowestXValueWorld, common.xScale)
        globals.scalex = common.xScale
        globals.scaley = common.yScale
        local.lowestXValueWorld = common.startChainage
        local.xleftDrawLines.world = common.startChainage
        local.xleftDrawLines.plotted = 0
        local.xrightdrawlines.world = common.endChainage
        local.xrightdrawlines.plotted = common.maximumXValuePlotted
        common.offsetListPlot = New List(Of clsfrmprofilePlotChainagePosition)
        common.plotOffsetsSearchSortedDict = New SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        Dim y As Double = 0
        For Each band As IMultiPlotting In plotItems.plotProfiles
            band.setCommonSettings(common)
            band.gatherProfileAndLevelDataDRIVEWAYS(vc, Nothing)
            If TypeOf band Is clsFrmProfVCSchematic25 Then CType(band, clsFrmProfVCSchematic25).plotvc = data.vcPlot
            If TypeOf band Is clsfrmprofHGeom27 Then CType(band, clsfrmprofHGeom27).Geom = data.theGeom
            If TypeOf band Is clsfrmProfSuper26 Then CType(band, clsfrmProfSuper26).superlist = data.superElevation : CType(band, clsfrmProfSuper26).maxSuper = data.maxsuper
            band.setdefaultbandheight(basic.data.txtDDefaultBandHeight)
            band.RowPositionBottom = y
            band.computeRowPositions()
            y = band.RowPositionTop
            band.returnOffsets(common)
        Next
        common.positionOfTopLine = y
        Dim lowest As Double = 1.0E+30, highest As Double = -1.0E+30
        Dim ch, level As Double
        For ip As Integer = 1 To vc.getNumIps
            vc.getIP(ip, ch, level)
            lowest = Math.Min(lowest, level)
            highest = Math.Max(highest, level)
        Next
        common.datumLevel = Math.Floor(lowest) - 1
        For Each item As clsfrmprofilePlotChainagePosition In common.offsetListPlot
            If common.plotOffsetsSearchSortedDict.ContainsKey(item.makeKey) Then Continue For
            item.originalScaledPosition = plotmm(item.actualChainage, 0, common.lowestXValueWorld, common.xScale)
            item.crankedScalePosition = item.originalScaledPosition
            For Each band As IMultiPlotting In plotItems.plotProfiles
                band.maximumYatChainagePositions(item, common)
            Next
            item.maximumScaledYValue = plotmm(item.actualMaxYValue, common.positionOfTopLine, common.datumLevel, common.yScale)
            common.plotOffsetsSearchSortedDict.Add(item.makeKey, item)
        Next
        Dim al As Integer = myalign.findAlignment(roadName)
        For Each band As clsProfileViewport40 In plotItems.plotProfiles.OfType(Of clsProfileViewport40)()
            If al <= 0 Then Exit For
            Dim vp As clsARDViewport = band.viewportData
            Dim length As Double = common.endChainage - common.startChainage, width As Double = band.data.txtdleftwidth + band.data.txtdrightwidth
            Dim bearing As Double
            myalign.pointLocation(al, common.startChainage + length / 2, (band.data.txtdrightwidth - band.data.txtdleftwidth) / 2, vp.drawingXModelMiddle, vp.drawingYModelMiddle, bearing)
            vp.minPt = New Teigha.Geometry.Point3d(vp.drawingXModelMiddle - length / 2, vp.drawingYModelMiddle - width / 2, 0)
            vp.maxPt = New Teigha.Geometry.Point3d(vp.drawingXModelMiddle + length / 2, vp.drawingYModelMiddle + width / 2, 0)
            vp.TwistAngle = 2 * Math.PI - bearing
            vp.WidthDrawingUnits = common.maximumXValuePlotted
            vp.HeightDrawingUnits = width / common.xScale
            vp.scaleP = 1 / (common.xScale * zdat.myDefaults.defaultDub(1000, 1))
            vp.location = band.data.cboLocation
            vp.USERmultiOffsetCornerx = 0
            vp.USERmultiOffsetCornerY = plotmm(highest, common.positionOfTopLine, common.datumLevel, common.yScale) + zdat.myU.Value(10, 0.4)
        Next
        For Each band As IMultiPlotting In plotItems.plotProfiles
            band.plotHeadingsAndHorFrame()
            band.plotProfileLine()
            band.plotVerticalFrameAndText()
        Next
    End Sub

    Private Sub roadForm_doThePlotting() Handles roadForm.doThePlotting, roadForm.plotSettingModeChange, roadForm.plotSettingPageChange
        plot(roadForm.plotItems, roadForm.roadName, modEnums.plotEngineType.roadprofile, "")
    End Sub
    Private Sub roadForm_plotToLayout() Handles roadForm.plotToLayout
        plot(roadForm.plotItems, roadForm.roadName, modEnums.plotEngineType.roadprofile, roadForm.layoutName)
    End Sub

    Private Sub driveForm_doThePlotting() Handles driveForm.doThePlotting
        plot(driveForm.plotItems, driveForm.roadlist(0), modEnums.plotEngineType.driveway, "")
    End Sub

    Private Sub xsectForm_doThePlotting() Handles xsectForm.doThePlotting, xsectForm.doAnUpdate, xsectForm.newStyle, xsectForm.plotsettingPageChange,
            xsectForm.plotSettingStartChainageChange, xsectForm.plotSettingEndChainageChange, xsectForm.plotsettingModeChange
        Dim pages As New Dictionary(Of String, Integer)
        plotSections(xsectForm.plotItems, xsectForm.roadname, "", pages)
        xsectForm.fillPages(pages)
    End Sub
    Private Sub xsectForm_plotToLayout() Handles xsectForm.plotToLayout
        plotSections(xsectForm.plotItems, xsectForm.roadname, xsectForm.layoutName)
    End Sub

    ''' <summary>
    ''' The sheets go to their layout, which is then saved as a drawing of its own under the data
    ''' folder's Sections folder, as the profile screen saves its layout.
    ''' </summary>
    Private Sub xsectForm_plotToFile() Handles xsectForm.plotToFile
        plotSections(xsectForm.plotItems, xsectForm.roadname, xsectForm.layoutName)
        Dim folder As String = zdat.filePaths.datafolder & "Sections"
        My.Computer.FileSystem.CreateDirectory(folder)
        clsACW.saveLayout(xsectForm.layoutName, folder & "\Sect-" & xsectForm.roadname & ".dwg")
    End Sub

    ''' <summary>
    ''' Every road with a plot list of this kind is plotted with its own list.
    ''' </summary>
    Private Sub xsectForm_plotallroads() Handles xsectForm.plotallroads
        For Each road As String In roadNames()
            Dim items As New clsMultiPlottingInputData(xsectForm.plotItems.mode, road)
            If items.dataFileExists Then
                items.read(zdat.plotFormatSections)
                plotSections(items, road, "")
            End If
        Next
    End Sub

    ''' <summary>
    ''' The update settings the form has just saved become every road's update settings.
    ''' </summary>
    Private Sub xsectForm_setAllRoadsToTheseUpdateSettings(setting As String) Handles xsectForm.setAllRoadsToTheseUpdateSettings
        For Each road As String In roadNames()
            IO.File.WriteAllText(pbFixed(zdat.filePaths.datafolder) & "Roads\" & road & "\xsectupdate.xsectupdate", setting)
        Next
    End Sub

    ''' <summary>The roads of the job: the folders under the data folder's Roads folder.</summary>
    Public Shared Function roadNames() As List(Of String)
        Dim names As New List(Of String)
        Dim roads As String = pbFixed(zdat.filePaths.datafolder) & "Roads"
        If Not IO.Directory.Exists(roads) Then Return names
        For Each folder As String In IO.Directory.GetDirectories(roads)
            names.Add(IO.Path.GetFileName(folder))
        Next
        Return names
    End Function
End Class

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
    ''' every band, made from its saved string. Every copy is given the sheet's classes, then
    ''' draws itself into one plotting list. The writer first scans the drawing, so the set-out
    ''' entities of an earlier plot are replaced (reused under their keys),
    ''' and writes the list to model space, or to the named layout (made when missing) when
    ''' layoutName is not blank. Returns the number of entity groups written.
    ''' </summary>
    Public Shared Function plot(plotItems As clsMultiPlottingInputData, roadName As String, engine As modEnums.plotEngineType, layoutName As String) As Integer
        Dim format As String = If(engine = modEnums.plotEngineType.sections, zdat.plotFormatSections, zdat.plotFormatProfiles)
        Dim bands As New clsMultiPlottingInputData(-1, roadName) With {.mode = plotItems.mode, .pagesetting = plotItems.pagesetting}
        For Each band As IMultiPlotting In plotItems.plotProfiles
            Dim copy As IMultiPlotting = profilePlotClassFactory(band.FID, format)
            If copy Is Nothing Then copy = band Else copy.breakString(band.makeString)
            copy.CurrentUsage = band.CurrentUsage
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
        If engine = modEnums.plotEngineType.roadprofile Then plotProfileBands(plotItems, sheet.basicSetting, roadProfile(roadName))
        If engine = modEnums.plotEngineType.driveway Then plotProfileBands(plotItems, sheet.basicSetting, roadProfile(roadName, "DriveWays\"))
        Dim plotting As New List(Of clsMyObjectCollection)
        sheet.plotToCurrentDrawing(plotting, True, New clsFrmOriginAdjustments, -1, engine, New List(Of String))
        Dim writer As New clsAutocadEntities
        If Trim(layoutName) <> "" Then
            clsACW.createNetLayout(layoutName)
            writer.useCurrentPaperSpace = True
            writer.actualLayoutname = layoutName
        End If
        writer.scanDrawing()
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
    ''' adds at each curve, in chainage order, each at the profile's level.
    ''' </summary>
    Public Shared Function roadData(roadName As String) As clsProfileRoadDataVC
        Dim road As New clsProfileRoadDataVC
        road.roadname = roadName
        Dim vc As clsVCCopy = roadProfile(roadName)
        If vc Is Nothing OrElse vc.getNumIps < 2 Then Return road
        road.vc = vc
        Dim sections As New List(Of clsSection2)
        For Each ch As Double In {vc.firstChainageValue, vc.lastChainageValue}
            Dim section As New clsSection2
            section.gch.chainage = ch
            sections.Add(section)
        Next
        vc.addVCToList(sections)
        sections.Sort()
        For Each section As clsSection2 In sections
            vc.getLevel(section.gch.chainage, section.designVCLevel)
            road.RD.SL.Add(section)
        Next
        Return road
    End Function

    ''' <summary>
    ''' The profile sheet, in the order the band classes describe: each band gets the common
    ''' scales, the default band height and the road's profile; the bands stack upwards from 0 in
    ''' list order to the datum line; the chainage positions of every band are scaled from the
    ''' first chainage and their highest profile level found; then each band draws its headings
    ''' and frame, its profile line and its vertical text. The datum level is a metre below the
    ''' whole metre under the lowest IP.
    ''' </summary>
    Public Shared Sub plotProfileBands(plotItems As clsMultiPlottingInputData, basic As clsfrmProfBasics, vc As clsVCCopy)
        If vc Is Nothing OrElse vc.getNumIps < 2 Then Exit Sub
        Dim common As New clsFrmProfilePlotCommonData
        common.passInBasicSettings(basic)
        common.vc = vc
        common.startChainage = vc.firstChainageValue
        common.endChainage = vc.lastChainageValue
        common.lowestXValueWorld = common.startChainage
        common.maximumXValuePlotted = plotmm(common.endChainage, 0, common.lowestXValueWorld, common.xScale)
        common.offsetListPlot = New List(Of clsfrmprofilePlotChainagePosition)
        common.plotOffsetsSearchSortedDict = New SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        Dim y As Double = 0
        For Each band As IMultiPlotting In plotItems.plotProfiles
            band.setCommonSettings(common)
            band.gatherProfileAndLevelDataDRIVEWAYS(vc, Nothing)
            band.setdefaultbandheight(basic.data.txtDDefaultBandHeight)
            band.RowPositionBottom = y
            band.computeRowPositions()
            y = band.RowPositionTop
            band.returnOffsets(common)
        Next
        common.positionOfTopLine = y
        Dim lowest As Double = 1.0E+30
        Dim ch, level As Double
        For ip As Integer = 1 To vc.getNumIps
            vc.getIP(ip, ch, level)
            lowest = Math.Min(lowest, level)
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
        plot(xsectForm.plotItems, xsectForm.roadname, xsectForm.plotEngineType, "")
    End Sub
    Private Sub xsectForm_plotToLayout() Handles xsectForm.plotToLayout
        plot(xsectForm.plotItems, xsectForm.roadname, xsectForm.plotEngineType, xsectForm.layoutName)
    End Sub

    ''' <summary>
    ''' The sheets go to their layout, which is then saved as a drawing of its own under the data
    ''' folder's Sections folder, as the profile screen saves its layout.
    ''' </summary>
    Private Sub xsectForm_plotToFile() Handles xsectForm.plotToFile
        plot(xsectForm.plotItems, xsectForm.roadname, xsectForm.plotEngineType, xsectForm.layoutName)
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
                plot(items, road, xsectForm.plotEngineType, "")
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

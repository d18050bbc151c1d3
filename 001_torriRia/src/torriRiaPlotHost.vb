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
    ''' Every band is given the sheet's classes, then draws itself into one plotting list. The
    ''' writer first scans the drawing, so the set-out entities of an earlier plot are replaced,
    ''' and writes the list to model space, or to the named layout (made when missing) when
    ''' layoutName is not blank. Returns the number of entity groups written.
    ''' </summary>
    Public Shared Function plot(plotItems As clsMultiPlottingInputData, roadName As String, engine As modEnums.plotEngineType, layoutName As String) As Integer
        Dim sheet As New clsxsectplotNewSection0
        sheet.roadname = roadName
        sheet.plotItems = plotItems
        sheet.basicSetting = TryCast(plotItems.returnFirstInstance("ProfileBaseSettings"), clsfrmProfBasics)
        sheet.section = New clsSection2
        sheet.globalSettings = New clsXsectGlobals1
        sheet.globalSettings.plotType = engine
        sheet.localSettings = New clsXsectLocal2(If(engine = modEnums.plotEngineType.sections, zdat.plotFormatSections, zdat.plotFormatProfiles))
        For Each band As IMultiPlotting In plotItems.plotProfiles
            band.passInSectionClasses(sheet.basicSetting, sheet.section, sheet.globalSettings, sheet.localSettings, Nothing)
        Next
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

    Private Sub roadForm_doThePlotting() Handles roadForm.doThePlotting, roadForm.plotSettingModeChange, roadForm.plotSettingPageChange
        plot(roadForm.plotItems, roadForm.roadName, modEnums.plotEngineType.roadprofile, "")
    End Sub
    Private Sub roadForm_plotToLayout() Handles roadForm.plotToLayout
        plot(roadForm.plotItems, roadForm.roadName, modEnums.plotEngineType.roadprofile, roadForm.layoutName)
    End Sub

    Private Sub driveForm_doThePlotting() Handles driveForm.doThePlotting
        plot(driveForm.plotItems, "", modEnums.plotEngineType.driveway, "")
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

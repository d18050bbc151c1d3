Option Compare Text
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports torriRia.modUtilStandard

''' <summary>
''' The commands that open the library's screens, each as the code that owns the screen's data
''' would open it. The plotting screens are handed to clsPlotScreenHost, which draws for them.
''' </summary>
Public Class torriRiaCommands

    ''' <summary>A typed answer, or "" when the prompt was cancelled.</summary>
    Private Shared Function ask(prompt As String) As String
        Dim res As PromptResult = Application.DocumentManager.MdiActiveDocument.Editor.GetString(prompt)
        If res.Status <> PromptStatus.OK Then Return ""
        Return Trim(res.StringResult)
    End Function

    Private Shared Sub tell(message As String)
        Application.DocumentManager.MdiActiveDocument.Editor.WriteMessage(vbLf & message & vbLf)
    End Sub

#Region "Profiles"

    ''' <summary>Road Profile Plotting: the road's profile band list (Roads\road\Profiles.Plotting.Txt).</summary>
    <CommandMethod("CSDROADPROFILE")>
    Public Sub roadProfile()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        ' The code's own message when the road picked is not one of the job's roads.
        If Not clsPlotScreenHost.roadNames().Exists(Function(name) name = road) Then MsgBox("Error.  Road has to exist", MsgBoxStyle.OkOnly, "Civil Site Design") : Exit Sub
        Dim form As New frmRoadProfilePlotting
        form.plotItems = New clsMultiPlottingInputData(modEnums.plotEngineType.roadprofile, road)
        form.plotItems.read(zdat.plotFormatProfiles)
        If form.plotItems.pagesetting Is Nothing Then form.plotItems.pagesetting = New clsfrmXsectPlotPageParam
        form.pageSetting = form.plotItems.pagesetting
        form.roadName = road
        form.layoutName = "Prof-" & road
        form.plotType = "Road"
        form.roadlist = {road}
        form.codeNameList = {""}
        Dim host As New clsPlotScreenHost(form)
        Application.ShowModalDialog(form)
    End Sub

    ''' <summary>
    ''' Driveway Profile Plotting: the driveway band list (DriveWays\Drive.Plotting.Txt), plotted
    ''' on the named driveway's profile.
    ''' </summary>
    <CommandMethod("CSDDRIVEWAYPROFILE")>
    Public Sub drivewayProfile()
        Dim driveway As String = ask("Driveway name")
        If driveway = "" Then Exit Sub
        Dim form As New frmProfMainForm
        form.plotItems = New clsMultiPlottingInputData(modEnums.plotEngineType.driveway, "")
        form.plotType = "Drive"
        form.roadlist = {driveway}
        form.codeNameList = {""}
        Dim host As New clsPlotScreenHost(form)
        Application.ShowModalDialog(form)
    End Sub

    ''' <summary>
    ''' Scales, settings and grid of a road's object profile: the item is taken from the road's
    ''' list (clsObjPlotItems1), made by findObjectProfileclass when the list has none, and the list
    ''' is saved on OK.
    ''' </summary>
    Private Shared Function objectProfileBand(road As String, id As modEnums.objectDraw, ByRef items As clsObjPlotItems1) As IMultiPlotting
        Dim globals As New clsObjGlobals
        globals.roadName = road
        items = New clsObjPlotItems1(globals, New clsObjLocals)
        For Each band As IMultiPlotting In items.plotItems1
            If band.FID = findObjectProfileclass(id).FID Then Return band
        Next
        Dim made As IMultiPlotting = findObjectProfileclass(id)
        items.plotProfilesAdd(made)
        Return made
    End Function

    <CommandMethod("CSDPROFILESCALES")>
    Public Sub profileScales()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim items As clsObjPlotItems1 = Nothing
        Dim form As New frmObjProfileScales
        form.dataclass = objectProfileBand(road, modEnums.objectDraw.scales4, items)
        If Application.ShowModalDialog(form) = Windows.Forms.DialogResult.OK Then items.writeData(items.filename)
    End Sub

    <CommandMethod("CSDPROFILESETTINGS")>
    Public Sub profileSettings()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim items As clsObjPlotItems1 = Nothing
        Dim form As New frmObjectProfilesSettings
        form.dataClass = objectProfileBand(road, modEnums.objectDraw.settings5, items)
        If Application.ShowModalDialog(form) = Windows.Forms.DialogResult.OK Then items.writeData(items.filename)
    End Sub

    <CommandMethod("CSDPROFILEGRID")>
    Public Sub profileGrid()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim items As clsObjPlotItems1 = Nothing
        Dim form As New frmObjectGrid
        form.dataclass = objectProfileBand(road, modEnums.objectDraw.grid3, items)
        If Application.ShowModalDialog(form) = Windows.Forms.DialogResult.OK Then items.writeData(items.filename)
    End Sub

    ''' <summary>Plotting Grid: a simple plot grid, shown as its saved string on OK.</summary>
    <CommandMethod("CSDPLOTGRID")>
    Public Sub plotGrid()
        Dim form As New frmGridOnly
        form.passedInClass = New clsSimplePlotGrid
        If Application.ShowModalDialog(form) = Windows.Forms.DialogResult.OK Then tell(form.passedInClass.makeARDString)
    End Sub

#End Region

#Region "Surfaces from the survey plug-in"

    ''' <summary>
    ''' Sent by the survey plug-in before it lists or builds surfaces: the library's start has made
    ''' its state, so the surface list is made from the drawing's data folder.
    ''' </summary>
    <CommandMethod("ARDUV7INITCSD")>
    Public Sub initCSD()
        zdat.mysurface.makeSUrfaceList()
    End Sub

    ''' <summary>
    ''' Sent by the survey plug-in (editDTM): the surface named in USERS4 becomes a Stringer
    ''' surface, whose points and breaklines are read from the drawing's dtm\surface\ folder; it is
    ''' built unless USERS5 holds NOBUILD.
    ''' </summary>
    <CommandMethod("arduv7createDTMStringer")>
    Public Sub createDTMStringer()
        Dim name As String = Trim(CStr(Application.GetSystemVariable("USERS4")))
        If name = "" Then Exit Sub
        zdat.mysurface.setStringer(zdat.mysurface.add(name, "", ""))
        zdat.mysurface.writeDTMDefinition(name)
        If CStr(Application.GetSystemVariable("USERS5")) <> "NOBUILD" Then zdat.mysurface.buildDTMmakeContours(name)
    End Sub

#End Region

#Region "Cross sections"

    ''' <summary>
    ''' Cross Section Plotting: the start-up form shows while the road's section band list
    ''' (Roads\road\Section.Plotting.Txt) is read, then the main form opens on it and the road's data.
    ''' </summary>
    <CommandMethod("CSDXSECTPLOT")>
    Public Sub xsectPlot()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        If Not clsPlotScreenHost.roadNames().Exists(Function(name) name = road) Then MsgBox("Error.  Road has to exist", MsgBoxStyle.OkOnly, "Civil Site Design") : Exit Sub
        Dim loadUp As New frmxsectPlotLoadUp
        loadUp.Show()
        Dim form As New frmXsectPlotMain
        form.plotItems = New clsMultiPlottingInputData(modEnums.plotEngineType.sections, road)
        form.plotItems.read(zdat.plotFormatSections)
        If form.plotItems.pagesetting Is Nothing Then form.plotItems.pagesetting = New clsfrmXsectPlotPageParam
        form.pageSetting = form.plotItems.pagesetting
        form.roadname = road
        form.roadSurfaceData = clsPlotScreenHost.roadData(road)
        form.layoutName = "Sect-" & road
        form.plotType = "XSect"
        form.plotEngineType = modEnums.plotEngineType.sections
        form.roadlist = {road}
        form.codeNameList = {""}
        loadUp.Close()
        Dim host As New clsPlotScreenHost(form)
        Application.ShowModalDialog(form)
    End Sub

    ''' <summary>The band-type tree prototype (clsTreeNodeZ1).</summary>
    <CommandMethod("CSDXSECTTREE")>
    Public Sub xsectTree()
        Application.ShowModalDialog(New frmXsectTreeViewExample)
    End Sub

#End Region

#Region "Decision tables"

    ''' <summary>
    ''' A row of the first decision table, made by decisionTableClassFactory and edited in its
    ''' dialog; on OK it is added to the cut or fill side and the tables are saved.
    ''' </summary>
    <CommandMethod("CSDDECISIONROW")>
    Public Sub decisionRow()
        Dim fid As String = ask("Row type [RDBatter/RDCheckBatter/RDCheckSUrface/RDProfilewidth/RDUnDoTo/RDSUrfaceWidth/RDWidthSlope/RDWidthXFall]")
        If fid = "" Then Exit Sub
        Dim isCut As Boolean = ask("Side [Cut/Fill]") <> "Fill"
        Dim table As clsDecisionTable0 = zdat.decisionTableCollection.firstItem
        Dim row As IDecisionCalcs = decisionTableClassFactory(fid)
        Dim form As Windows.Forms.Form
        Select Case fid
            Case "RDBatter"
                Dim f As New frmDecCalcBatter : f.passedInClass = row : f.gotoList = table.returnGoToList(isCut) : form = f
            Case "RDCheckBatter"
                Dim f As New frmDecCalcCheckBatter : f.passedInClass = row : f.gotoList = table.returnGoToList(isCut) : form = f
            Case "RDCheckSUrface"
                Dim f As New frmDecCalcCheckDepthToSurface : f.passedInClass = row : f.gotoList = table.returnGoToList(isCut) : form = f
            Case "RDProfilewidth"
                Dim f As New frmDecCalcProfileWidth : f.passedInClass = row : f.gotoList = table.returnGoToList(isCut) : form = f
            Case "RDUnDoTo"
                Dim f As New frmDecCalcRemoveToMarker : f.passedInClass = row : f.markerList = table.returnMarkerList(isCut) : form = f
            Case "RDSUrfaceWidth"
                Dim f As New frmDecCalcSurfaceWidth : f.passedInClass = row : f.gotoList = table.returnGoToList(isCut) : form = f
            Case "RDWidthSlope"
                Dim f As New frmDecCalcWidthSlope : f.passedInClass = row : f.gotoList = table.returnGoToList(isCut) : form = f
            Case "RDWidthXFall"
                Dim f As New frmDecCalcWidthXFall : f.passedInClass = row : f.gotoList = table.returnGoToList(isCut) : form = f
            Case Else
                tell("No dialog for " & fid)
                Exit Sub
        End Select
        If Application.ShowModalDialog(form) <> Windows.Forms.DialogResult.OK Then Exit Sub
        CallByName(form, "readfromform", CallType.Method)
        table.decisionTableAdd(row, isCut, -1, Nothing, Nothing)
        zdat.decisionTableCollection.save()
    End Sub

#End Region

#Region "Plan objects, model manager, lots, labels"

    ''' <summary>
    ''' A new plan object: its form from objectPlanClassFactoryFORM; on OK the object is added to
    ''' the drawing's object plan and the drawing data is written, as the Object Plan tree adds one.
    ''' </summary>
    <CommandMethod("CSDPLANOBJECT")>
    Public Sub planObject()
        Dim id As Integer = CInt(Val(ask("Object [3049 random labels/3053 VC plot/3054 slopes/3056 road plot/3058 random offsets/3060 alignment annotation]")))
        Dim entry As IFormDataEntry = csd2018ClassFactories.objectPlanClassFactoryFORM(id)
        If entry Is Nothing Then Exit Sub
        Dim drawing As clsALLData = returnCurrentDrawing()
        entry.currentDWGSET = drawing
        entry.showFormSET()
        If Not entry.formResult Then Exit Sub
        entry.readFromForm()
        drawing.objectPlan.addItem(entry.setObjPlan)
        drawing.writeCommon("")
    End Sub

    ''' <summary>The Object Plan tree of the drawing.</summary>
    <CommandMethod("CSDOBJECTPLAN")>
    Public Sub objectPlan()
        Dim plan As New clsfrmObjectPlanCSD
        plan.currentDrawing = returnCurrentDrawing()
        plan.showFOrm()
    End Sub

    ''' <summary>
    ''' Lists the steps of a saved model: each saved line is turned into its step by
    ''' modelManClassFactory.
    ''' </summary>
    <CommandMethod("CSDMODELMAN")>
    Public Sub modelManager()
        Dim name As String = ask("Model name")
        If name = "" Then Exit Sub
        Dim steps() As RoadsDrainsCommunicator.ITrimming = Nothing
        Dim saver As New clsModelSaver
        saver.fileName = zdat.filePaths.datafolder & "ModelManager.txt"
        saver.returnData(name, steps)
        For i As Integer = 1 To UBound(steps)
            If steps(i) IsNot Nothing Then tell(steps(i).makeStr1Form)
        Next
    End Sub

    ''' <summary>The lot sites (plate manager); a site's editor opens the lot dialogs.</summary>
    <CommandMethod("CSDLOTS")>
    Public Sub lots()
        Dim manager As New clsfrmPlateManager
        manager.showform()
    End Sub

    ''' <summary>The road label styles, with the text, line and symbol item dialogs.</summary>
    <CommandMethod("CSDLABELSTYLE")>
    Public Sub labelStyle()
        editLabelStyle(comboSpecial.labelStyleRoads28, "")
    End Sub

    ''' <summary>
    ''' Default Layer Names (frmDefaultLayerStyleCreate) on the layer name style of this name from
    ''' the common folder's LayerStyles.lst (a new style when it has none); on OK the style is kept
    ''' there as its last item, the one the layer names are built from.
    ''' </summary>
    <CommandMethod("CSDLAYERSTYLE")>
    Public Sub layerStyle()
        Dim name As String = ask("Layer style name")
        If name = "" Then Exit Sub
        Dim styles As New clsLayerStyles
        styles.fileName = zdat.filePaths.commonFolder & "LayerStyles.lst"
        Dim items() As String = Nothing
        styles.returnData(name, items)
        If UBound(items) < 1 Then ReDim items(1)
        Dim style As New clsDefaultsLayerStyleItem
        style.breakString(items(UBound(items)))
        Dim form As New frmDefaultLayerStyleCreate
        style.writeToForm(form)
        If Application.ShowModalDialog(form) <> Windows.Forms.DialogResult.OK Then Exit Sub
        style.readFromForm(form)
        items(UBound(items)) = style.makeARDString
        styles.passInData(name, items)
        styles.writeOutData()
        tell("Layer style " & name & ": " & style.makeARDString)
    End Sub

#End Region

#Region "Drainage, sight distances, section checks and surfaces"

    ''' <summary>Structure Shape Definition: the drawing's structure shapes, saved on add, delete and OK.</summary>
    <CommandMethod("CSDPITSHAPE")>
    Public Sub pitShape()
        Call New clsfrmDrainPitShape().showForm()
    End Sub

    ''' <summary>
    ''' The structures' roads, stations and offsets (clsfrmPitToRoadData); saved on OK. The road
    ''' side's pipe data comes through clsRoadBridge.
    ''' </summary>
    <CommandMethod("CSDPITTOROAD")>
    Public Sub pitToRoad()
        Call New clsfrmPitToRoadData().showform()
    End Sub

    ''' <summary>
    ''' The drawing's drainage data (fixupdrawingdata reads its networks, pipe tables and rain
    ''' gauges) and the network of the pipe picked, or of the name chosen in frmDrainSelectNetwork
    ''' when Enter is pressed.
    ''' </summary>
    Private Shared Function drainNetwork() As clsDrainNetwork1
        fixupdrawingdata()
        Dim network As clsDrainNetwork1 = drawingData.pipenetworks.getNetwork("Pick a pipe of the network <Enter to select by name>", modEnums.pipesEnumNew.drainage, 0)
        If network Is Nothing Then tell("No network picked (the drawing holds " & drawingData.pipenetworks.networks.Count & ")")
        Return network
    End Function

    ''' <summary>The network picked (frmDrainSelectNetwork on Enter), told with its pits and pipes.</summary>
    <CommandMethod("CSDDRAINSELECT")>
    Public Sub drainSelect()
        Dim network As clsDrainNetwork1 = drainNetwork()
        If network Is Nothing Then Exit Sub
        tell("Network " & network.txtsNetworkName.text & ": " & network.pits.Count & " pits, " & network.pipes.Count & " pipes")
    End Sub

    ''' <summary>
    ''' Deletes the pipe picked from its network; where pipes hang on it, frmZoomPanQuestion asks
    ''' whether they go too.
    ''' </summary>
    <CommandMethod("CSDDRAINDELETEPIPE")>
    Public Sub drainDeletePipe()
        fixupdrawingdata()
        Dim pipe As clsDrainPipes = Nothing
        Dim network As clsDrainNetwork1 = Nothing
        If Not drawingData.pipenetworks.findPipeAndNetwork(clsACW.GetPoint("Pick the pipe to delete"), pipe, network) Then Exit Sub
        network.deletePipe(pipe, True)
        tell("Network " & network.txtsNetworkName.text & ": " & network.pipes.Count & " pipes")
    End Sub

    ''' <summary>
    ''' The network's rational flows for a return period, shown in frmshowResults: the catchment
    ''' flows at the pits and the pipe flows.
    ''' </summary>
    <CommandMethod("CSDDRAINRESULTS")>
    Public Sub drainResults()
        Dim network As clsDrainNetwork1 = drainNetwork()
        If network Is Nothing Then Exit Sub
        network.computeFlows(ask("Return period"), True)
    End Sub

    ''' <summary>The drawing's sight distance tables, saved on add, delete and OK.</summary>
    <CommandMethod("CSDSIGHTDISTANCES")>
    Public Sub sightDistances()
        Call New clsfrmSightDistances().showForm()
    End Sub

    ''' <summary>A road's sight distance settings and speed table, saved with the road on OK.</summary>
    <CommandMethod("CSDROADSIGHT")>
    Public Sub roadSight()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim sight As New clsfrmRoadSightDist7
        sight.selectedRoadName = road
        sight.showForm()
    End Sub

    ''' <summary>The section checking window of a road, one per road (clsCheckSections).</summary>
    <CommandMethod("CSDCHECKSECTIONS")>
    Public Sub checkSections()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim isNew As Boolean
        Dim form As frmXsectChecking = clsCheckSections.findOrADDCheckingForm(road, isNew)
        If isNew Then Application.ShowModalDialog(form)
    End Sub

    ''' <summary>
    ''' Surfaces read from a LandXML file: the file's surfaces are listed to tick, and those read
    ''' are named.
    ''' </summary>
    <CommandMethod("CSDXMLSURFACES")>
    Public Sub xmlSurfaces()
        Dim file As String = ask("LandXML file")
        If file = "" Then Exit Sub
        Dim newNames As New List(Of String)
        zdat.mysurface.readInXml(file, newNames, New clsUSFootConversion)
        tell("Surfaces read: " & Join(newNames.ToArray, ", "))
    End Sub

    ''' <summary>
    ''' Of the surface names given, those the drawing already holds are duplicates: the drawing's
    ''' list of duplicate names shows each of them once.
    ''' </summary>
    <CommandMethod("CSDDUPLICATESURFACES")>
    Public Sub duplicateSurfaces()
        Dim names As New List(Of String)
        For Each name As String In Split(ask("Surface names (comma separated)"), ",")
            If zdat.mysurface.findSurface(Trim(name)) <> 0 Then names.Add(Trim(name))
        Next
        If zdat.duplicatesurfacenames Is Nothing Then zdat.duplicatesurfacenames = New clsDuplicateSurfaceNames
        zdat.duplicatesurfacenames.addDuplicateNames(names)
    End Sub

    ''' <summary>
    ''' The network's structure levels from its design surface, picked in frmSelectSurface when the
    ''' network names none, and the pipe inverts not yet set from them; the network is saved.
    ''' </summary>
    <CommandMethod("CSDDRAINSURFACELEVELS")>
    Public Sub drainSurfaceLevels()
        Dim network As clsDrainNetwork1 = drainNetwork()
        If network Is Nothing Then Exit Sub
        network.interpolateWSLevels()
        network.save()
        tell("Network " & network.txtsNetworkName.text & ": levels from surface " & network.cboDesignSurface.text)
    End Sub

#End Region

#Region "Drainage reports, chainage lists, others"

    ''' <summary>
    ''' The job's drainage report of this name (made when missing), with a new item from the
    ''' report's dialog added on OK.
    ''' </summary>
    Private Shared Function drainageReport(ByRef reports As clsDrainReportLists2) As clsDrainReportLists1
        Dim name As String = ask("Report name")
        If name = "" Then Return Nothing
        reports = New clsDrainReportLists2(False)
        Dim report As clsDrainReportLists1 = reports.finditem(name)
        If report Is Nothing Then
            report = New clsDrainReportLists1
            report.cboReportName.text = name
            reports.fullList.Add(report)
        End If
        Return report
    End Function

    <CommandMethod("CSDREPORTITEM")>
    Public Sub reportItem()
        Dim reports As clsDrainReportLists2 = Nothing
        Dim report As clsDrainReportLists1 = drainageReport(reports)
        If report Is Nothing Then Exit Sub
        Dim form As New frmReportItem
        form.DATACLASS = New clsDrainReportCode5
        If Application.ShowModalDialog(form) <> Windows.Forms.DialogResult.OK Then Exit Sub
        report.list.Add(form.DATACLASS)
        reports.writeStructureData("")
    End Sub

    <CommandMethod("CSDTABLESTYLE")>
    Public Sub tableStyle()
        Dim reports As clsDrainReportLists2 = Nothing
        Dim report As clsDrainReportLists1 = drainageReport(reports)
        If report Is Nothing Then Exit Sub
        Dim form As New frmautocadTableStyle
        form.dataclass = New clsTableStyleCode1
        If Application.ShowModalDialog(form) <> Windows.Forms.DialogResult.OK Then Exit Sub
        report.list.Add(form.dataclass)
        reports.writeStructureData("")
    End Sub

    ''' <summary>
    ''' The roads and alignments whose chainage lists are to be updated; the ticked names are
    ''' added to chainageListChanges.
    ''' </summary>
    <CommandMethod("CSDCHAINAGEUPDATE")>
    Public Sub chainageUpdate()
        Dim form As New frmChainageListSelectedUpdate
        form.workALignmentList = New List(Of clsChListUpdate)
        For Each road As String In clsPlotScreenHost.roadNames()
            form.workRoadList.Add(New clsChListUpdate With {.displayName = road})
        Next
        For i As Integer = 1 To myalign.count
            form.workALignmentList.Add(New clsChListUpdate With {.displayName = myalign.GetAlignmentByNo(i).name, .isAlignment = True, .IDNumber = i})
        Next
        If Application.ShowModalDialog(form) <> Windows.Forms.DialogResult.OK Then Exit Sub
        For Each item As clsChListUpdate In form.workRoadList.Concat(form.workALignmentList)
            If item.isChecked Then chainageListChanges.Add(item.displayName)
        Next
    End Sub

    ''' <summary>The default text layer, style and height controls.</summary>
    <CommandMethod("CSDBLANK")>
    Public Sub blank()
        Application.ShowModalDialog(New frmBlank)
    End Sub

#End Region

#Region "Profile manager, labels, lot viewports, dictionary, road pick"

    ''' <summary>The drawing's road of this name, added to the drawing (and read) when missing.</summary>
    Private Shared Function drawingRoad(drawing As clsALLData, road As String) As clsDummyRoad
        drawing.addRoad(road)
        Return drawing.findRoadByName(road)
    End Function

    ''' <summary>The Profile Manager tree of a road's plot bands (edit, copy and delete save the road).</summary>
    <CommandMethod("CSDPROFILEMANAGER")>
    Public Sub profileManager()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        profileManagerClass = New clsProfileManager
        profileManagerClass.selectedRoadName = road
        profileManagerClass.showForm()
    End Sub

    ''' <summary>A new profile of the road's profile manager, added to its list and saved on OK.</summary>
    <CommandMethod("CSDPROFILEMANAGERSIMPLE")>
    Public Sub profileManagerSimple()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim drawing As clsALLData = returnCurrentDrawing()
        Dim entry As New clsfrmProfileManagerSimple
        entry.currentDWGSET = drawing
        entry.currentRoadSet = drawingRoad(drawing, road)
        entry.dataClassSET = treeviewClassFactory(DataID.DATfrmProfileManagerSimple3045)
        entry.showFormSET()
        If Not entry.formResult Then Exit Sub
        entry.currentRoad.profileManager.formBandlist.Add(entry.dataClass)
        entry.currentRoad.save("")
    End Sub

    ''' <summary>Add Stations: the road's station band settings, saved with the road and shown as their saved string on OK.</summary>
    <CommandMethod("CSDPROFILESTATIONS")>
    Public Sub profileStations()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim stations As New clsfrmUSProfileChainage
        stations.currentDrawing = returnCurrentDrawing()
        stations.currentRoad = drawingRoad(stations.currentDrawing, road)
        stations.showForm()
        If Not stations.OKPressed Then Exit Sub
        stations.currentRoad.save("")
        tell(stations.currentRoad.testfrmUSProfileChainage.makestring)
    End Sub

    ''' <summary>The profiles a road's profile group shows, saved with the road on OK.</summary>
    <CommandMethod("CSDVGEPROFILES")>
    Public Sub vgeProfiles()
        Dim road As String = ask("Road name")
        If road = "" Then Exit Sub
        Dim group As String = ask("Profile group")
        If group = "" Then Exit Sub
        vgeProfileDisplayManager.currentDrawing = returnCurrentDrawing()
        vgeProfileDisplayManager.currentRoad = drawingRoad(vgeProfileDisplayManager.currentDrawing, road)
        vgeProfileDisplayManager.roadName = road
        vgeProfileDisplayManager.profileType = group
        vgeProfileDisplayManager.showform()
    End Sub

    ''' <summary>Rotate Labels: draws a circle of sample labels of a road label style.</summary>
    <CommandMethod("CSDROTATELABELS")>
    Public Sub rotateLabels()
        With New clsFRMRotateLabels : End With
    End Sub

    ''' <summary>The legacy labels warning, for the drawing's labels found by a scan of the drawing.</summary>
    <CommandMethod("CSDLEGACYLABELS")>
    Public Sub legacyLabels()
        zdat.myCache.scanDrawing()
        useOld()
    End Sub

    ''' <summary>The layout and scale of a lot viewport (a new layout is added to the drawing).</summary>
    <CommandMethod("CSDLOTVIEWPORT")>
    Public Sub lotViewport()
        Dim viewport As New clsfrmPolyViewportScaleAndLayout
        viewport.showForm()
        If viewport.okFromForm Then tell(viewport.form.cboLayoutName.Text & " " & viewport.cboScaleOption & " " & viewport.cboUserScale)
    End Sub

    ''' <summary>Deletes the ticked entries of the drawing's named objects dictionary.</summary>
    <CommandMethod("CSDDELETENOD")>
    Public Sub deleteNOD()
        Call New clsEntityDictionary().listNODEntries()
    End Sub

    ''' <summary>The GUIDs in use in the drawing and their drawing numbers (the _GUID_ dictionary).</summary>
    <CommandMethod("CSDINUSE")>
    Public Sub inUse()
        Dim records As New List(Of clsKeyAndData)
        Call New clsEntityDictionary().returnAllKeyData("_GUID_", records)
        Dim display As New clsFrmInUse
        display.message = "GUIDs in use in the drawing"
        display.heading1 = "GUID"
        display.heading2 = "Drawing number"
        display.moreDisplay = records.Select(Function(r) r.key & "|" & r.data).ToList()
        display.showForm()
    End Sub

    ''' <summary>Picks a road of the drawing (an alignment, or Enter for the list) and names it.</summary>
    <CommandMethod("CSDSELECTROAD")>
    Public Sub selectRoad()
        fixupdrawingdata()
        Dim alignment As String = ""
        Dim road As clsNRRoad = Nothing
        If Not nrselectRoadFORM(alignment, False, road) Then Exit Sub
        If road IsNot Nothing Then tell("Road " & road.name) Else tell("Alignment " & alignment & " (no road of the road list is on it)")
    End Sub

#End Region

End Class

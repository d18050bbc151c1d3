Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports CadApp = Bricscad.ApplicationServices.Application

' The drainage, sight distance, section checking and surface jobs, each run through its
' command as the host runs it: typed answers for the prompts and the dialogs (CadHost.Dialogs.Drive,
' as the host runner drives them), or a driver acting on the dialog.
Public Class Part001DrainJobsTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    Private Shared Sub Run(command As Action, answers As String, Optional driver As Action(Of Form) = Nothing)
        Editor.InputReader = New StringReader(answers.Replace("|", vbLf) & vbLf)
        CadApp.DialogDriver = If(driver, AddressOf CadHost.Dialogs.Drive)
        Try
            command()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
    End Sub

    Private Shared Function Unique(prefix As String) As String
        Return prefix & Now.Ticks
    End Function

    <Fact>
    Public Sub PitShape_IsReadBackWithItsSizesFromTheSettingsFileItMakes()
        Dim name As String = Unique("Pit")
        File.Delete(returnCurrentDrawing().globals.globalsFileName())
        Run(Sub() Call New torriRiaCommands().pitShape(), "cmdAdd|txtEntered=" & name & "|cmdOK|txtdBottomLength=0.6|cmdOK")
        Dim nextSession As New clsNewGlobals With {.parentClass = returnCurrentDrawing()}
        nextSession.readBasics("")
        Assert.Equal("0.6", nextSession.findPitShape(name).txtdBottomLength.text)
    End Sub

    <Fact>
    Public Sub SightDistances_SelectsAHeldTableByName()
        Dim first As String = Unique("SightA")
        Dim second As String = Unique("SightB")
        ' Each table added gets a row of its four figures in the grid.
        Run(Sub() Call New torriRiaCommands().sightDistances(),
            "txtEntered=" & first & "|cmdOK|txtEntered=" & second & "|cmdOK|cboCurrentItem=" & first & "|txtsDescription=Urban|cmdOK",
            Sub(f)
                For Each speed As String In If(TypeOf f Is frmSightDistances, {"60", "80"}, {})
                    CadHost.Dialogs.Answer(f, "cmdAdd")
                    CType(f.Controls.Find("flexSpeeds", True)(0), DataGridView).Rows.Add(speed, "65", "105", "300")
                Next
                CadHost.Dialogs.Drive(f)
            End Sub)
        Assert.Equal("Urban", returnCurrentDrawing().globals.findSighDistance(first).txtsDescription.text)
        ' The tables as the next session reads them.
        Dim nextSession As New clsNewGlobals With {.parentClass = returnCurrentDrawing()}
        nextSession.readBasics("")
        Assert.Equal({"60 65 105 300", "80 65 105 300"}, {first, second}.Select(Function(n) String.Join(" ", nextSession.findSighDistance(n).gridVar.Select(Function(r) r.colSpeed.text & " " & r.colStop.text & " " & r.colMan.text & " " & r.colOver.text))))
    End Sub

    <Fact>
    Public Sub RoadSight_SavesTheRoadsTwoWaySetting()
        ' A speed row from chainage 25 is added; the next opening shows it again and saves what it shows.
        Run(Sub() Call New torriRiaCommands().roadSight(), "R1|chkTwoWay=1|cmdOK",
            Sub(f)
                If TypeOf f Is frmRoadSightDist7 Then CType(f.Controls.Find("flexRoadSpeeds", True)(0), DataGridView).Rows.Add("25")
                CadHost.Dialogs.Drive(f)
            End Sub)
        Run(Sub() Call New torriRiaCommands().roadSight(), "R1|cmdOK")
        Assert.Equal("1", returnCurrentDrawing().findRoadByName("R1").testfrmRoadSightDist7.chkTwoWay.text)
        Assert.Contains("25", returnCurrentDrawing().findRoadByName("R1").testfrmRoadSightDist7.gridVar.Select(Function(r) r.colChain.text))
    End Sub

    <Fact>
    Public Sub RoadSight_ANewRoadNameCancelledLeavesNoRoad()
        Dim road As String = Unique("Typo")
        Run(Sub() Call New torriRiaCommands().roadSight(), road & "|")
        Assert.False(Directory.Exists(pbFixed(zdat.filePaths.newRoadsfolder) & road))
    End Sub

    <Fact>
    Public Sub CheckSections_OpensOneWindowForTheRoad()
        Dim shown As String = Nothing
        Run(Sub() Call New torriRiaCommands().checkSections(), "R1",
            Sub(f)
                shown = f.Controls.Find("lblRoad", True)(0).Text
                f.Close()
            End Sub)
        Assert.Equal("R1", shown)
        Assert.Empty(clsCheckSections.checkSectionList)
    End Sub

    <Fact>
    Public Sub PitToRoad_SavesTheSearchDistances()
        Run(Sub() Call New torriRiaCommands().pitToRoad(), "txtOther=60|cmdOK")
        Assert.Contains("|60|", File.ReadAllText(returnCurrentDrawing().pitRoadOffsets.saveFileName()))
    End Sub

    <Fact>
    Public Sub PitToRoad_CancelKeepsThePitsRoads()
        returnCurrentDrawing().checkpitoffsets()
        returnCurrentDrawing().pitRoadOffsets.addPit(901).roads(0).roadName = "R1"
        Run(Sub() Call New torriRiaCommands().pitToRoad(), "cmdCancel")
        Assert.Equal("R1", returnCurrentDrawing().pitRoadOffsets.pitDict(901).roads(0).roadName)
    End Sub

    <Fact>
    Public Sub XmlSurfaces_ReadsTheTickedSurface()
        Dim name As String = Unique("XmlGround")
        Dim file As String = Path.Combine(Path.GetTempPath(), name & ".xml")
        IO.File.WriteAllText(file, "<LandXML><Units><Metric linearUnit=""meter""/></Units><Surfaces><Surface name=""" & name & """><Definition>" &
            "<Pnts><P id=""1"">0 0 10</P><P id=""2"">0 100 11</P><P id=""3"">100 100 12</P><P id=""4"">100 0 11</P></Pnts>" &
            "<Faces><F>1 2 3</F><F>1 3 4</F></Faces></Definition></Surface></Surfaces></LandXML>")
        Run(Sub() Call New torriRiaCommands().xmlSurfaces(), file & "|cmdAllOn|cmdOK")
        Dim number As Integer = zdat.mysurface.findSurface(name)
        ' A LandXML point is northing, easting, level: the surface rises 1 per 100 both ways.
        Assert.Equal(10.75, zdat.mysurface.getHeight(number, 50, 25), 6)
    End Sub

    <Fact>
    Public Sub DuplicateSurfaces_ListsEachHeldNameOnce()
        Dim name As String = Unique("DupGround")
        zdat.mysurface.setUpNewName(name)
        Dim listed As New List(Of String)
        Dim driver As Action(Of Form) = Sub(f)
                                            listed.AddRange(CType(f.Controls.Find("lstDuplicateNames", True)(0), ListBox).Items.Cast(Of String)())
                                            f.Close()
                                        End Sub
        Run(Sub() Call New torriRiaCommands().duplicateSurfaces(), name & ",NoSuchSurface", driver)
        Run(Sub() Call New torriRiaCommands().duplicateSurfaces(), name, driver)
        Assert.Equal({name}, listed)
    End Sub

    ''' <summary>
    ''' A drainage network of the drawing, as the network's own code builds one from the lines on a
    ''' layer: an outlet pipe from (0,0) to (50,0), a branch up to (50,50) and a run on to (150,0);
    ''' saved and read back, as the drawing's networks are read.
    ''' </summary>
    Private Shared Function Network(name As String) As clsDrainNetwork1
        fixupdrawingdata()
        Dim colour As modStructFromRoads.myColourRec
        zdat.myLayers.createLayer(name, colour, "Continuous", 0, False)
        Dim outlet As String = Nothing
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            For Each p As Double() In New Double()() {New Double() {0, 0, 50, 0}, New Double() {50, 0, 50, 50}, New Double() {50, 0, 100, 0}, New Double() {100, 0, 150, 0}}
                Dim pipe As New Line(New Point3d(p(0), p(1), 0), New Point3d(p(2), p(3), 0)) With {.Layer = name}
                ms.AppendEntity(pipe)
                If outlet Is Nothing Then outlet = pipe.Handle.ToString()
            Next
            tr.Commit()
        End Using
        Dim made As New clsDrainNetwork1
        made.txtsNetworkName.text = name
        made.settype("")
        made.createNetworkWATERSUPPLY(name, "")
        made.createnetBranchingNetwork(outlet, New Point3d(10, 0, 0), False, False)
        made.save()
        Dim saved As New clsDrainNetwork1
        saved.networkGUID.text = made.networkGUID.text
        saved.read()
        drawingData.pipenetworks.networks.Add(saved)
        Return saved
    End Function

    <Fact>
    Public Sub DrainSelect_TakesTheNetworkChosenByName()
        Dim name As String = Unique("Net")
        Network(name)
        Dim told As New StringWriter
        Editor.Output = told
        Try
            Run(Sub() Call New torriRiaCommands().drainSelect(), "|lstNetworks=" & name & "|cmdOK")
        Finally
            Editor.Output = Console.Out
        End Try
        Assert.Contains("Network " & name & ": 5 pits, 4 pipes", told.ToString())
    End Sub

    <Fact>
    Public Sub DrainDeletePipe_AsksAboutTheUpstreamPipesKeepsThemOnNoAndDeletesThemOnYes()
        Network(Unique("Net"))
        Dim question As String = Nothing
        Dim answer As String = "cmdCancel"
        Dim driver As Action(Of Form) = Sub(f)
                                            question = f.Controls.Find("Label1", True)(0).Text
                                            CType(f.Controls.Find(answer, True)(0), Button).PerformClick()
                                        End Sub
        Dim told As New StringWriter
        Editor.Output = told
        Try
            Run(Sub() Call New torriRiaCommands().drainDeletePipe(), "75,0", driver)
            answer = "cmdOK"
            Run(Sub() Call New torriRiaCommands().drainDeletePipe(), "75,0", driver)
        Finally
            Editor.Output = Console.Out
        End Try
        Assert.Equal("The selected pipe has upstream pipes. Do you want to delete all the pipes?", question)
        Assert.Matches("(?s): 4 pipes.*: 2 pipes", told.ToString())
    End Sub

    <Fact>
    Public Sub DrainResults_ShowsTheCatchmentAndPipeFlows()
        Dim made As clsDrainNetwork1 = Network(Unique("Net"))
        made.cboLocation.text = made.txtsNetworkName.text
        ' 2 ha at C 0.5 draining to the pit at the top of the run, (150,0).
        Dim top As Integer = made.pits.Single(Function(p) p.x = 150).globalPitID
        made.rationalCatchments.Add(New clsDrainRationalData With {.globalPitID = top, .area = 2, .cFactor = 0.5, .timeOfCOncentration = 5})
        Dim gauge As New clsRainTable0 With {.txtsLocation = made.cboLocation.text, .tables = New List(Of clsRainTable00)}
        gauge.tables.Add(New clsRainTable00 With {.cboReturnPeriod = "10"})
        gauge.tables(0).intensity.Add(New clsRainTable000 With {.time = 5, .intensity = 100})
        gauge.tables(0).intensity.Add(New clsRainTable000 With {.time = 10, .intensity = 50})
        drawingData.gauges.raingauges.Add(gauge)
        Run(Sub() Call New torriRiaCommands().drainResults(), "|lstNetworks=" & made.txtsNetworkName.text & "|cmdOK|10")
        Dim shown = Application.OpenForms.OfType(Of frmshowResults)().Where(Function(f) f.Text.Contains(made.txtsNetworkName.text)).ToList()
        Assert.Equal({"Catchment Flow Results " & made.txtsNetworkName.text & " 10", "Pipe Flow Results " & made.txtsNetworkName.text & " 10"}, shown.Select(Function(f) f.Text))
        Dim flow = Function(f As Form, pit As Integer, column As Integer) CStr(CType(f.Controls.Find("flexResults", True)(0), DataGridView).Rows.Cast(Of DataGridViewRow)().
            Single(Function(r) Val(r.Cells(0).Value) = pit).Cells(column).Value).Trim()
        ' Q = C i A / 360 (m3/s, shown in L/s), i read between 100 mm/h at 5 min and 50 at 10: at the pit, Tc 6 min (the
        ' least), i 90, 0.5 x 90 x 2 / 360 = 250.00 L/s; in the outlet pipe from (50,0), Tc 6 + 1 + 1 min down two pipes, i 70, 194.44 L/s.
        Assert.Equal("250.00", flow(shown(0), top, 6))
        Assert.Equal("194.44", flow(shown(1), made.pits.Single(Function(p) p.x = 50 AndAlso p.y = 0).globalPitID, 11))
        shown.ForEach(Sub(f) f.Close())
    End Sub

    <Fact>
    Public Sub EpanetPipeTable_ShowsThePipesEpanetFlow()
        Dim made As clsDrainNetwork1 = Network(Unique("Net"))
        made.pipes(0).epanetPipe.flow = 12.5
        ' A pipes table, as the tables file holds it, of one column: the flow (item 40) to 2 places.
        Dim table As New clsEpaTable0
        table.breakstring("Flows|0|Standard|Standard|2.5|2|0|0|Standard|3|Pipes\G#@40|2|Flow|L/s|10\#@\G#@")
        Assert.Equal("12.50", table.createItems(made)(0).text(1))
    End Sub

    <Fact>
    Public Sub DrainSurfaceLevels_TakesTheLevelsFromThePickedSurfaceAndSavesThem()
        ' A data folder of its own (the drawing's stored data location), so that the surface list
        ' holds this job's surfaces only; the tests' data folder is stored again after.
        Dim job As clsDirectories = zdat.filePaths
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "AdvRoads-10"))
        Call New clsARDDictionary().saveDataLocation(folder)
        zdat.filePaths = New clsDirectories()
        Try
            Dim made As clsDrainNetwork1 = Network(Unique("Net"))
            Dim epanetLine As String = File.ReadAllLines(made.basicNAME()).Single(Function(l) l.StartsWith("2009"))
            ' A surface rising 1 per 100 eastwards from level 10.
            Dim surface As String = Unique("Ground")
            CSDApi.Utilities.CreateCSDSurface("", surface, New List(Of BELVETECGeom.point) From {New BELVETECGeom.point(0, -100, 10),
                New BELVETECGeom.point(200, -100, 12), New BELVETECGeom.point(200, 100, 12), New BELVETECGeom.point(0, 100, 10)}, True, False, False, "standard", Nothing, Nothing, Nothing)
            Run(Sub() Call New torriRiaCommands().drainSurfaceLevels(), "|lstNetworks=" & made.txtsNetworkName.text & "|cmdOK|cboSurface=" & surface & "|cmdOK")
            ' The network as saved, read back as the drawing's networks are read.
            Dim saved As New clsDrainNetwork1
            saved.networkGUID.text = made.networkGUID.text
            saved.read()
            Assert.Equal(surface, saved.cboDesignSurface.text)
            Assert.Equal(11.5, saved.pits.Single(Function(p) p.x = 150).DTMSurfaceLevel, 6)
            ' The pipe from (100,0) to (150,0) as saved: its inverts the cover, wall and diameter
            ' (0.925) below the ground at its ends.
            Dim pipe() As String = Split(File.ReadAllLines(saved.pipeName()).Single(Function(l) l.StartsWith("5-3/")), "|")
            Assert.Equal({10.075, 10.575}, {Math.Round(Val(pipe(11)), 3), Math.Round(Val(pipe(12)), 3)})
            ' Its EPANET export line, saved again, is the line it was read from.
            Assert.Equal(epanetLine, File.ReadAllLines(saved.basicNAME()).Single(Function(l) l.StartsWith("2009")))
        Finally
            Call New clsARDDictionary().saveDataLocation(Part001FormsTests.LibraryStarted.DataFolder)
            zdat.filePaths = job
        End Try
    End Sub

    <Fact>
    Public Sub DrainExport_TheColumnAfterTheHglStandsUnderItsHeading()
        Dim made As clsDrainNetwork1 = Network(Unique("Net"))
        Dim config As New clsExportDrainage1
        For Each line As String In {"1|26|HGL", "2|21|Pipe ID"}
            Dim item As New clsExportDrainage0
            item.breakString(line)
            config.items.Add(item)
        Next
        Dim file As String = Path.Combine(Path.GetTempPath(), Unique("Export") & ".csv")
        made.export(config, file, "10")
        Dim lines() As String = IO.File.ReadAllLines(file)
        IO.File.Delete(file)
        ' The HGL's four points take one column, so the pipe's number stands under "Pipe ID".
        Dim column As Integer = Array.IndexOf(Split(lines(0), ","), "Pipe ID")
        Assert.Equal(CStr(made.pipes(0).globalPipeID), Split(lines(1), ",")(column))
    End Sub

    ' A branch laid on (0,0), (50,0), (100,0) whose middle IP is moved to (50,30): the old branch
    ' takes the edited alignment and its pits and pipes, as saved, follow it.
    <Fact>
    Public Sub MovedPits_TheOldBranchsPitsAndPipesFollowItsMovedIP()
        Dim net As New clsDrainBranchingNetwork1NOGOOD With {.networkGUID = Unique("Moved"), .ignoreSAVE = True}
        Dim laid = Function(middleY As Double)
                       Dim al As New clsMyAlignment
                       For Each ip As Double() In {New Double() {0, 0}, New Double() {50, middleY}, New Double() {100, 0}}
                           al.addHorizIP(ip)
                       Next
                       al.makeAlign(0)
                       al.expandAlign()
                       Return New clsDrainBranch0 With {.ParentNetwork = net, .branchNumber = 1, .branchAlignment = al}
                   End Function
        Dim oldBranch As clsDrainBranch0 = laid(0)
        oldBranch.createpitsfromAlignment(oldBranch.branchAlignment, 0)
        Try
            laid(30).checkformovedpits(net, oldBranch)
            Dim saved As New clsDrainBranch0 With {.ParentNetwork = net, .branchNumber = 1}
            saved.read()
            ' Each pipe is now Sqr(50^2 + 30^2) = 58.31 long, the middle pit at (50,30) and chainage 58.31.
            Assert.Equal({"50,30,58.31"}, saved.pits.Where(Function(p) p.localLinePitIPTPid = "2").Select(Function(p) p.x & "," & p.y & "," & Math.Round(p.chainage, 2)))
            Assert.Equal({58.31, 58.31}, saved.pipes.Select(Function(p) Math.Round(p.pipeLength, 2)))
        Finally
            Directory.Delete(net.networkFolder(), True)
        End Try
    End Sub

End Class

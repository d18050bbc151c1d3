Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports CadApp = Bricscad.ApplicationServices.Application

' The road and driveway profile screens, run through their commands as the host runs
' them: typed answers for the prompts, and a dialog driver acting on each dialog once it is shown.
Public Class Part001ProfileTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    Private Shared Function Ctl(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Runs the command with the answers typed; drive acts on each dialog shown, a failure in it is thrown here.</summary>
    Private Shared Sub RunCommand(command As Action, answers As String, drive As Action(Of Form))
        Dim failure As Exception = Nothing
        Editor.InputReader = New StringReader(answers)
        CadApp.DialogDriver = Sub(f)
                                  Try
                                      drive(f)
                                  Catch ex As Exception
                                      If failure Is Nothing Then failure = ex
                                  End Try
                                  If f.Visible Then f.Close()
                              End Sub
        Try
            command()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub RoadProfile_ProfileButtonAddsAProfileBand()
        Dim added As Integer = -1
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       If TypeOf f Is frmProfLevels Then
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       ElseIf TypeOf f Is frmRoadProfilePlotting Then
                           Dim items = CType(f, frmRoadProfilePlotting).plotItems.plotProfiles
                           Dim before As Integer = items.Count
                           Ctl(Of ComboBox)(f, "cboUpdateMethod").Text = "Manual Update"
                           Ctl(Of Button)(f, "cmdVC").PerformClick()
                           added = items.Count - before
                       End If
                   End Sub)
        Assert.Equal(1, added)
    End Sub

    <Fact>
    Public Sub RoadProfile_ChainagesDialogOpensAndKeepsItsValues()
        Dim editing As Boolean, reopened As String = Nothing
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       If TypeOf f Is frmProfSectionLines42 AndAlso editing Then
                           reopened = Ctl(Of TextBox)(f, "txtsHeading1").Text
                       ElseIf TypeOf f Is frmProfSectionLines42 Then
                           Ctl(Of TextBox)(f, "txtsHeading1").Text = "Lines A"
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       ElseIf TypeOf f Is frmRoadProfilePlotting Then
                           Dim grid = Ctl(Of DataGridView)(f, "flexProfilePlotting")
                           Ctl(Of ComboBox)(f, "cboUpdateMethod").Text = "Manual Update"
                           Ctl(Of Button)(f, "cmdChainages").PerformClick()
                           editing = True
                           grid.CurrentCell = grid.Rows(CType(f, frmRoadProfilePlotting).plotItems.plotProfiles.Count - 1).Cells(0)
                           Ctl(Of Button)(f, "cmdEdit").PerformClick()
                       End If
                   End Sub)
        Assert.Equal("Lines A", reopened)
    End Sub

    ' Plot to Layout gives the layout the band's viewport onto R1's plan (its middle, 15 m
    ' each side), once however often it plots, also from the band read back from R1's saved list (as
    ' a new session reads it).
    <Fact>
    Public Sub RoadProfile_AddPlanViewportPlotsWithTheNewBand()
        Dim added As Integer = -1, views As List(Of String) = Nothing, reopened As List(Of String) = Nothing
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       If TypeOf f Is frmProfPlanViewport Then
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       ElseIf TypeOf f Is frmRoadProfilePlotting Then
                           Dim items = CType(f, frmRoadProfilePlotting).plotItems.plotProfiles
                           Dim before As Integer = items.Count
                           Ctl(Of ComboBox)(f, "cboOptions").Text = "Add Plan Viewport"
                           added = items.Count - before
                           Ctl(Of Button)(f, "cmdPlotToLayout").PerformClick()
                           Ctl(Of Button)(f, "cmdPlotToLayout").PerformClick()
                           views = LayoutViewports(CType(f, frmRoadProfilePlotting).layoutName)
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       End If
                   End Sub)
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       Dim items = CType(f, frmRoadProfilePlotting).plotItems.plotProfiles
                       Ctl(Of Button)(f, "cmdPlotToLayout").PerformClick()
                       reopened = LayoutViewports(CType(f, frmRoadProfilePlotting).layoutName)
                       items.RemoveAt(items.Count - 1) ' R1's list is saved without it: other tests plot R1 to the layout
                       Ctl(Of Button)(f, "cmdOK").PerformClick()
                   End Sub)
        CadApp.SetSystemVariable("TILEMODE", 1) ' making the viewport made paper space current; the other tests draw in model space
        Assert.Equal(1, added)
        Assert.Equal({"1000,1060 30"}, views)
        Assert.Equal({"1000,1060 30"}, reopened)
    End Sub

    ' A viewport the user erased (its saved handle no longer in the drawing) is made anew.
    <Fact>
    Public Sub RoadProfile_PlanViewportErasedIsMadeAgain()
        Dim views As List(Of String) = Nothing
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       If TypeOf f Is frmProfPlanViewport Then
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       ElseIf TypeOf f Is frmRoadProfilePlotting Then
                           Ctl(Of ComboBox)(f, "cboOptions").Text = "Add Plan Viewport"
                           Ctl(Of Button)(f, "cmdPlotToLayout").PerformClick()
                           EraseLayoutViewports(CType(f, frmRoadProfilePlotting).layoutName)
                           Ctl(Of Button)(f, "cmdPlotToLayout").PerformClick()
                           views = LayoutViewports(CType(f, frmRoadProfilePlotting).layoutName)
                           Dim items = CType(f, frmRoadProfilePlotting).plotItems.plotProfiles
                           items.RemoveAt(items.Count - 1) ' a plot saved R1's list with it: saved again without it
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       End If
                   End Sub)
        CadApp.SetSystemVariable("TILEMODE", 1)
        Assert.Equal({"1000,1060 30"}, views)
    End Sub

    Private Shared Sub EraseLayoutViewports(layout As String)
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim layouts As DBDictionary = tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
            Dim space As BlockTableRecord = tr.GetObject(CType(tr.GetObject(layouts.GetAt(layout), OpenMode.ForRead), Layout).BlockTableRecordId, OpenMode.ForRead)
            For Each v In space.Cast(Of ObjectId)().Select(Function(id) tr.GetObject(id, OpenMode.ForWrite)).OfType(Of Viewport)().Skip(1).ToList()
                v.Erase()
            Next
            tr.Commit()
        End Using
    End Sub

    ''' <summary>The views of the layout's viewports onto model space (not the layout's own paper viewport).</summary>
    Private Shared Function LayoutViewports(layout As String) As List(Of String)
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim layouts As DBDictionary = tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
            Dim space As BlockTableRecord = tr.GetObject(CType(tr.GetObject(layouts.GetAt(layout), OpenMode.ForRead), Layout).BlockTableRecordId, OpenMode.ForRead)
            Return space.Cast(Of ObjectId)().Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of Viewport)().Skip(1).
                Select(Function(v) v.ViewTarget.X & "," & v.ViewTarget.Y & " " & v.ViewHeight).ToList()
        End Using
    End Function

    Private Shared Function ModelSpaceCount() As Integer
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Return CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId)().Count()
        End Using
    End Function

    <Fact>
    Public Sub RoadProfile_UpdatesReplaceTheEarlierPlot()
        Dim opened, updated As Integer
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       opened = ModelSpaceCount()
                       For i As Integer = 1 To 2
                           Ctl(Of Button)(f, "cmdDown").PerformClick()
                           Ctl(Of Button)(f, "cmdUP").PerformClick()
                       Next
                       updated = ModelSpaceCount()
                   End Sub)
        Assert.Equal(opened, updated)
    End Sub

    Private Shared Function ModelSpaceTexts() As List(Of String)
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Return ms.Cast(Of ObjectId)().Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of DBText)().Select(Function(t) t.TextString).ToList()
        End Using
    End Function

    ' Each schematic band added from the screen draws on R1 (a 40 m curve at chainage 60 on
    ' a 120 m straight; no superelevation here, so that band draws its frame and headings).
    ' The VC band's defaults label the curve's length as well as the two 40 m tangents.
    <Fact>
    Public Sub RoadProfile_SchematicBandsDrawTheRoadsData()
        Dim texts As List(Of String) = Nothing
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       If TypeOf f Is frmRoadProfilePlotting Then
                           For Each band As String In {"VC Schematic", "Geometry Schematic", "Super Elevation Schematic"}
                               Ctl(Of ComboBox)(f, "cboOptions").Text = band
                           Next
                           texts = ModelSpaceTexts()
                       Else
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       End If
                   End Sub)
        Assert.Contains("Superelevation", texts)
        Assert.Equal(3, texts.Where(Function(t) t = "L=40.000(m)").Count())
        Assert.Contains(texts, Function(t) t.Contains("120.000"))
    End Sub

    <Fact>
    Public Sub RoadProfile_PlotToFileWritesTheLayoutsDrawing()
        Dim file As String = zdat.filePaths.datafolder & "Profiles\Prof-R1.dwg"
        If IO.File.Exists(file) Then IO.File.Delete(file)
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f) If TypeOf f Is frmRoadProfilePlotting Then Ctl(Of Button)(f, "cmdFile").PerformClick())
        Assert.True(IO.File.Exists(file))
    End Sub

    ''' <summary>The keys of model space's entities (their band's drawing ID), a text's followed by its string.</summary>
    Private Shared Function ModelSpaceKeys() As List(Of String)
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Return ms.Cast(Of ObjectId)().Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), Entity)).Where(Function(e) e.XData IsNot Nothing).
                Select(Function(e) CStr(e.XData.AsArray()(1).Value) & TryCast(e, DBText)?.TextString).ToList()
        End Using
    End Function

    ' R1 opens on the shipped bands with the levels at its stations: at the IP (60) of its
    ' 40 m curve between +5 % and -3.333 %, 103 - 0.08333 x 40 / 8 = 102.583.
    <Fact>
    Public Sub RoadProfile_OpensWithTheLevelsAtItsStations()
        Dim key As String = Nothing
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f) key = "DRV|0|" & CType(f, frmRoadProfilePlotting).plotItems.returnFirstInstance("ProfileVC").drawingID & "|")
        Assert.Contains(key & "102.583", ModelSpaceKeys())
    End Sub

    ' The driveway's level at a station: at the IP (20) of its 10 m curve between +5 % and
    ' -5 %, 101 - 0.1 x 10 / 8 = 100.875.
    <Fact>
    Public Sub DrivewayProfile_PlotsTheBandsOnTheDrivewaysProfile()
        Dim folder As String = zdat.filePaths.datafolder & "DriveWays\DW19"
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(folder & "\Design.VC.Txt", "0,100,0,0,0,|20,101,10,0,0,|30,100.5,0,0,0,|")
        Dim key As String = Nothing
        RunCommand(AddressOf New torriRiaCommands().drivewayProfile, "DW19" & vbLf,
                   Sub(f) key = "DRV|0|" & CType(f, frmProfMainForm).plotItems.returnFirstInstance("ProfileVC").drawingID & "|")
        Assert.Contains(key & "100.875", ModelSpaceKeys())
    End Sub

    ' The vehicle library of the settings' common folder is read at the start.
    <Fact>
    Public Sub DrivewayProfile_DriveClearancesOpens()
        Dim vehicles As List(Of String) = Nothing
        RunCommand(AddressOf New torriRiaCommands().drivewayProfile, "DW19" & vbLf,
                   Sub(f)
                       If TypeOf f Is frmProfVehicleEnvelope Then
                           vehicles = Ctl(Of ComboBox)(f, "cboVehicle").Items.Cast(Of Object)().Select(Function(v) v.ToString()).ToList()
                       ElseIf TypeOf f Is frmProfMainForm Then
                           Ctl(Of Button)(f, "cmdEnvelope").PerformClick()
                       End If
                   End Sub)
        Assert.Contains("Car", vehicles)
    End Sub

    ' A Drive Clearances band draws its vehicle's envelope, the lowest underside as it drives
    ' the driveway on both wheels. A vehicle whose underside stands 0.1 above its wheels on a 12 %
    ' straight: the envelope stands 0.1 / cos(atan 0.12) = 0.1007 above the profile band's line.
    <Fact>
    Public Sub DrivewayProfile_DriveClearancesDrawTheVehiclesEnvelope()
        Dim folder As String = zdat.filePaths.datafolder & "DriveWays\DW32"
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(folder & "\Design.VC.Txt", "0,100,0,0,0,|30,103.6,0,0,0,|")
        zdat.globalVehicleCollection.createNewVehicle("Low32").breakString("1|4|Low32|\G#@0|0.1|5|0.1\#@")
        Dim keys As List(Of String) = Nothing
        Try
            RunCommand(AddressOf New torriRiaCommands().drivewayProfile, "DW32" & vbLf,
                       Sub(f)
                           If TypeOf f Is frmProfVehicleEnvelope Then
                               Ctl(Of ComboBox)(f, "cboVehicle").Text = "Low32"
                               Ctl(Of Button)(f, "cmdOK").PerformClick()
                           ElseIf TypeOf f Is frmProfLevels Then
                               Ctl(Of Button)(f, "cmdOK").PerformClick()
                           ElseIf TypeOf f Is frmProfMainForm Then
                               Ctl(Of Button)(f, "cmdVC").PerformClick()
                               Ctl(Of Button)(f, "cmdEnvelope").PerformClick()
                               Dim bands = CType(f, frmProfMainForm).plotItems.plotProfiles
                               keys = bands.Skip(bands.Count - 2).Select(Function(b) "DRV|0|" & b.drawingID & "|").ToList() ' the profile band, the envelope band
                           End If
                       End Sub)
        Finally
            zdat.globalVehicleCollection.delete("Low32")
        End Try
        Dim profile As Polyline = ModelSpacePolyline(keys(0)), envelope As Polyline = ModelSpacePolyline(keys(1))
        Dim p0 = profile.GetPoint2dAt(0), p1 = profile.GetPoint2dAt(1), mid = envelope.GetPoint2dAt(envelope.NumberOfVertices \ 2)
        Dim clearance As Double = (mid.Y - (p0.Y + (p1.Y - p0.Y) * (mid.X - p0.X) / (p1.X - p0.X))) * 3.6 / (p1.Y - p0.Y)
        Assert.Equal(0.1007, clearance, 4)
    End Sub

    Private Shared Function ModelSpacePolyline(key As String) As Polyline
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Return ms.Cast(Of ObjectId)().Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of Polyline)().
                Single(Function(p) p.XData IsNot Nothing AndAlso CStr(p.XData.AsArray()(1).Value) = key)
        End Using
    End Function

    <Fact>
    Public Sub RoadProfile_UnknownRoadGetsTheMessageAndNoScreen()
        Dim shown As New List(Of String)
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "ZZCHK9" & vbLf, Sub(f) shown.Add(CadHost.Dialogs.Prompt(f)))
        Assert.Single(shown)
        Assert.Contains("Error.  Road has to exist", shown(0))
        Assert.False(IO.Directory.Exists(zdat.filePaths.datafolder & "Roads\ZZCHK9"))
    End Sub

    <Fact>
    Public Sub ProfileScales_SavedInTheRoadsFolderAndShownOnReopen()
        Dim margin As String = CStr(Now.Ticks Mod 1000), reopened As String = Nothing
        RunCommand(AddressOf New torriRiaCommands().profileScales, "R1" & vbLf,
                   Sub(f)
                       Ctl(Of TextBox)(f, "txtDLeftMargin").Text = margin
                       Ctl(Of Button)(f, "cmdOK").PerformClick()
                   End Sub)
        RunCommand(AddressOf New torriRiaCommands().profileScales, "R1" & vbLf, Sub(f) reopened = Ctl(Of TextBox)(f, "txtDLeftMargin").Text)
        Assert.Equal(margin, reopened)
        ' The road's folder, beside its design profile, whatever spelling of it the code writes through.
        Assert.True(File.Exists(pbFixed(zdat.filePaths.datafolder) & "Roads/R1/objectProfile.objProfile"))
    End Sub

    ' An Option 79 band picked on the screen joins the list once, and an edit of it keeps it
    ' there once.
    <Fact>
    Public Sub RoadProfile_Option79BandAddedOnceAndKeptOnceOnEdit()
        Dim added As Integer = -1, edited As Integer = -1
        RunCommand(AddressOf New torriRiaCommands().roadProfile, "R1" & vbLf,
                   Sub(f)
                       If TypeOf f Is frmProfRaw79 Then
                           Ctl(Of Button)(f, "cmdOK").PerformClick()
                       ElseIf TypeOf f Is frmRoadProfilePlotting Then
                           Dim items = CType(f, frmRoadProfilePlotting).plotItems.plotProfiles
                           Dim before As Integer = items.Count
                           Ctl(Of ComboBox)(f, "cboUpdateMethod").Text = "Manual Update"
                           CType(f, frmRoadProfilePlotting).rawOption79()
                           added = items.Count - before
                           Dim grid = Ctl(Of DataGridView)(f, "flexProfilePlotting")
                           grid.CurrentCell = grid.Rows(items.Count - 1).Cells(0)
                           Ctl(Of Button)(f, "cmdEdit").PerformClick()
                           edited = items.Count - before
                           While items.Count > before
                               items.RemoveAt(items.Count - 1)
                           End While
                       End If
                   End Sub)
        Assert.Equal(1, added)
        Assert.Equal(1, edited)
    End Sub

    ' The datum figure set to the right of a profile drawn without section classes stands past
    ' the plot's right end (120), as the left setting puts it before the start.
    <Fact>
    Public Sub ProfileDatum_SetRightStandsPastThePlotsEnd()
        Dim basics As New clsfrmProfBasics
        basics.data.cboDatumJustify = "Right"
        Dim common As New clsFrmProfilePlotCommonData With {.datumLevel = 100, .maximumXValuePlotted = 120}
        common.passInBasicSettings(basics)
        basics.setCommonSettings(common)
        Dim plotting As New List(Of clsMyObjectCollection)
        basics.drawTheDataNow(0, 0, 0, plotting, False, New clsFrmOriginAdjustments)
        Assert.Equal(120 + basics.data.txtDTextStartEndOffset + basics.data.txtdXOffset, plotting(0).text(0).x, 6)
    End Sub

    ' A new grid's level figures stand outside it: on the right edge (100) they run on from their
    ' tick, on the left edge (0) they end at theirs.
    <Fact>
    Public Sub ProfileGrid_LevelFiguresStandOutsideTheGrid()
        Dim locals As New clsObjLocals With {.datumElevation = 100, .maxminOfData4 = New clsMaxMinVals With {.xmin = 0, .ymax = 110}}
        Dim grid As New clsObjProfileGrid3(False, 3) With {.parent = New clsObjPlotItems1(New clsObjGlobals With {.xScale = 1, .yScale = 1}, locals, True)}
        grid.txtdIntervalHM.setTextAndCompute("20")
        grid.txtdIntervalHS.setTextAndCompute("10")
        grid.txtdIntervalVM.setTextAndCompute("10")
        grid.txtdIntervalVS.setTextAndCompute("5")
        grid.txtdTickVM.setTextAndCompute("1")
        grid.txtdTextSizeVM.setTextAndCompute("2")
        grid.roundChainages(0, 100)
        grid.lowYValue()
        Dim plotting As New clsMyObjectCollection
        grid.plotHorizontals(plotting)
        Assert.Equal("TextLeft", String.Join(",", plotting.text.Where(Function(t) t.x > 50).Select(Function(t) t.horizontalMode).Distinct()))
        Assert.Equal("TextRight", String.Join(",", plotting.text.Where(Function(t) t.x < 50).Select(Function(t) t.horizontalMode).Distinct()))
    End Sub

    ' A grade or length line clipped by the plot's chainage window (50 to 100) gets the
    ' continuation arrow at its clipped end: the first grade line (0 to 60) and the curve's length
    ' line (40 to 80) at 50, the second grade line (60 to 120) at 100; their other ends keep the
    ' normal arrow.
    <Fact>
    Public Sub ProfileLevels_ClippedLinesGetTheContinuationArrowAtTheClippedEnd()
        Dim vc As New clsVCCopy
        vc.breakString("0,100,0,0,0,|60,103,40,0,0,|120,101,0,0,0,|")
        Dim levels As New clsfrmProfLevels With {.chkProfileLineWork = "0", .cboNormalArrow = "Normal", .cboContinuationArrow = "Continued"}
        levels.gradeItems2.Add(New clsFrmProflevelsItemSelect With {.item = "Grade %", .show = "1"})
        levels.lengthItems3.Add(New clsFrmProflevelsItemSelect With {.item = "Length", .show = "1"})
        Dim common As New clsFrmProfilePlotCommonData
        common.passInBasicSettings(New clsfrmProfBasics)
        common.xScale = 1
        common.startChainage = 50
        common.endChainage = 100
        levels.setCommonSettings(common)
        levels.gatherProfileAndLevelDataDRIVEWAYS(vc, Nothing)
        levels.computeVCGradeAndLengPositions(0)
        levels.plotProfileLine()
        Dim plotting As New List(Of clsMyObjectCollection)
        levels.drawTheDataNow(0, 0, 0, plotting, False, New clsFrmOriginAdjustments)
        Dim blocks = plotting(0).blocks
        Assert.Equal({50.0, 50.0, 100.0}, blocks.Where(Function(b) b.name = "Continued").Select(Function(b) b.x).OrderBy(Function(x) x))
        Assert.Equal({60.0, 60.0, 80.0}, blocks.Where(Function(b) b.name = "Normal").Select(Function(b) b.x).OrderBy(Function(x) x))
    End Sub

End Class

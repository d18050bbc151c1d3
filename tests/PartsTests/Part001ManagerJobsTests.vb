Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports CadApp = Bricscad.ApplicationServices.Application

' The profile manager, label, lot viewport, drawing dictionary and road pick jobs, each
' run through its command: typed answers for the prompts, a driver acting on its dialogs. Roads get
' a new name per run, since the road's settings file stays in the drawing's data folder.
Public Class Part001ManagerJobsTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    ''' <summary>Runs the command with the answers and the dialog driver; returns what it wrote.</summary>
    Private Shared Function Run(command As Action, answers As String, driver As Action(Of Form)) As String
        ' The editor's output is saved so the Finally block can put it back. The command's prompts
        ' read the answers line by line from the StringReader.
        Dim written As New StringWriter, before As TextWriter = Editor.Output
        Editor.InputReader = New StringReader(answers)
        Editor.Output = written
        ' Each dialog the command shows is handed to this driver, which fills its controls and
        ' clicks its buttons.
        CadApp.DialogDriver = driver
        Try
            command()
        Finally
            CadApp.DialogDriver = Nothing
            Editor.Output = before
        End Try
        ' The command's prompt text and messages are returned for the tests to search with
        ' Assert.Contains.
        Return written.ToString
    End Function

    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A new road of the drawing with one profile of its profile manager, saved.</summary>
    Private Shared Function RoadWithProfile(ByRef band As DATfrmProfileManagerSimple) As clsDummyRoad
        Dim drawing As clsALLData = returnCurrentDrawing()
        ' Now.Ticks gives each call a road name not used before.
        Dim name As String = "T" & Now.Ticks
        drawing.addRoad(name)
        band = New DATfrmProfileManagerSimple
        band.txtsProfileName.text = "Kerb"
        Dim road As clsDummyRoad = drawing.findRoadByName(name)
        ' The band is added before the save, so Settings.Obj holds it. Through ByRef, the caller
        ' keeps the same object the command later edits.
        road.profileManager.formBandlist.Add(band)
        road.save("")
        Return road
    End Function

    Private Shared Function Settings(road As clsDummyRoad) As String
        Return File.ReadAllText(pbFixed(zdat.filePaths.newRoadsfolder) & road.name.userName & "\Settings.Obj")
    End Function

    <Fact>
    Public Sub ProfileManager_EditsTheSelectedProfileAndSavesTheRoad()
        Dim band As DATfrmProfileManagerSimple = Nothing
        Dim road As clsDummyRoad = RoadWithProfile(band)
        ' The single answer names the road. The driver sees two dialogs: the manager with its
        ' tree, and then the simple profile editor that Edit opens from it.
        Run(Sub() Call New torriRiaCommands().profileManager(), road.name.userName & vbLf,
            Sub(f)
                If TypeOf f Is frmProfileManagerSimple Then
                    f.Controls.Find("txtsProfileName", True)(0).Text = "Kerb right"
                    Ctl(Of Button)(f, "cmdOK").PerformClick()
                Else
                    Dim tree As TreeView = Ctl(Of TreeView)(f, "TreeView1")
                    ' The first child of the first root node is the one band RoadWithProfile
                    ' added. Clicking Edit opens the editor, which the first branch handles; the
                    ' manager is then closed.
                    tree.SelectedNode = tree.Nodes(0).Nodes(0)
                    Ctl(Of Button)(f, "cmdEdit").PerformClick()
                    f.Close()
                End If
            End Sub)
        Assert.Equal("Kerb right", band.txtsProfileName.text)
        ' The saved line holds the band's GUID, an empty field and then the new name.
        Assert.Contains(band.GUID.text & "||Kerb right|", Settings(road))
    End Sub

    <Fact>
    Public Sub ProfileManagerSimple_AddsTheNewProfileToTheRoadAndSavesIt()
        Dim road As String = "T" & Now.Ticks
        ' A failure inside the driver is caught and the form closed, so the command can return.
        ' The exception is then rethrown once Run is done.
        Dim failure As Exception = Nothing
        Run(Sub() Call New torriRiaCommands().profileManagerSimple(), road & vbLf,
            Sub(f)
                Try
                    f.Controls.Find("txtsProfileName", True)(0).Text = "Lip left"
                    ' Apply saves the road and compares the drawing with its data as last saved
                    Ctl(Of Button)(f, "cmdApply").PerformClick()
                    Ctl(Of Button)(f, "cmdOK").PerformClick()
                Catch ex As Exception
                    failure = ex
                    f.Close()
                End Try
            End Sub)
        If failure IsNot Nothing Then Throw failure
        ' The command creates the road from the typed name, so it is looked up under that name
        ' afterwards.
        Dim saved As clsDummyRoad = returnCurrentDrawing().findRoadByName(road)
        ' Single also checks that the road has exactly one band.
        Assert.Equal("Lip left", CType(saved.profileManager.formBandlist.Single(), DATfrmProfileManagerSimple).txtsProfileName.text)
        Assert.Contains("|Lip left|", Settings(saved))
    End Sub

    <Fact>
    Public Sub ProfileStations_KeepsTheDialogsBandSettingsWithTheRoad()
        Dim road As String = "T" & Now.Ticks
        Run(Sub() Call New torriRiaCommands().profileStations(), road & vbLf,
            Sub(f)
                f.Controls.Find("txtdBandHeight", True)(0).Text = "12.5"
                Ctl(Of Button)(f, "cmdOK").PerformClick()
            End Sub)
        ' The road as its next opening reads it.
        Dim reopened As New clsDummyRoad
        reopened.name.userName = road
        reopened.read("")
        Assert.Equal("12.5", reopened.testfrmUSProfileChainage.txtdBandHeight.text)
    End Sub

    <Fact>
    Public Sub VgeProfiles_SavesTheGroupsChosenProfile()
        Dim band As DATfrmProfileManagerSimple = Nothing
        Dim road As clsDummyRoad = RoadWithProfile(band)
        ' Two answers are given: the road's name, then the group name Plan.
        Run(Sub() Call New torriRiaCommands().vgeProfiles(), road.name.userName & vbLf & "Plan" & vbLf,
            Sub(f)
                Dim grid As DataGridView = Ctl(Of DataGridView)(f, "DataGridView1")
                ' The new row names the profile "Kerb", the name RoadWithProfile gave the band.
                grid.Rows(grid.Rows.Add()).Cells(0).Value = "Kerb"
                Ctl(Of Button)(f, "cmdOK").PerformClick()
            End Sub)
        ' The group's one selection must point at the band by its GUID.
        Assert.Equal(band.GUID.text, road.profilesData.returnProfileCollection("Plan").profileSelection.Single().profilemanagerGUID)
        Assert.Contains("3051|Plan|", Settings(road))
    End Sub

    Private Shared Function ModelSpace(tr As Transaction, mode As OpenMode) As BlockTableRecord
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        ' The block table is opened for read; the model space record is opened in the mode asked
        ' for.
        Return tr.GetObject(CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), mode)
    End Function

    <Fact>
    Public Sub RotateLabels_DrawsTheStylesCircleAtTheCentre()
        Dim style As String = "Rot" & Now.Ticks
        zdat.localPlotItems.addStyle(New clsGenericLabelStyleItem(style, "ROADS"))
        ' No typed answers are given; the style, centre and radius all come through the dialog.
        Run(Sub() Call New torriRiaCommands().rotateLabels(), "",
            Sub(f)
                f.Controls.Find("cboStyle", True)(0).Text = style
                f.Controls.Find("txtCoords", True)(0).Text = "500,600"
                f.Controls.Find("txtradius", True)(0).Text = "10"
                Ctl(Of Button)(f, "cmdDraw").PerformClick()
                f.Close()
            End Sub)
        Using tr As Transaction = CadApp.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
            ' Every entity is opened for write so that the two found can be erased in this same
            ' transaction.
            Dim drawn = ModelSpace(tr, OpenMode.ForRead).Cast(Of ObjectId)().Select(Function(id) tr.GetObject(id, OpenMode.ForWrite)).ToList()
            Dim name As DBText = drawn.OfType(Of DBText)().Single(Function(t) t.TextString = style)
            Assert.Equal(500, name.AlignmentPoint.X, 6)
            Assert.Equal(600, name.AlignmentPoint.Y, 6)
            ' The circle is the polyline whose second extended-data value matches the text's,
            ' which ties the two drawn items of one label together.
            Dim circle As Polyline = drawn.OfType(Of Polyline)().Single(Function(p) p.XData.AsArray()(1).Value.Equals(name.XData.AsArray()(1).Value))
            ' Vertex 6 lies at x 510, the centre's 500 plus the radius of 10.
            Assert.Equal(510, circle.GetPoint2dAt(6).X, 6)
            name.Erase() : circle.Erase()   ' the next tests find the drawing as it was
            tr.Commit()
        End Using
    End Sub

    <Fact>
    Public Sub LegacyLabels_SkipThisDrawingWritesTheDrawingsSkipFile()
        ' An old label, and a label as this version draws them (a text without extra data).
        Dim labels As New List(Of DBText)
        Using tr As Transaction = CadApp.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
            ' Two labels are written, each with extended data under _A_A: its tag, then an empty
            ' string value.
            For Each tag As String In {"XT|1", "XR-S2|1"}
                Dim label As New DBText With {.TextString = tag}
                label.XData = New ResultBuffer(New TypedValue(CInt(DxfCode.ExtendedDataRegAppName), "_A_A"), New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), tag), New TypedValue(CInt(DxfCode.ExtendedDataAsciiString), Nothing))
                ModelSpace(tr, OpenMode.ForWrite).AppendEntity(label)
                tr.AddNewlyCreatedDBObject(label, True)
                labels.Add(label)
            Next
            tr.Commit()
        End Using
        ' Clearing the flag makes the command warn again, so the dialog is shown.
        returnCurrentDrawing().legacyLabelsWarnedAlready = False
        ' With skip ticked, the command writes this file in the temp directory.
        Dim skip As String = pbFixed(zdat.filePaths.tempDirectory) & "OldLabels.txt"
        Try
            Run(Sub() Call New torriRiaCommands().legacyLabels(), "",
                Sub(f)
                    Ctl(Of CheckBox)(f, "chkskipthisdraw").Checked = True
                    Ctl(Of Button)(f, "cmdOK").PerformClick()
                End Sub)
            Assert.Equal("Skipped", File.ReadAllText(skip).Trim())
        Finally
            ' The skip file and both labels are removed even when the assertion fails.
            File.Delete(skip)
            Using tr As Transaction = CadApp.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
                labels.ForEach(Sub(l) tr.GetObject(l.ObjectId, OpenMode.ForWrite).Erase())
                tr.Commit()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub LotViewport_AddsTheNewLayoutAndGivesTheUserScale()
        ' Mod binds tighter than &, so the name is Lot followed by at most five digits; ticks
        ' ending 1234567 give Lot34567.
        Dim layout As String = "Lot" & Now.Ticks Mod 100000
        Dim written As String = Run(Sub() Call New torriRiaCommands().lotViewport(), "",
            Sub(f)
                ' Two dialogs come up: the input box for the layout name, then the viewport form
                ' that sets the scale.
                If TypeOf f Is frmInputBox Then
                    f.Controls.Find("txtEntered", True)(0).Text = layout
                    Ctl(Of Button)(f, "cmdOK").PerformClick()
                Else
                    Ctl(Of ComboBox)(f, "cboScaleOption").Text = "User Scale"
                    Ctl(Of ComboBox)(f, "cboScale").Text = "250"
                    Ctl(Of Button)(f, "cmdAdd").PerformClick()
                End If
            End Sub)
        ' Adding the layout makes it current: model space is made current again for the jobs after.
        LayoutManager.Current.CurrentLayout = "Model"
        ' The command's output reports the layout with ScDrawUser3 and the scale 250.
        Assert.Contains(layout & " ScDrawUser3 250", written)
        Assert.Contains(layout, clsACW.getlayoutnames())
    End Sub

    <Fact>
    Public Sub DeleteNOD_RemovesTheTickedEntry()
        Dim name As String = "T" & Now.Ticks
        ' A named-dictionary entry with one key/data pair is made under the new name, for the
        ' dialog to list.
        Call New clsEntityDictionary().addKeyDataItemList(name, New List(Of clsKeyAndData) From {New clsKeyAndData With {.key = "k", .data = "d"}})
        Run(Sub() Call New torriRiaCommands().deleteNOD(), "",
            Sub(f)
                Dim list As CheckedListBox = Ctl(Of CheckedListBox)(f, "lstNames")
                ' The entry is found by its text in the list and ticked before OK.
                list.SetItemChecked(list.Items.IndexOf(name), True)
                Ctl(Of Button)(f, "cmdOK").PerformClick()
            End Sub)
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            ' After OK, the drawing's named objects dictionary no longer contains the ticked name.
            Assert.False(CType(tr.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForRead), DBDictionary).Contains(name))
        End Using
    End Sub

    <Fact>
    Public Sub InUse_ListsTheDrawingsGuids()
        Dim guid As String = System.Guid.NewGuid.ToString
        ' The new GUID is entered in the drawing's GUID list, and the number it gets there is kept
        ' to match against the dialog's rows.
        Dim number As String = zdat.guidList.returnDrawingIDfromGUID(guid, modEnums.sourceForDictionary.roadguid3, True).data
        Dim rows As New List(Of String)
        Run(Sub() Call New torriRiaCommands().inUse(), "",
            Sub(f)
                For Each row As DataGridViewRow In Ctl(Of DataGridView)(f, "DataGridView1").Rows
                    ' Each row is read as its first two cells joined by |, the same form the
                    ' assertion builds.
                    rows.Add(row.Cells(0).Value & "|" & row.Cells(1).Value)
                Next
                Ctl(Of Button)(f, "cmdOK").PerformClick()
            End Sub)
        Assert.Contains(guid & "|" & number, rows)
    End Sub

    <Fact>
    Public Sub SelectRoad_EnterPicksTheRoadFromTheList()
        ' The road list is the road designer's: example road R1 on its alignment stands in. The
        ' drawing's other data (drainage networks ...) is left unread when no job has read it.
        Dim made As Boolean = drawingData Is Nothing
        ' drawingData is only created when none exists. made records this, so the Finally block
        ' can set it back to Nothing.
        If made Then drawingData = New clsDrawingData With {.roads = New clsNRRoad2}
        Dim road As New clsNRRoad With {.name = "R1", .alignmentname = "R1"}
        ' The road is keyed by its GUID, and the Finally block removes it under that key.
        drawingData.roads.roads.Add(road.GUID, road)
        Try
            ' A lone line feed answers the prompt with Enter, which leads to the road list the
            ' driver picks from.
            Dim written As String = Run(Sub() Call New torriRiaCommands().selectRoad(), vbLf,
                Sub(f)
                    Ctl(Of ListBox)(f, "ListBox1").SelectedItem = "R1"
                    Ctl(Of Button)(f, "cmdOK").PerformClick()
                End Sub)
            ' The output names the road picked from the list.
            Assert.Contains("Road R1", written)
        Finally
            drawingData.roads.roads.Remove(road.GUID)
            If made Then drawingData = Nothing
        End Try
    End Sub

End Class

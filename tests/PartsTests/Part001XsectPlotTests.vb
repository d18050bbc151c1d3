Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports CadApp = Bricscad.ApplicationServices.Application

' Cross Section Plotting (CSDXSECTPLOT) run as a user runs it: road R1 over a surface of the job, a
' new chainage list, the preset Existing and Design Surface bands, then Update.
Public Class Part001XsectPlotTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    <Fact>
    Public Sub CrossSectionPlot_DrawsEachStationsGroundDesignHeadingsAndFigures()
        ' Ground around R1 (north from 1000,1000, 120 m long) rising 0.15 across it to the east and
        ' 0.025 along it to the north.
        Dim points As New List(Of BELVETECGeom.point)
        For Each x As Double In {960, 1160}
            For Each y As Double In {960, 1160}
                points.Add(New BELVETECGeom.point(x, y, 100 + 0.15 * (x - 1000) + 0.025 * (y - 1000)))
            Next
        Next
        ' A surface of the job away from the road, listed first, must not stand for the road's ground.
        CSDApi.Utilities.CreateCSDSurface("", "XS-AWAY", points.Select(Function(p) New BELVETECGeom.point(p.x - 500, p.y, p.z)).ToList(), True, False, False, "standard", Nothing, Nothing, Nothing)
        CSDApi.Utilities.CreateCSDSurface("R1", "R1-GROUND", points, True, False, False, "standard", Nothing, Nothing, Nothing)
        dropBandList()
        Dim listName As String = "XS" & Now.Ticks
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Dim before As List(Of ObjectId) = modelSpace(db)
        Dim onLayout As New List(Of Integer)
        Dim bands As Integer = 0
        runXsectPlot("R1", Sub(f)
                               If TypeOf f Is frmChainageManagement Then
                                   f.Controls.Find("txtNewName", True)(0).Text = listName
                                   CType(f.Controls.Find("cmdNew", True)(0), Button).PerformClick()
                               ElseIf TypeOf f Is frmXsectPlotUniversalBand Then
                                   f.Controls.Find("txtdHeadingHeight", True)(0).Text = "3"
                                   f.Controls.Find("txtdFiguresHeight", True)(0).Text = "2.5"
                                   ' The second band (Design) raises its leaders 3 from its line.
                                   bands += 1
                                   If bands = 2 Then f.Controls.Find("txtDCrankDistance", True)(0).Text = "3"
                                   CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                               ElseIf TypeOf f Is frmXsectPlotMain Then
                                   Dim main As frmXsectPlotMain = f
                                   f.Controls.Find("cboUpdateMethod", True)(0).Text = "Manual Update"
                                   CType(f.Controls.Find("chainageLists", True)(0), Button).PerformClick()
                                   main.cbochainagelist.Text = listName
                                   main.addSomething("Existing Surface", "STD")
                                   main.addSomething("Design Surface", "STD")
                                   main.cmdUpdate.PerformClick()
                                   For Each time As Integer In {1, 2}
                                       CType(f.Controls.Find("cmdPlotToLayout", True)(0), Button).PerformClick()
                                       onLayout.Add(layoutEntities(db, main.layoutName))
                                   Next
                               End If
                               f.Close()
                           End Sub)
        ' Plot to Layout again replaces the first plot on the layout.
        Assert.Equal(onLayout(0), onLayout(1))
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim drawn = modelSpace(db).Except(before).Select(Function(id) tr.GetObject(id, OpenMode.ForWrite)).ToList()
            Dim texts = drawn.OfType(Of DBText)().Select(Function(t) t.TextString).ToList()
            ' A ground and a design line at each of the list's 13 stations (0 to 120 every 10 m); the
            ' figures' leaders are single points (Existing) or two-point uprights (Design).
            Assert.Equal(26, drawn.OfType(Of Polyline)().Count(Function(p) p.NumberOfVertices > 2))
            Assert.Contains("Existing", texts)
            Assert.Contains("Design", texts)
            ' The heading column and datum text stand at the sheet's left edge (x 0), not 1000 left of it.
            Assert.InRange(drawn.OfType(Of DBText)().Min(Function(t) t.Position.X), -50, 0)
            ' Figures at chainage 0's offsets -10, 0 and 10 (right of the road is east): the ground
            ' rises 3 m across it, the design stays at the profile's 100.
            Assert.Equal(New String() {"98.500", "100.000", "101.500"}, texts.SkipWhile(Function(t) t <> "98.500").Take(3))
            ' Each offset's upright figures stand at its line in both bands: at chainage 0 (the sheet's first section)
            ' offset 0's (the line at x 50) at x 49, +10's inside the frame (0 to 100), and -10's, the first, upright
            ' too but right of its line (the frame's left edge), from x 1 to 3.5.
            Dim figures = drawn.OfType(Of DBText)().Where(Function(t) t.Rotation > 1 AndAlso t.Position.Y < 30 AndAlso t.Position.X < 140).ToList()
            Assert.Equal(New Double() {3.5, 3.5, 49, 49, 99, 99}, figures.Select(Function(t) Math.Round(t.Position.X, 3)).OrderBy(Function(x) x))
            ' Each figure's foot stands the text distance (1) above its leader's top, none below its
            ' band's line: Existing's (line y 0, leaders points on it) at y 1; Design's (line y 15,
            ' leaders up to y 18) at y 19.
            Assert.Equal(18, drawn.OfType(Of Polyline)().Single(Function(p) p.NumberOfVertices = 2 AndAlso p.StartPoint.X = 50 AndAlso p.StartPoint.Y = 15).EndPoint.Y, 3)
            Assert.Equal(New Double() {1, 1, 1, 19, 19, 19}, figures.Select(Function(t) Math.Round(t.Position.Y, 3)).OrderBy(Function(y) y))
            For Each e As DBObject In drawn
                e.Erase()
            Next
            tr.Commit()
        End Using
    End Sub

    <Fact>
    Public Sub SurfaceSourceBand_LabelsThePointsOfAJobSurface()
        Dim points As New List(Of BELVETECGeom.point)
        For Each x As Double In {960, 1160}
            For Each y As Double In {960, 1160}
                points.Add(New BELVETECGeom.point(x, y, 100 + 0.15 * (x - 1000)))
            Next
        Next
        CSDApi.Utilities.CreateCSDSurface("R1", "XS-SRC", points, True, False, False, "standard", Nothing, Nothing, Nothing)
        Dim texts As List(Of String) = plotR1(Sub(f)
                                                   If TypeOf f Is frmXsectPlotUniversalBand Then
                                                       CType(f.Controls.Find("optDataSourceAdvanced", True)(0), RadioButton).Checked = True
                                                       f.Controls.Find("cboAdvancedType", True)(0).Text = "Surface"
                                                       CType(f.Controls.Find("cmdEditAdvanced", True)(0), Button).PerformClick()
                                                   ElseIf TypeOf f Is frmxsectplotJustSurface22 Then
                                                       f.Controls.Find("cboSurfaceName", True)(0).Text = "XS-SRC"
                                                       f.Controls.Find("cboLineLayer", True)(0).Text = "0"
                                                   ElseIf TypeOf f Is frmXsectPlotMain Then
                                                       CType(f.Controls.Find("cmdAddBand", True)(0), Button).PerformClick()
                                                   End If
                                               End Sub)
        ' The surface is no road model, so each of its points is labelled: at chainage 0, -10, 0 and 10.
        Assert.Equal(New String() {"98.500", "100.000", "101.500"}, texts.SkipWhile(Function(t) t <> "98.500").Take(3))
    End Sub

    <Fact>
    Public Sub ChainageAndHeadings_TheirSettingsReachThePlot()
        Dim lines As List(Of Line) = Nothing
        Dim labels As List(Of DBText) = Nothing
        Dim texts As List(Of String) = plotR1(Sub(f)
                                                   If TypeOf f Is frmxsectplotHeadings9 Then
                                                       f.Controls.Find("txtDHeadingBoxLength", True)(0).Text = "20"
                                                   ElseIf TypeOf f Is frmxsectplotChainage16 Then
                                                       f.Controls.Find("cboChainagePosition", True)(0).Text = "Middle"
                                                   ElseIf TypeOf f Is frmXsectPlotMain Then
                                                       CType(f, frmXsectPlotMain).addSomething("Design Surface", "STD")
                                                       edit(f, "Chainage")
                                                       edit(f, "Headings")
                                                   End If
                                               End Sub, lines, labels)
        ' Each station's chainage label, and a heading box 20 long left of the sheet's edge.
        Assert.Contains("60.000", texts)
        ' At Middle the label stands on its section's centreline: mid-way across the band's frame (0 to 100).
        Assert.Equal(50, labels.First(Function(t) t.TextString = "60.000").AlignmentPoint.X, 3)
        Assert.Equal(-20, lines.Min(Function(l) Math.Min(l.StartPoint.X, l.EndPoint.X)), 3)
    End Sub

    <Fact>
    Public Sub BasicSettings_EditThenOkOnANewListPassesItsChecks()
        dropBandList()
        Dim result As DialogResult
        Dim shown As New List(Of String)
        runXsectPlot("R1", Sub(f)
                               If TypeOf f Is frmProfBasics Then
                                   CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                                   result = f.DialogResult
                               ElseIf TypeOf f Is frmXsectPlotMain Then
                                   edit(f, "Basic Settings")
                               Else
                                   shown.Add(CadHost.Dialogs.Prompt(f))
                               End If
                               f.Close()
                           End Sub)
        Assert.Empty(shown)
        Assert.Equal(DialogResult.OK, result)
    End Sub

    <Fact>
    Public Sub XsectPlot_UnknownRoadGetsTheMessageAndNoScreen()
        Dim shown As New List(Of String)
        runXsectPlot("ZZXS9", Sub(f)
                                  shown.Add(CadHost.Dialogs.Prompt(f))
                                  f.Close()
                              End Sub)
        Assert.Equal("Message ""Error.  Road has to exist"" [OK]", Assert.Single(shown))
        Assert.False(Directory.Exists(Path.Combine(zdat.filePaths.datafolder, "Roads", "ZZXS9")))
    End Sub

    <Fact>
    Public Sub ConfigureSource_OkKeepsTheHeightDifferenceSurfacesInTheBand()
        Dim summary As String = ""
        Dim band As clsfrmXsectGeneric50 = Nothing
        Dim labels As List(Of DBText) = Nothing
        ' Ground under R1 rising 0.15 across it to the east.
        Dim points = {960, 1160}.SelectMany(Function(x) {960, 1160}.Select(Function(y) New BELVETECGeom.point(x, y, 100 + 0.15 * (x - 1000)))).ToList()
        CSDApi.Utilities.CreateCSDSurface("R1", "XS-HTDIFF", points, True, False, False, "standard", Nothing, Nothing, Nothing)
        plotR1(Sub(f)
                   If TypeOf f Is frmXsectPlotUniversalBand Then
                       CType(f.Controls.Find("cmdEditAdvanced", True)(0), Button).PerformClick()
                       summary = f.Controls.Find("LblAdvancedSummary", True)(0).Text
                   ElseIf TypeOf f Is frmXsectPlotMain Then
                       Dim main As frmXsectPlotMain = f
                       main.addSomething("Height Difference", "STD")
                       band = main.plotItems.plotProfiles.OfType(Of clsfrmXsectGeneric50)().LastOrDefault()
                   ElseIf f.Controls.Find("cboSurface1", True).Length > 0 Then
                       f.Controls.Find("cboSurface1", True)(0).Text = "[Existing]"
                       f.Controls.Find("cboSurface2", True)(0).Text = "[Design]"
                       CType(f.Controls.Find("chkOffsetsFirstSurface", True)(0), CheckBox).Checked = True
                   End If
               End Sub, , labels)
        Assert.Equal("Height difference [Existing] - [Design]", summary)
        Assert.Contains("\G#@[Existing]|[Design]||0|1|0|", band.makeString)
        ' The band alone on the sheet: each station's figures stack up the sheet from its foot (none at -1E+31, none below the band's line at 0).
        Assert.InRange(labels.Min(Function(t) t.Position.Y), 0, 10)
    End Sub

    <Fact>
    Public Sub ChainageLists_NewListOnARoadWithNoAlignmentListsWhatTheRoadHas()
        Dim stations As New List(Of String)
        Directory.CreateDirectory(Path.Combine(zdat.filePaths.datafolder, "Roads", "NOALIGNMENT"))
        runXsectPlot("NOALIGNMENT", Sub(f)
                                        If TypeOf f Is frmChainageManagement Then
                                            f.Controls.Find("txtNewName", True)(0).Text = "XS" & Now.Ticks
                                            ' The list is selected at once; a throw there leaves the station grid empty.
                                            Try
                                                CType(f.Controls.Find("cmdNew", True)(0), Button).PerformClick()
                                            Catch ex As NullReferenceException
                                            End Try
                                            stations.AddRange(CType(f.Controls.Find("flexChainages", True)(0), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                                        ElseIf TypeOf f Is frmXsectPlotMain Then
                                            CType(f.Controls.Find("chainageLists", True)(0), Button).PerformClick()
                                        End If
                                        f.Close()
                                    End Sub)
        ' With no alignment the list's range is 0 to 0: the one station 0.
        Assert.Equal("0.000", stations.FirstOrDefault())
    End Sub

    <Fact>
    Public Sub XsectPlot_ARoadWithAProfileAndNoAlignmentOpensOnStation0()
        Dim stations As New List(Of String)
        Dim folder As String = Path.Combine(zdat.filePaths.datafolder, "Roads", "PROFNOALIGN")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "Design.VC.Txt"), "0,100,0,0,0,|60,103,40,0,0,|120,101,0,0,0,|" & vbCrLf)
        runXsectPlot("PROFNOALIGN", Sub(f)
                                        If TypeOf f Is frmXsectPlotMain Then stations.AddRange(CType(f.Controls.Find("cboChainage", True)(0), ComboBox).Items.Cast(Of String))
                                        f.Close()
                                    End Sub)
        ' The screen plots as it opens: the profile's ends and curve points, from station 0.
        Assert.Equal(New String() {"0.000", "40.000", "60.000", "80.000", "120.000"}, stations)
    End Sub

    ''' <summary>
    ''' CSDXSECTPLOT R1 on its shipped band list: drive acts on each dialog (a band gets heights 3 and
    ''' 2.5; every other dialog is then OK'd), then Update; gives the texts drawn, the lines and the text entities.
    ''' </summary>
    Private Shared Function plotR1(drive As Action(Of Form), Optional ByRef lines As List(Of Line) = Nothing, Optional ByRef labels As List(Of DBText) = Nothing) As List(Of String)
        dropBandList()
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Dim before As List(Of ObjectId) = modelSpace(db)
        runXsectPlot("R1", Sub(f)
                               If TypeOf f Is frmXsectPlotUniversalBand Then
                                   f.Controls.Find("txtdHeadingHeight", True)(0).Text = "3"
                                   f.Controls.Find("txtdFiguresHeight", True)(0).Text = "2.5"
                               End If
                               drive(f)
                               If TypeOf f Is frmXsectPlotMain Then
                                   CType(f, frmXsectPlotMain).cmdUpdate.PerformClick()
                               ElseIf f.Visible Then
                                   CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                               End If
                               If f.Visible Then f.Close()
                           End Sub)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim drawn = modelSpace(db).Except(before).Select(Function(id) tr.GetObject(id, OpenMode.ForWrite)).ToList()
            Dim texts = drawn.OfType(Of DBText)().Select(Function(t) t.TextString).ToList()
            lines = drawn.OfType(Of Line)().ToList()
            labels = drawn.OfType(Of DBText)().ToList()
            For Each e As DBObject In drawn
                e.Erase()
            Next
            tr.Commit()
            Return texts
        End Using
    End Function

    ''' <summary>Edit on the node of the screen's tree whose text starts with this.</summary>
    Private Shared Sub edit(f As Form, nodeText As String)
        Dim tree As TreeView = f.Controls.Find("TreeView1", True)(0)
        Dim all As New List(Of TreeNode)
        Dim add As Action(Of TreeNodeCollection) = Nothing
        add = Sub(nodes)
                  For Each n As TreeNode In nodes
                      all.Add(n)
                      add(n.Nodes)
                  Next
              End Sub
        add(tree.Nodes)
        tree.SelectedNode = all.First(Function(n) n.Text.StartsWith(nodeText))
        CType(f, frmXsectPlotMain).cmdEdit.PerformClick()
    End Sub

    ''' <summary>CSDXSECTPLOT with the road typed and the driver acting on each dialog; R1's band list goes back to the shipped defaults after.</summary>
    Private Shared Sub runXsectPlot(road As String, driver As Action(Of Form))
        Editor.InputReader = New StringReader(road & vbLf)
        CadApp.DialogDriver = driver
        Try
            Call New torriRiaCommands().xsectPlot()
        Finally
            CadApp.DialogDriver = Nothing
            dropBandList()
        End Try
    End Sub

    ' The road's band list goes back to the shipped defaults (the data folder holds Roads and roads).
    Private Shared Sub dropBandList()
        For Each roads As String In {"Roads", "roads"}
            File.Delete(Path.Combine(zdat.filePaths.datafolder, roads, "R1", "Section.Plotting.Txt"))
        Next
    End Sub

    Private Shared Function modelSpace(db As Database) As List(Of ObjectId)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Return CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId)().ToList()
        End Using
    End Function

    Private Shared Function layoutEntities(db As Database, name As String) As Integer
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim layout As Layout = tr.GetObject(CType(tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead), DBDictionary).GetAt(name), OpenMode.ForRead)
            Return CType(tr.GetObject(layout.BlockTableRecordId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId)().Count()
        End Using
    End Function

    <Fact>
    Public Sub SheetAndStation_OnePageDrawsOnlyTheSectionsOfTheSheetChosen()
        Dim listName As String = "XS" & Now.Ticks
        Dim band As Integer
        Dim onSheet2, withStation0 As List(Of Integer)
        Dim sheetOfStation0 As String = ""
        Dim half As String = ""
        Dim counts As New List(Of Integer)
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        plotR1(Sub(f)
                 If TypeOf f Is frmXsectPlotWidths2 Then
                     f.Controls.Find("txtdminleftlines", True)(0).Text = half
                     f.Controls.Find("txtdMinRightLines", True)(0).Text = half
                 ElseIf TypeOf f Is frmChainageManagement Then
                     f.Controls.Find("txtNewName", True)(0).Text = listName
                     CType(f.Controls.Find("cmdNew", True)(0), Button).PerformClick()
                     f.Close()
                 ElseIf TypeOf f Is frmXsectPlotMain Then
                     Dim main As frmXsectPlotMain = f
                     ' Sheets of one short column: the 13 stations fill several.
                     With CType(main.plotItems.returnFirstInstance("ProfileBaseSettings"), clsfrmProfBasics).data
                         .txtDDefaultWidth = 100
                         .txtDDefaultHeight = 200
                     End With
                     CType(f.Controls.Find("chainageLists", True)(0), Button).PerformClick()
                     main.cbochainagelist.Text = listName
                     main.addSomething("Design Surface", "STD")
                     band = main.plotItems.plotProfiles.Last.drawingID
                     CType(f.Controls.Find("chkploteverything", True)(0), CheckBox).Checked = False
                     Dim sheet As ComboBox = f.Controls.Find("cboPage", True)(0)
                     sheet.Text = "2"
                     onSheet2 = stationsDrawn(db, band)
                     f.Controls.Find("cboChainage", True)(0).Text = "0.000"
                     withStation0 = stationsDrawn(db, band)
                     sheetOfStation0 = sheet.Text
                     ' Section Widths to ±14, then back to ±10: each edit plots again.
                     counts.Add(modelSpace(db).Count)
                     For Each width As String In {"14", "10"}
                         half = width
                         edit(f, "Section Widths")
                     Next
                     counts.Add(modelSpace(db).Count)
                 End If
             End Sub)
        Assert.NotEmpty(onSheet2)
        Assert.DoesNotContain(1, onSheet2)
        Assert.Contains(1, withStation0)
        Assert.Empty(withStation0.Intersect(onSheet2))
        Assert.Equal("1", sheetOfStation0)
        ' A plot replaces the plot before: nothing of the ±10 or ±14 plot is left beside the next one.
        Assert.Equal(counts(0), counts(1))
    End Sub

    <Fact>
    Public Sub ConfigureSource_LayersOpensOnAFreshStart()
        dropBandList()
        zdat.symbolList = Nothing
        Dim opened As Boolean = False
        runXsectPlot("R1", Sub(f)
                               If TypeOf f Is frmXsectPlotUniversalBand Then
                                   CType(f.Controls.Find("optDataSourceAdvanced", True)(0), RadioButton).Checked = True
                                   f.Controls.Find("cboAdvancedType", True)(0).Text = "Layers"
                                   ' A throw there leaves the Layers dialog unopened.
                                   Try
                                       CType(f.Controls.Find("cmdEditAdvanced", True)(0), Button).PerformClick()
                                   Catch ex As NullReferenceException
                                   End Try
                               ElseIf TypeOf f Is frmXsectPlotBdyByLay7 Then
                                   opened = True
                               ElseIf TypeOf f Is frmXsectPlotMain Then
                                   CType(f.Controls.Find("cmdAddBand", True)(0), Button).PerformClick()
                               End If
                               f.Close()
                           End Sub)
        Assert.True(opened)
    End Sub

    ' A layers band saved where the decimal mark is a comma reads back its fractional offsets and heights.
    <Fact>
    Public Sub LayersBand_SavedUnderACommaCultureReadsBackItsFractions()
        Dim band As New clsfrmxsectplotlayers23
        band.data.txtdleftoffset = -7.5 : band.data.txtdrightoffset = 12.25 : band.data.txtDRowHeight = 2.5 : band.data.txtDHeadingHeight = 1.75
        Dim list As New clsMultiPlottingInputData(modEnums.plotEngineType.sections, "R1")
        list.plotProfiles.Add(band)
        Dim file As String = Path.GetTempFileName()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            list.save(file)
            list.read(file, zdat.plotFormatSections)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            IO.File.Delete(file)
        End Try
        With CType(list.plotProfiles.Single(), clsfrmxsectplotlayers23).data
            Assert.Equal({-7.5, 12.25, 2.5, 1.75}, {.txtdleftoffset, .txtdrightoffset, .txtDRowHeight, .txtDHeadingHeight})
        End With
    End Sub

    ' The stations (n of the key DRV|n|band|) of the band's section lines in model space.
    Private Shared Function stationsDrawn(db As Database, band As Integer) As List(Of Integer)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Return modelSpace(db).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of Polyline)().
                Where(Function(p) p.XData IsNot Nothing).Select(Function(p) Split(CStr(p.XData.AsArray()(1).Value), "|")).
                Where(Function(k) k.Length > 2 AndAlso k(0) = "DRV" AndAlso k(2) = CStr(band)).Select(Function(k) CInt(k(1))).ToList()
        End Using
    End Function

End Class

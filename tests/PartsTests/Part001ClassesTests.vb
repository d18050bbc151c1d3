Imports System.Windows.Forms
Imports Xunit
Imports torriRia

Public Class Part001ClassesTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    ' A network pipe's ends and an old pipe's ends take the pipe's size: internal diameter 0.3
    ' and walls of 0.05 put the invert 0.35 below the top.
    <Fact>
    Public Sub LevelsPipe_TheTopOfANetworkOrOldPipeSitsItsSizeAboveTheInvert()
        Dim size As New clsPipeTable0
        size.variableData.AddRange({New clsDataStorage, New clsDataStorage, New clsDataStorage, New clsDataStorage})
        size.setinternalDiameter3(0.3)
        size.setOuterDiameter3(0.4)
        Dim pipe As New clsDrainPipes With {.actualPipe = size}
        pipe.ds1PipeLevels.TopLevel = 10
        Assert.Equal(9.65, pipe.ds1PipeLevels.InvertLevel, 9)
        Assert.Equal(9.6, pipe.ds1PipeLevels.BottomLevel, 9)
        Dim old As New clsOldPipe0 With {.libPipe = New oldipeIndividualSettings With {.txtDinternalDiameter = 0.3, .txtDwallthickness = 0.05}}
        old.us2PipeLevels.TopLevel = 10
        Assert.Equal(9.65, old.us2PipeLevels.InvertLevel, 9)
    End Sub

    ' North, then a left turn of radius 200 with spirals of 50 to the west: the spiral segments
    ' take their curve's hand and IP, not the ones last read.
    <Fact>
    Public Sub AlignmentSegments_ASpiralTakesItsCurvesHandAndIP()
        Dim folder As String = IO.Path.GetTempPath() & "spiral" & Now.Ticks & "/"
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(folder & "AL-S.xml", "<AlignmentDefinition><Headers><ID>1</ID><Start>0</Start><Counter>3</Counter><GUID>S</GUID></Headers><IPS>" &
                             "<IP>1000|1000|0|0|0|1</IP><IP>1000|1300|200|50|50|2</IP><IP>700|1300|0|0|0|3</IP></IPS></AlignmentDefinition>")
        Dim al As New clsMyAlignment With {.name = "S", .dataFolder = folder}
        al.readAlignment(False)
        zdat.ardCurve.ccwFlag = False : zdat.ardCurve.PiEasting = 0 : zdat.ardCurve.PiNorthing = 0
        Dim segs As New clsAlignmentSegments
        segs.makeAlignmentSegmentList(al)
        Dim types As New List(Of String), hands As New List(Of Boolean), spiralIPs As New List(Of String)
        Dim seg As myAlignmentSegmentTYPE
        For i As Integer = 1 To segs.NumberOfElements
            segs.returnElement(i, seg)
            types.Add(seg.curveType) : hands.Add(seg.ccwFlag)
            If seg.curveType = "S" Then spiralIPs.Add(seg.IPx & "," & seg.IPy)
        Next
        Assert.Equal("T S C S T", String.Join(" ", types))
        Assert.Equal({False, True, True, True, False}, hands)
        Assert.Equal({"1000,1300", "1000,1300"}, spiralIPs)
    End Sub

    <Fact>
    Public Sub TermReplacer_ReplacesTermsInNestedControlsIgnoringCase()
        Using frm As New Form With {.Text = "Road design"}
            Dim box As New GroupBox With {.Text = "ROAD"}
            Dim lbl As New Label With {.Text = "the road name"}
            box.Controls.Add(lbl)
            frm.Controls.Add(box)
            Dim tr As New Global.TermReplacer.TermReplacer
            tr.TranslationSettings.Terms.Add("road", "street")
            tr.evaluateForm(frm)
            Assert.Equal("street design", frm.Text)
            Assert.Equal("street", box.Text)
            Assert.Equal("the street name", lbl.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RTree_FindsExactlyTheBoxesMeetingTheSearchAfterSplits()
        Dim tree As New torriRia.myBoundingBox.RTree(Of Integer)(4, 2)
        Dim boxes As New List(Of Single())
        Dim rnd As New Random(7)
        For i As Integer = 0 To 199
            Dim x As Single = rnd.Next(0, 1000), y As Single = rnd.Next(0, 1000)
            boxes.Add({x, y, x + rnd.Next(1, 30), y + rnd.Next(1, 30)})
            tree.Add(New torriRia.myBoundingBox.Rectangle(x, y, boxes(i)(2), boxes(i)(3), 0, 0), i)
        Next
        Dim expected = Enumerable.Range(0, 200).Where(Function(i) boxes(i)(2) >= 300 AndAlso boxes(i)(0) <= 450 AndAlso boxes(i)(3) >= 200 AndAlso boxes(i)(1) <= 380).ToList()
        Dim found = tree.Intersects(New torriRia.myBoundingBox.Rectangle(450, 380, 300, 200))
        found.Sort()
        Assert.NotEmpty(expected)
        Assert.Equal(expected, found)
    End Sub

    ' A sheet viewport 200 wide and 100 high, showing 50 of model height, is read back as a model
    ' outline 100 wide and 50 high.
    <Fact>
    Public Sub ReturnAllViewports_OutlineKeepsTheViewportsWidthAndHeight()
        Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim layoutName As String = "OUTLINE" & Now.Ticks
        Dim stored As New clsARDViewport With {.scaleP = 1}
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            Dim lay As Teigha.DatabaseServices.Layout = tr.GetObject(Teigha.DatabaseServices.LayoutManager.Current.CreateLayout(layoutName), Teigha.DatabaseServices.OpenMode.ForRead)
            Dim space As Teigha.DatabaseServices.BlockTableRecord = tr.GetObject(lay.BlockTableRecordId, Teigha.DatabaseServices.OpenMode.ForWrite)
            Dim vp As New Teigha.DatabaseServices.Viewport With {.CenterPoint = New Teigha.Geometry.Point3d(150, 100, 0), .Width = 200, .Height = 100,
                                                                 .ViewHeight = 50, .ViewTarget = New Teigha.Geometry.Point3d(1000, 500, 0)}
            space.AppendEntity(vp)
            tr.AddNewlyCreatedDBObject(vp, True)
            stored.viewPortHandle6 = vp.Handle.Value
            tr.Commit()
        End Using
        zdat.viewports.read()
        zdat.viewports.vp.Add(stored)
        Try
            clsACW.returnallViewports(New List(Of String) From {layoutName})
        Finally
            zdat.viewports.vp.Remove(stored)
            Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                CType(tr.GetObject(db.LayoutDictionaryId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.DBDictionary).Remove(layoutName)
                tr.Commit()
            End Using
        End Try
        Dim xs = stored.poly.coords.Select(Function(p) p.X), ys = stored.poly.coords.Select(Function(p) p.Y)
        Assert.Equal(100, xs.Max() - xs.Min(), 6)
        Assert.Equal(50, ys.Max() - ys.Min(), 6)
    End Sub

    ' A layers-only scan given no layers leaves a frozen, locked layer frozen and locked.
    <Fact>
    Public Sub ScanLayersOnly_NoLayersListedLeavesLayerStatesAsTheyWere()
        Dim layer = clsACW.acadDWG().Layers.Add("KEPT" & Now.Ticks)
        layer.Freeze = True
        layer.Lock = True
        Try
            Call New clsAutocadEntities().scanDrawingReturnTagTextsAndLayers("", New List(Of String), modEnums.taggedselection.layersonly, New List(Of clsTags))
            Assert.True(layer.Freeze)
            Assert.True(layer.Lock)
        Finally
            layer.Lock = False
            layer.Freeze = False
            layer.Delete()
        End Try
    End Sub

    ' One click on the line type editor's colour button raises buttonColour once.
    <Fact>
    Public Sub LineTypeEditor_ColourButtonRaisesItsEventOncePerClick()
        Using frm As New Form
            Dim panel As New Panel
            frm.Controls.Add(panel)
            Dim editor As New clsEd2Tab32(panel, "1")
            Dim raised As Integer
            AddHandler editor.buttonColour, Sub(b) raised += 1
            frm.Show()
            editor.cmd030Colour_x4.PerformClick()
            Assert.Equal(1, raised)
        End Using
    End Sub

    ' The drainage list of a shared folder gives its drainage names, not its checked surfaces.
    <Fact>
    Public Sub AddDataFolder_DrainageListGivesTheDrainageNames()
        Dim folders As New clsAddDataFolder1
        Using grid As New DataGridView
            grid.Columns.Add("path", "path")
            grid.Rows.Add(IO.Path.GetTempPath())
            folders.readFromForm(grid)
        End Using
        folders.SharedFiles(0).addNewEntry(New clsroadAndType With {.roadname = "S1", .roadtype = "<SURFACE>", .checked = "1"})
        folders.SharedFiles(0).addNewEntry(New clsroadAndType With {.roadname = "D1", .roadtype = "<DRAINAGE>", .checked = "1"})
        Dim found = folders.returnDrainageList()
        Assert.Single(found)
        Assert.Equal({"D1"}, found(0).listofnames)
    End Sub

    ' Thirteen super stations hold one block of eight after the skipped slot 0: the block is read
    ' and nothing past the list's end.
    <Fact>
    Public Sub ChainageKeyList_SuperStationsReadOnlyWholeBlocks()
        Dim supers As New List(Of Double)
        For i As Integer = 0 To 12
            supers.Add(100 + i)
        Next
        Dim keys As New clsChainageKeyList1("G", IO.Path.GetTempPath() & "none.chm", Nothing, "R", supers, False)
        keys.setupsuper()
        Assert.Equal({101.0, 102, 103, 104, 105, 106, 107, 108}, keys.totalList.chList.Values.Select(Function(c) c.chainage).OrderBy(Function(c) c).ToArray())
    End Sub

    ' Saving the cut and fill lists leaves the lines held in memory as they were given.
    <Fact>
    Public Sub ComplexBatStringSaver_SavingKeepsTheLinesInMemory()
        Dim saver As New clsComplexBatStringSaver With {.fileName = IO.Path.GetTempPath() & "batters" & Now.Ticks & ".txt"}
        saver.passInData("A", {"", "Stop"}, modEnums.complexBattersCutFillEnum.cut)
        saver.writeOutData()
        Dim lines() As String = Nothing
        saver.returnData("A", lines, modEnums.complexBattersCutFillEnum.cut)
        Assert.Equal({"", "Stop"}, lines)
    End Sub

    ' Two lines of a label style edit the same item: the search gives the edit of the line asked for.
    <Fact>
    Public Sub PlotItemEdit_SearchTakesTheLineAskedFor()
        Dim edits As New clsPlotItemEdit1
        edits.allTextOneItem.Add(New clsPlotItemEdit0 With {.lineIDInStyle4 = "0", .editItem5 = "CH", .newText = "first"})
        edits.allTextOneItem.Add(New clsPlotItemEdit0 With {.lineIDInStyle4 = "1", .editItem5 = "CH", .newText = "second"})
        Assert.Equal("second", edits.searchFor("1", "CH").newText)
    End Sub

    ''' <summary>A square surface of side 100 from (x0, y0), named afresh each run.</summary>
    Private Shared Function Square(x0 As Double, y0 As Double) As Integer
        Dim name As String = "SQ" & x0 & "-" & Now.Ticks
        CSDApi.Utilities.CreateCSDSurface("", name, New List(Of BELVETECGeom.point) From {New BELVETECGeom.point(x0, y0, 10),
            New BELVETECGeom.point(x0 + 100, y0, 11), New BELVETECGeom.point(x0 + 100, y0 + 100, 12), New BELVETECGeom.point(x0, y0 + 100, 11)}, True, False, False, "standard", Nothing, Nothing, Nothing)
        Return zdat.mysurface.findSurface(name)
    End Function

    ' A point off the surface's points lies in a deleted triangle: it has no slope, as a point
    ' outside the surface has none; a point on the surface has one. A merged surface takes the
    ' slope of the first of its surfaces that holds the point.
    <Fact>
    Public Sub SurfaceSlope_IsNoneInADeletedTriangle()
        Dim number As Integer = Square(0, 0)
        Assert.NotNull(zdat.mysurface.getSlope(number, 60, 30))
        Assert.Null(zdat.mysurface.getSlope(number, 150, 50))
        Dim other As Integer = Square(200, 0)
        Dim names As New List(Of String) From {zdat.mysurface.name(number), zdat.mysurface.name(other)}
        Dim merged As clsSurfaceSlope = New clsSuperSurfaceMerge1().computeSlope(names, 260, 30)
        Assert.Equal(zdat.mysurface.getSlope(other, 260, 30).slope, merged.slope, 9)
    End Sub

    ' Two triangles of two surfaces, one square shifted half its size over the other, overlap:
    ' the overlap's corners are handed back, each within both triangles.
    <Fact>
    Public Sub IntersectTriangles_ReturnsTheOverlapsCorners()
        Dim one As clsDelaunay = zdat.mysurface.getSurfaceByNo(Square(0, 0))
        Dim other As clsDelaunay = zdat.mysurface.getSurfaceByNo(Square(50, 0))
        Dim tri1 As Integer = one.findStartingTriangle(75, 50)
        Dim tri2 As Integer = other.findStartingTriangle(75, 50)
        Dim corners As List(Of clsTrianglePoint) = one.intersectTriangles(tri1, other, New List(Of Integer) From {tri2}, 0.001)
        Assert.True(corners.Count >= 3)
        For Each c As clsTrianglePoint In corners
            Assert.True(one.pointInTriangle(tri1, c.x, c.y) AndAlso other.pointInTriangle(tri2, c.x, c.y), c.x & "," & c.y)
        Next
    End Sub

    ' A model manager entry of a surface's definition is read back as the entry it was saved as.
    <Fact>
    Public Sub LoadContents_ReadsAModelManagerEntryBack()
        Dim entry As New clsModelManExcludeRoad With {.cboRoadNameToExclude = "R9", .chkCommandIsActive = "1"}
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml("<Surface><ModelManager><Layer>" & System.Security.SecurityElement.Escape(entry.makeStr1()) & "</Layer></ModelManager></Surface>")
        Dim read As New List(Of RoadsDrainsCommunicator.ITrimming)
        zdat.mysurface.loadCOntents(doc, "ModelManager", read)
        Assert.Equal(entry.makeStr1(), read.Single().makeStr1())
    End Sub

    ' Fill bands ending at 0.5 (A), 2 (B) and 5 (C), and the same in cut: a depth takes the band
    ' that covers it, from the depth below to its own.
    <Fact>
    Public Sub OptimiseTemplate_ADepthTakesTheBandThatCoversIt()
        Dim bands As New clsOptimiseTemplate
        bands.fillGridData = "0.5|A|\#@2|B|\#@5|C|\#@"
        bands.cutGridData = bands.fillGridData
        bands.makeList(bands.fillGridData, bands.fillList)
        bands.makeList(bands.cutGridData, bands.cutList)
        Dim found As New List(Of String)
        For Each depth As Double In {0.2, 1, 3, 7, -1}
            Dim template As String = Nothing
            Assert.True(bands.findTemplate(depth, template))
            found.Add(template)
        Next
        Assert.Equal({"A", "B", "C", "C", "B"}, found)
    End Sub

    ' India, plain terrain, 100 km/h: a radius between the table's 900 and 1200 rows takes the
    ' transition length of the row at or below it.
    <Fact>
    Public Sub Super_IndiaPlain100TakesTheRowBelowTheRadius()
        Dim super As New clsSuper With {.country = "INDIA", .terrainClassification = "PLAIN", .speed = 100}
        Dim found As New List(Of String)
        For Each radius As Double In {950, 1100}
            Dim reqRadius, length As Double
            Dim flag As Integer
            super.radius = radius
            super.lookUpIndiaSuper(reqRadius, length, flag)
            found.Add(reqRadius & "|" & length & "|" & flag)
        Next
        Assert.Equal({"900|55|0", "1000|50|0"}, found)
    End Sub

    ' A water network's second line, its export settings, reads back as it was written.
    <Fact>
    Public Sub WaterNetwork_ExportSettingsReadBackAsWritten()
        Dim net As New clsWaterNetwork With {.GUID = "W" & Now.Ticks, .exportToEpaNet = New clsWaterexporttoepanet(Nothing)}
        net.exportToEpaNet.folderLocation = "C:\epanet\"
        net.exportToEpaNet.cboNodeBlock = "NODE"
        net.writeNetwork()
        net.readnetwork()
        Assert.Equal("C:\epanet\", net.exportToEpaNet.folderLocation)
        Assert.Equal("NODE", net.exportToEpaNet.cboNodeBlock)
    End Sub

    ' An alignment saved with one IP and a labelling range gets its range back when read: the
    ' read goes on past the geometry to the annotation and ranges.
    <Fact>
    Public Sub ReadAlignment_WithoutGeometryStillReadsItsRanges()
        Dim folder As String = IO.Path.GetTempPath() & "oneIP" & Now.Ticks & "/"
        IO.Directory.CreateDirectory(folder)
        Dim al As New clsMyAlignment With {.name = "E", .dataFolder = folder}
        al.addHorizIP({1000.0, 1000.0})
        al.annotateChainageRange.rangeSelect.Add(New clsAlignmentChainageRangeAnnotation0 With {.startCh = 0, .endCh = 100, .labelGroup = "MAJOR"})
        al.saveAlignment(folder & "AL-E.xml", False)
        Dim back As New clsMyAlignment With {.name = "E", .dataFolder = folder}
        back.readAlignment(False)
        Assert.Equal("MAJOR", back.annotateChainageRange.returnGroupName(50))
    End Sub

    ' The time a chainage key list was saved with is read back with it.
    <Fact>
    Public Sub ChainageKeyList_ReadsBackTheTimeItWasSavedWith()
        Dim file As String = IO.Path.GetTempPath() & "keys" & Now.Ticks & ".chm"
        Dim keys As New clsChainageKeyList1("G", file, Nothing, "R", New List(Of Double), False)
        keys.genericUpdate = New Date(2021, 3, 4, 5, 6, 7)
        keys.save("")
        Dim back As New clsChainageKeyList1("G", file, Nothing, "R", New List(Of Double), False)
        back.read()
        Assert.Equal(New Date(2021, 3, 4, 5, 6, 7), back.genericUpdate)
    End Sub

    ' Two alignments read from one file, the first with a desc and the second without: the second
    ' is saved with no description, not the first one's.
    <Fact>
    Public Sub ReadHDFile_AnAlignmentWithoutDescKeepsNoDescriptionOfTheOneBefore()
        Dim a As String = "HDA" & Now.Ticks, b As String = "HDB" & Now.Ticks
        Dim file As String = IO.Path.GetTempPath() & a & ".xml"
        Dim line As String = "<CoordGeom><Line><Start>1000 1000</Start><End>1100 1000</End></Line></CoordGeom>"
        IO.File.WriteAllText(file, "<LandXML><Units><Metric angularUnit=""radians"" directionUnit=""radians""/></Units><Alignments>" &
                             "<Alignment name=""" & a & """ length=""100"" staStart=""0"" desc=""Main road"">" & line & "</Alignment>" &
                             "<Alignment name=""" & b & """ length=""100"" staStart=""0"">" & line & "</Alignment></Alignments></LandXML>")
        Dim defaults As String = pbFixed(zdat.filePaths.datafolder) & "ARDV7Defaults.DEF"
        Dim made As Boolean = Not IO.File.Exists(defaults)
        If made Then IO.File.WriteAllText(defaults, "")
        Try
            Call New clsReadHDFile().readHDFile(file, New List(Of String) From {a, b}, 1, False)
        Finally
            If made Then IO.File.Delete(defaults)
        End Try
        Assert.Equal("Main road", myalign.get_description(myalign.findAlignment(a)))
        Assert.True(String.IsNullOrEmpty(myalign.get_description(myalign.findAlignment(b))))
    End Sub

    ' A list name that is not saved clears the combo and leaves it empty.
    <Fact>
    Public Sub ComplexBatStringSaver_AnUnknownListGivesAnEmptyCombo()
        Dim saver As New clsComplexBatStringSaver With {.fileName = IO.Path.GetTempPath() & "batters" & Now.Ticks & ".txt"}
        saver.passInData("A", {"", "Stop"}, modEnums.complexBattersCutFillEnum.cut)
        Using combo As New ComboBox
            combo.Items.Add("old")
            saver.writeItemIntoCombo("B", combo)
            Assert.Empty(combo.Items)
        End Using
    End Sub

    ' A list name that is not saved gives only the leading four-space entry.
    <Fact>
    Public Sub ComplexBatStringSaver_AnUnknownListGivesOnlyTheBlankEntry()
        Dim saver As New clsComplexBatStringSaver With {.fileName = IO.Path.GetTempPath() & "batters" & Now.Ticks & ".txt"}
        saver.passInData("A", {"", "Stop"}, modEnums.complexBattersCutFillEnum.cut)
        Dim listT As String = Nothing
        saver.returnPipeData("B", listT)
        Assert.Equal("|    |", listT)
    End Sub

    ' A water network profile's settings, the road-profile flag too, read back as they were saved.
    <Fact>
    Public Sub WaterNetworkProfiles_SettingsReadBackAsSaved()
        Dim net As New clsDrainNetwork1
        net.profiles.profiles.Add(New clsWaterNetworkProfiles0 With {.profileName = "P", .chkDesign = "1", .chkPlot = "0", .chkLabel = "1", .chkRoadProfile = "1"})
        Dim folder As String = pbFixed(clsWaterNetworkFiles.waterNetworkFolder()) & net.networkGUID.text
        Try
            net.profiles.save()
            net.profiles.read()
        Finally
            IO.Directory.Delete(folder, True)
        End Try
        Assert.Equal("1|0|1|1", String.Join("|", net.profiles.profiles.Select(Function(p) p.chkDesign & "|" & p.chkPlot & "|" & p.chkLabel & "|" & p.chkRoadProfile)))
    End Sub

    ' A pump's curve is read back from the line it was saved as.
    <Fact>
    Public Sub EPAPump_CurveReadsBackAsSaved()
        Dim saved As New clsEPAPump0 With {.pumpID = 3, .txtsPumpCurve = "C1", .txtsPumpDesc = "main"}
        Dim back As New clsEPAPump0
        back.breakstring(Split(saved.makeString(), "/*\")(1))
        Assert.Equal("C1", back.txtsPumpCurve)
        Assert.Equal("main", back.txtsPumpDesc)
    End Sub
End Class

Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports torriRia

' The plotting forms, opened under Xvfb after the library's own start. Each test acts on
' the shown form through its controls and checks what the form's handlers did.
Public Class Part001FormsTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    ''' <summary>
    ''' The tests' start of the design library, shared by every test class that starts it or reaches
    ''' the drawing's data (Implements IClassFixture(Of Part001FormsTests.LibraryStarted)): started as
    ''' the host starts it, on a data folder of the tests' own, new for each run, that the drawing
    ''' keeps as its data location (clsARDDictionary.saveDataLocation). No test then reads or writes
    ''' the unsaved drawing's data folder that the README's commands use. The program-settings folder,
    ''' which the README's commands share, is put back as the class found it once its tests have run
    ''' (only the files they added, changed or removed are touched).
    ''' </summary>
    Public Class LibraryStarted
        Implements IDisposable
        Public Shared ReadOnly DataFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "PartsTests" & Guid.NewGuid().ToString("N"))
        Private ReadOnly settingsFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "ARD", "Program Settings")
        Private ReadOnly settingsFiles As New Dictionary(Of String, Byte())

        Public Sub New()
            If modPublics.zdat Is Nothing OrElse modPublics.zdat.filePaths.baseFolder <> DataFolder Then
                IO.Directory.CreateDirectory(IO.Path.Combine(DataFolder, "AdvRoads-10"))
                Call New clsARDDictionary().saveDataLocation(DataFolder)
                Call New torriRiaStart().Initialize()
            End If
            For Each name As String In IO.Directory.GetFiles(settingsFolder, "*", IO.SearchOption.AllDirectories)
                settingsFiles(name) = IO.File.ReadAllBytes(name)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each name As String In IO.Directory.GetFiles(settingsFolder, "*", IO.SearchOption.AllDirectories)
                If Not settingsFiles.ContainsKey(name) Then IO.File.Delete(name)
            Next
            For Each kept In settingsFiles
                If Not IO.File.Exists(kept.Key) OrElse Not IO.File.ReadAllBytes(kept.Key).SequenceEqual(kept.Value) Then IO.File.WriteAllBytes(kept.Key, kept.Value)
            Next
        End Sub
    End Class

    Private Shared Function Ctl(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Shows frm modally and runs act once it is on screen; returns the dialog result. A failure
    ''' in act, or in a handler it sets off, closes the form and is thrown here.
    ''' </summary>
    Private Shared Function ShowAndDo(frm As Form, act As Action) As DialogResult
        Dim failure As Exception = Nothing
        AddHandler frm.Shown, Sub() frm.BeginInvoke(Sub()
                                                        Try
                                                            act()
                                                        Catch ex As Exception
                                                            failure = ex
                                                            frm.Dispose()
                                                        End Try
                                                    End Sub)
        Dim result = frm.ShowDialog()
        If failure IsNot Nothing Then Throw failure
        Return result
    End Function

    Private Shared Sub ClickLabel(lbl As Label)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lbl, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ProfBasics_OpensWithItsSettingsAndToLeftSelectsTheLeftPadding()
        Dim frm As New frmProfBasics With {.passedInClass = New clsfrmProfBasics, .plotType = "Profile"}
        frm.passedInClass.data.chkEnableGrid = "1"
        frm.passedInClass.data.gridpad.txtdGridPadLeft = 2.5
        Dim shown As String = Nothing, selected As Boolean
        ShowAndDo(frm, Sub()
                           Dim pad = Ctl(Of TextBox)(frm, "txtdGridPadLeft")
                           shown = pad.Text
                           Dim page As Control = pad.Parent
                           Do Until TypeOf page Is TabPage
                               page = page.Parent
                           Loop
                           Ctl(Of TabControl)(frm, "TabControl1").SelectedTab = page
                           ClickLabel(Ctl(Of Label)(frm, "Label76"))
                           selected = frm.ActiveControl Is pad
                           pad.Text = "4"
                           Ctl(Of Button)(frm, "cmdCancel").PerformClick()
                       End Sub)
        Assert.Equal(2.5, Val(shown))
        Assert.True(selected)
        frm.ReadFromForm()
        Assert.Equal(4.0, frm.passedInClass.data.gridpad.txtdGridPadLeft)
        Assert.Equal("1", frm.passedInClass.data.chkEnableGrid)
    End Sub

    ''' <summary>A cross-section plot of two bands, as the host hands it to frmXsectPlotMain.</summary>
    Private Shared Function NewPlotForm() As frmXsectPlotMain
        Dim frm As New frmXsectPlotMain With {.roadname = "R1", .plotEngineType = modEnums.plotEngineType.sections}
        frm.plotItems = New clsMultiPlottingInputData(modEnums.plotEngineType.sections, "R1") With {.pagesetting = New clsfrmXsectPlotPageParam}
        Dim basics As New clsfrmProfBasics
        basics.data.cboHorizontalGridLocation = "Top" ' a new band leaves it Nothing, which its makeString cannot write
        frm.plotItems.plotProfiles.Add(basics)
        frm.plotItems.plotProfiles.Add(New clsfrmXsectGeneric50)
        frm.pageSetting = frm.plotItems.pagesetting
        Return frm
    End Function

    <Fact>
    Public Sub XsectPlotMain_OpenDrawsOnceAndCloseSavesTheBands()
        Dim frm = NewPlotForm()
        Dim draws As Integer
        AddHandler frm.doThePlotting, Sub() draws += 1
        Dim bands As Integer
        ShowAndDo(frm, Sub()
                           bands = frm.plotItems.plotProfiles.Count
                           Ctl(Of Button)(frm, "cmdOK").PerformClick()
                       End Sub)
        Assert.Equal(1, draws)
        Assert.Equal(2, bands)
        Assert.True(frm.formclosed)
        Assert.Equal(4, IO.File.ReadAllLines(frm.plotItems.fName).Length)
    End Sub

    <Fact>
    Public Sub XsectPlotMain_ButtonsAndSheetCombosRaiseTheirEvents()
        Dim frm = NewPlotForm()
        Dim raised As New List(Of String)
        AddHandler frm.doThePlotting, Sub() raised.Add("draw")
        AddHandler frm.plotToLayout, Sub() raised.Add("layout")
        AddHandler frm.plotToFile, Sub() raised.Add("file")
        AddHandler frm.plotsettingPageChange, Sub() raised.Add("page " & frm.pageSetting.pageNo & " " & frm.pageSetting.chainage)
        Dim updateHidden As Boolean
        ShowAndDo(frm, Sub()
                           raised.Clear()
                           frm.showUpdateButton()
                           Ctl(Of Button)(frm, "cmdUpdate").PerformClick()
                           updateHidden = Not frm.cmdUpdate.Visible
                           Ctl(Of Button)(frm, "cmdPlotToLayout").PerformClick()
                           Ctl(Of Button)(frm, "cmdFile").PerformClick()
                           frm.cboPage.Items.AddRange({"1", "2"})
                           frm.cboPage.SelectedIndex = 1
                           frm.cboChainage.Items.Add("120.000")
                           frm.cboChainage.SelectedIndex = 0
                           frm.Close()
                       End Sub)
        Assert.True(updateHidden)
        Assert.Equal({"draw", "layout", "file", "page 2 ", "page 2 120.000"}, raised)
    End Sub

    <Fact>
    Public Sub UniversalBand_SourceAndTicksSwitchControlsAndOkKeepsTheBand()
        Dim frm As New frmXsectPlotUniversalBand With {.passedInClass = New clsfrmXsectGeneric50}
        frm.passedInClass.newData.baseSettings.txtdHeadingHeight = 3
        Dim before, after As Boolean(), result As DialogResult
        result = ShowAndDo(frm, Sub()
                                    before = {Ctl(Of ComboBox)(frm, "cboStandardSelection").Enabled, Ctl(Of ComboBox)(frm, "cboAdvancedType").Enabled}
                                    Ctl(Of RadioButton)(frm, "optDataSourceAdvanced").Checked = True
                                    Ctl(Of ComboBox)(frm, "cboAdvancedType").Text = "Height Difference"
                                    Ctl(Of CheckBox)(frm, "chkDrawLines").Checked = False
                                    after = {Ctl(Of ComboBox)(frm, "cboStandardSelection").Enabled, Ctl(Of ComboBox)(frm, "cboAdvancedType").Enabled,
                                             Ctl(Of ComboBox)(frm, "cboLineLayer").Enabled}
                                    Ctl(Of TextBox)(frm, "txtdFiguresHeight").Text = "2.5"
                                    Ctl(Of Button)(frm, "cmdOK").PerformClick()
                                End Sub)
        Assert.Equal({True, False}, before)
        Assert.Equal({False, True, False}, after)
        Assert.Equal(DialogResult.OK, result)
        frm.readFromForm()
        With frm.passedInClass.newData.baseSettings
            Assert.Equal(2, .optDataSource)
            Assert.Equal("HTDIFF", .cboAdvancedType)
            Assert.Equal(3.0, .txtdHeadingHeight)
            Assert.Equal("0", .chkDrawLines)
        End With
    End Sub

    ' A point just placed on an offsets item (its one row drawn from the form) gets its label
    ' built from that row, here over a surface that covers the point, beside the example road's
    ' alignment (30 m east of it, clear of the road's own sections). A point placed off the surface gets one too.
    <Fact>
    Public Sub RandomOffsets_DrawOfOnePlacedPointBuildsItsLabel()
        Dim surface As String = "OFFSGROUND" & Guid.NewGuid().ToString("N").ToUpper()
        Dim xml As New Xml.XmlDocument
        xml.LoadXml("<Surfaces><Surface name=""" & surface & """><Definition><Pnts><P id=""1"">1020 900 10</P><P id=""2"">1020 1100 11</P>" &
                    "<P id=""3"">1220 1100 12</P><P id=""4"">1220 900 11</P></Pnts><Faces><F>1 2 3</F><F>1 3 4</F></Faces></Definition></Surface></Surfaces>")
        zdat.mysurface.readInXml(xml.GetElementsByTagName("Surface"), New List(Of String) From {surface}, 1, New List(Of String), New clsUSFootConversion With {.scaleFactor = 1})
        Dim item As New DATfrmRandomOffsetsOBJECTCSD
        item.cboSurface1.text = surface
        item.cboALignment.text = "R1"
        Dim draw As New clsObjectPlanDataCollection With {.singleItemDraw = True, .singleDataItem = item.addEntry(1030, 1050), .updateFromForm = True}
        Assert.Null(Record.Exception(Sub() item.draw(draw)))
        ' and a point placed off a triangulated surface's points, in one of its deleted triangles,
        ' gets a label too, with no slope
        item.cboSurface1.text = "OFFSSQUARE" & Guid.NewGuid().ToString("N").ToUpper()
        CSDApi.Utilities.CreateCSDSurface("", item.cboSurface1.text, New List(Of BELVETECGeom.point) From {New BELVETECGeom.point(1020, 900, 10),
            New BELVETECGeom.point(1220, 900, 11), New BELVETECGeom.point(1220, 1100, 12), New BELVETECGeom.point(1020, 1100, 11)}, True, False, False, "standard", Nothing, Nothing, Nothing)
        draw.singleDataItem = item.addEntry(1320, 1050)
        Assert.Null(Record.Exception(Sub() item.draw(draw)))
        ' the next tests find the job's surfaces as they were, none of these under the example road (the names are
        ' upper case, as deleteSUrface removes a surface's data folder under its upper-cased name)
        zdat.mysurface.deleteSUrface(surface) : zdat.mysurface.deleteSUrface(item.cboSurface1.text)
    End Sub

    ' A grid row compared with its own previous state reports just the field that changed.
    <Fact>
    Public Sub FlexRows_CompareWithTheirPreviousStateReportTheChangedField()
        Dim changes As New List(Of clsDataChecker)
        Dim range As New DATfrmAlignAnnoChainagesFLEXRange
        range.txtFlexStart.text = "20"
        range.compare(New DATfrmAlignAnnoChainagesFLEXRange, changes, "Drawing1", "R1")
        Dim road As New DATfrmObjectRoadPlotCSDFLEX
        road.cboFlexLabelStyle.text = "Kerb"
        road.compare(New DATfrmObjectRoadPlotCSDFLEX, changes, "Drawing1", "R1")
        Dim vc As New DATfrmObjectVCPlotCSDFLEX
        vc.cboFlexEndStyle.text = "VC End"
        vc.compare(New DATfrmObjectVCPlotCSDFLEX, changes, "Drawing1", "R1")
        ' unchanged rows of the other grids add nothing
        Call New DATfrmRandomOffsetsOBJECTCSDFLEX().compare(New DATfrmRandomOffsetsOBJECTCSDFLEX, changes, "Drawing1", "R1")
        Call New DATfrmRandomLabelsOBJECTCSDFLEX().compare(New DATfrmRandomLabelsOBJECTCSDFLEX, changes, "Drawing1", "R1")
        Call New DATfrmObjectSlopesFLEX().compare(New DATfrmObjectSlopesFLEX, changes, "Drawing1", "R1")
        Call New DATfrmobjectAlignAnnoCSDFLEX().compare(New DATfrmobjectAlignAnnoCSDFLEX, changes, "Drawing1", "R1")
        Call New DATfrmAlignTextSettingsFlex().compare(New DATfrmAlignTextSettingsFlex, changes, "Drawing1", "R1")
        Assert.Equal({"txtFlexStart", "cboFlexLabelStyle", "cboFlexEndStyle"}, changes.Select(Function(c) c.controlName))
    End Sub

    ' A random label moved by its grip, or redrawn from its row, is drawn again from that row.
    <Fact>
    Public Sub RandomLabels_GripMoveAndRowRedrawDrawTheRowsLabel()
        Dim style As String = "Rnd" & Now.Ticks
        zdat.localPlotItems.addStyle(New clsGenericLabelStyleItem(style, "ROADS"))
        Dim item As New DATfrmRandomLabelsOBJECTCSD
        item.cboStyle.text = style
        Dim row = item.addEntry(500, 600)
        Dim grip As New clsDictDATfrmRandomLabelsOBJECTCSD3049 With {.xxxPointNumber21 = row.txtEntryNumber.Value}
        Assert.Null(Record.Exception(Sub() item.gripEdit(510, 620, grip, Nothing, Nothing, Nothing, Nothing)))
        Assert.Equal(510.0, row.txtX.Value)
        Assert.Null(Record.Exception(Sub() row.tempRedraw(Nothing, Nothing, False)))
    End Sub

    ' Of three random label rows, just the two whose drawn labels were deleted are offered back.
    <Fact>
    Public Sub RandomLabels_UndeleteOffersJustTheRowsWhoseLabelsWereDeleted()
        Dim item As New DATfrmRandomLabelsOBJECTCSD
        Dim rows = {item.addEntry(500, 600), item.addEntry(510, 600), item.addEntry(520, 600)}
        Dim keys = rows.Select(Function(r) item.createPlotVariable(r, Nothing, 1, 0, 0).dictDraw.makeLookUpKeyNoitemUniqueID).ToList()
        Dim plan As New clsObjectPlanHolder
        plan.addItem(item)
        zdat.labelsdelete.addkey(keys(1)) : zdat.labelsdelete.addkey(keys(2))
        Try
            Assert.Equal(New IlabelsUndelete() {rows(1), rows(2)}, plan.findDeletes(Nothing).Single().undeletes)
        Finally
            keys.ForEach(Sub(k) zdat.labelsdelete.removeKey(k))
        End Try
    End Sub

    ' Undeleting one random label row takes just its own label off the deleted list.
    <Fact>
    Public Sub RandomLabels_UndeletingOneRowRestoresJustItsLabel()
        Dim item As New DATfrmRandomLabelsOBJECTCSD
        Dim rows = {item.addEntry(500, 600), item.addEntry(510, 600)}
        Dim keys = rows.Select(Function(r) item.createPlotVariable(r, Nothing, 1, 0, 0).dictDraw.makeLookUpKeyNoitemUniqueID).ToList()
        rows(0).ideleted.text = "1" : rows(1).ideleted.text = "1"
        zdat.labelsdelete.addkey(keys(0)) : zdat.labelsdelete.addkey(keys(1))
        Try
            rows(1).removefromDeletedList(Nothing, Nothing)
            Assert.Equal({True, False}, keys.Select(Function(k) zdat.labelsdelete.hasKey(k)))
            Assert.Equal({"1", "0"}, rows.Select(Function(r) r.ideleted.text))
        Finally
            keys.ForEach(Sub(k) zdat.labelsdelete.removeKey(k))
        End Try
    End Sub

    ' A slope row with a style of its own is labelled in it, also once the item's style is gone.
    <Fact>
    Public Sub ObjectSlopes_ARowWithItsOwnStyleDrawsWhenTheItemsStyleIsGone()
        Dim style As String = "Slp" & Now.Ticks
        zdat.localPlotItems.addStyle(New clsGenericLabelStyleItem(style, "ROADS"))
        Dim item As New DATfrmObjectSlopes
        item.cboStyle.text = "Gone" & Now.Ticks
        item.addEntry(500, 600, 510, 600).cboLabelStyle.text = style
        Assert.True(item.draw(New clsObjectPlanDataCollection With {.updateFromForm = True}))
    End Sub

End Class

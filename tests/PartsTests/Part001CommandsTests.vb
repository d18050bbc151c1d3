Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports CadApp = Bricscad.ApplicationServices.Application

' Part 001's commands (torriRiaCommands) and the jobs their dialogs open, run with typed answers and
' a dialog driver after the library's own start.
Public Class Part001CommandsTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    ''' <summary>
    ''' Runs one command or job with scripted input and captures what it prints. The answers string
    ''' is split into lines for the editor's input reader. Every text written to Editor.Output
    ''' during the job is captured and returned. The driver is given each form the job shows, and it
    ''' must close or confirm that form. Tests that expect no dialog pass Nothing as the driver.
    ''' </summary>
    Private Shared Function Run(answers As String, driver As Action(Of Form), job As Action) As String
        Dim output As New StringWriter
        ' The previous writer is kept so the Finally block can put it back; without that, later
        ' tests would keep writing into this test's StringWriter.
        Dim oldOutput As TextWriter = Editor.Output
        ' Each vbLf ends one typed answer. For example, "3060" & vbLf gives the command the single
        ' answer 3060, and an empty string gives it none at all.
        Editor.InputReader = New StringReader(answers)
        Editor.Output = output
        CadApp.DialogDriver = driver
        Try
            job()
        Finally
            ' The driver is cleared and the output restored in Finally, so a thrown exception or a
            ' failed assertion inside a dialog does not leave the next test with this test's
            ' driver and writer.
            CadApp.DialogDriver = Nothing
            Editor.Output = oldOutput
        End Try
        ' This line is only reached when the job returns normally; an exception from the job
        ' propagates after the cleanup above.
        Return output.ToString
    End Function

    ' Draws the entities in model space, runs the job, then erases them, so the next tests find the drawing as it was
    Private Shared Sub WithDrawn(drawn As IEnumerable(Of Teigha.DatabaseServices.Entity), job As Action)
        ' All entities are appended in one transaction on the active document's database. That
        ' transaction is committed before the job runs, so the job sees the entities as ordinary
        ' model-space content.
        Dim db = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim table = CType(tr.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockTable)
            Dim space = CType(tr.GetObject(table(Teigha.DatabaseServices.BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)
            For Each ent In drawn
                ' AppendEntity gives each entity its ObjectId, and the erase step in Finally looks
                ' the entity up by that id. The same entity objects must therefore stay in drawn.
                space.AppendEntity(ent)
                tr.AddNewlyCreatedDBObject(ent, True)
            Next
            ' Without this commit, disposing the transaction would roll the additions back, and
            ' the job would find nothing.
            tr.Commit()
        End Using
        Try
            job()
        Finally
            ' Erasing in a separate transaction inside Finally removes the entities even when the
            ' job throws.
            Using tr = db.TransactionManager.StartTransaction()
                For Each ent In drawn
                    tr.GetObject(ent.ObjectId, Teigha.DatabaseServices.OpenMode.ForWrite).Erase()
                Next
                tr.Commit()
            End Using
        End Try
    End Sub

    ' A right-click on the Object Plan tree's node of the item so described, then a pick of the menu
    ' item whose text starts so (a pick in the menu raises it; PerformClick raises only the item's Click)
    Private Shared Sub PickFromTreeMenu(view As TreeView, description As String, itemText As String)
        ' Only second-level nodes are searched, meaning the children of each root node, and each
        ' one is cast to clsObjTreeNode. First throws when no node has the description, which
        ' fails the test with a clear exception.
        Dim node = view.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).Cast(Of clsObjTreeNode)().First(Function(n) n.data.description = description)
        ' The protected Control.OnMouseClick is invoked through reflection with a right button, 2
        ' pixels inside the node's bounds. The click handler must select the node under that
        ' point, because the next line reads SelectedNode.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Right, 1, node.Bounds.X + 2, node.Bounds.Y + 2, 0)})
        ' If the right-click did not select a node or attach a menu, the next lines fail instead
        ' of picking from a wrong menu.
        Dim menu As ContextMenuStrip = view.SelectedNode.ContextMenuStrip
        ' Matches by prefix, so for example "Edit Road" matches a longer item text. First throws
        ' if no item starts with itemText.
        Dim item = menu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text.StartsWith(itemText))
        ' OnItemClicked is protected, so it is reached by reflection on the menu itself and not
        ' through the item.
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(menu, {New ToolStripItemClickedEventArgs(item)})
    End Sub

    <Fact>
    Public Sub ModelManager_ListsTheSavedModelsSteps()
        ' Now.Ticks makes the model name unique, so saved models left by earlier runs in the
        ' shared file cannot match.
        Dim name As String = "Test" & Now.Ticks
        Dim saver As New clsModelSaver
        ' The model is written to ModelManager.txt in the data folder before the command runs, so
        ' the command must read it from disk.
        saver.fileName = zdat.filePaths.datafolder & "ModelManager.txt"
        ' The second entry is one pipe-separated step row; the assertion below expects its numbers
        ' printed with three decimals. For example, 0 becomes 0.000 and 100 becomes 100.000, and
        ' the modelMan02 field does not appear in the checked text.
        saver.passInData(name, {"", "modelMan02|0|100|R1|1|CL|"})
        saver.writeOutData()
        ' The only typed answer is the model's name; the command shows no dialog, so no driver is
        ' given.
        Dim said As String = Run(name & vbLf, Nothing, Sub() Call New torriRiaCommands().modelManager())
        Assert.Contains("0.000|100.000|R1|1|CL|", said)
    End Sub

    <Fact>
    Public Sub PlanObject_AlignmentAnnotationRowsAreKeptAndEditedFromTheTree()
        ' This is the live list of the current drawing, held by reference, so the count check
        ' below sees items the command appends to it.
        Dim plan = returnCurrentDrawing().objectPlan.objectPlanList
        Dim before As Integer = plan.Count
        Dim name As String = "Test" & Now.Ticks
        Dim labelSet As String = Nothing
        Dim shown As New List(Of String)
        ' two rows: the first ticked (Select, Apply ranges) with a label set, the second left unticked
        Run("3060" & vbLf, Sub(f)
                               Try
                                   f.Controls.Find("txtsDescription", True)(0).Text = name
                                   Dim grid = CType(f.Controls.Find("DataGridView1", True)(0), DataGridView)
                                   ' The first non-empty label set in the combo column is used, so
                                   ' the test works with whatever sets exist. First throws if
                                   ' there are none.
                                   labelSet = CType(grid.Columns("cboAlignAnnoLabelSet"), DataGridViewComboBoxColumn).Items.Cast(Of String)().First(Function(item) item <> "")
                                   ' Values fill the columns in grid order. The read-back by
                                   ' column name shows they land in chkSelect, txtAlignmentName,
                                   ' cboAlignAnnoLabelSet and chkApplyRanges.
                                   grid.Rows.Add(True, "A1", "", labelSet, Nothing, True)
                                   ' Nothing in the two check columns and "" in the combo are
                                   ' expected to come back after reloading as False, an empty
                                   ' string and False.
                                   grid.Rows.Add(Nothing, "A2", "", "", Nothing, Nothing)
                                   CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                               Finally
                                   ' The form is closed only if OK did not already close it.
                                   ' Closing in Finally lets the command return even when a Find
                                   ' or cast inside the driver throws.
                                   If f.Visible Then f.Close()
                               End Try
                           End Sub, Sub() Call New torriRiaCommands().planObject())
        ' Exactly one item is appended to the drawing's existing list, not to a copy of it.
        Assert.Equal(before + 1, plan.Count)
        Assert.IsType(Of DATfrmobjectAlignAnnoCSD)(plan.Last())
        ' a new session (the drawing's data read again): Edit from the Object Plan tree shows both
        ' rows as they were entered, and Apply and OK there keep the edit with the drawing
        Dim session As New clsALLData(clsACW.drawingNameData())
        ' The tree works on data read again from the drawing's saved files, so the checks below
        ' see what was written and not the objects in memory.
        Dim tree As New clsfrmObjectPlanCSD With {.currentDrawing = session}
        ' The driver is first given the tree form and then, from the menu pick, the annotation
        ' dialog; the type test tells the two apart.
        Run("", Sub(f)
                    Try
                        If TypeOf f Is frmobjectAlignAnnoCSD Then
                            For Each row As DataGridViewRow In CType(f.Controls.Find("DataGridView1", True)(0), DataGridView).Rows
                                ' Each row is recorded as select|name|label set|apply ranges, and
                                ' the grid's blank new row is skipped.
                                If Not row.IsNewRow Then shown.Add(row.Cells("chkSelect").Value & "|" & row.Cells("txtAlignmentName").Value & "|" & row.Cells("cboAlignAnnoLabelSet").Value & "|" & row.Cells("chkApplyRanges").Value)
                            Next
                            ' The description is changed before Apply and the scale only after it,
                            ' so the saved item shows both Apply's keep of the description and
                            ' OK's keep of the scale.
                            f.Controls.Find("txtsDescription", True)(0).Text = name & "e"
                            CType(f.Controls.Find("cmdApply", True)(0), Button).PerformClick()
                            f.Controls.Find("txtdCreatedScale", True)(0).Text = "500"
                            CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                        Else
                            ' The node is found by the description given at creation, because this
                            ' form is shown before the edit renames the item.
                            PickFromTreeMenu(CType(f.Controls.Find("TreeView1", True)(0), TreeView), name, "Edit Alignment Annotation")
                        End If
                    Finally
                        If f.Visible Then f.Close()
                    End Try
                End Sub, Sub() tree.showFOrm())
        ' The expected values are, for example, "True|A1|<label set>|True" for the ticked row and
        ' "False|A2||False" for the unticked one.
        Assert.Equal({"True|A1|" & labelSet & "|True", "False|A2||False"}, shown)
        ' The data is read a third time. Single throws unless exactly one saved annotation item
        ' has the edited description.
        Dim kept = New clsALLData(clsACW.drawingNameData()).objectPlan.objectPlanList.OfType(Of DATfrmobjectAlignAnnoCSD)().Single(Function(item) item.description = name & "e")
        Assert.Equal("500", kept.txtdCreatedScale.text)
        ' Both grid rows are kept, including the unticked one.
        Assert.Equal(2, kept.gridVar.Count)
    End Sub

    <Fact>
    Public Sub PlanObject_AnItemAddedInALaterSessionTakesANewNumber()
        Dim name As String = "Test" & Now.Ticks
        ' Each call runs the command with answer 3060, gives the dialog the description and
        ' presses OK.
        Dim add = Sub(description As String) Run("3060" & vbLf, Sub(f)
                                                                    Try
                                                                        f.Controls.Find("txtsDescription", True)(0).Text = description
                                                                        CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                                                                    Finally
                                                                        If f.Visible Then f.Close()
                                                                    End Try
                                                                End Sub, Sub() Call New torriRiaCommands().planObject())
        add(name & "a")
        ' a new session (the drawing's data read again) adds another: the drawing finds it by its number
        Dim kept = drawingDict
        ' The Finally below puts the kept dictionary back so later tests see the objects they had.
        drawingDict = Nothing
        Try
            add(name & "b")
            Dim plan = returnCurrentDrawing().objectPlan
            Dim second = plan.objectPlanList.Single(Function(item) item.description = name & "b")
            ' Val reads the leading number of the ID string and CInt converts it; for example,
            ' "12" becomes 12. Assert.Same requires findBucket to return this exact item, so its
            ' number must not point at the item added first.
            Assert.Same(second, plan.findBucket(CInt(Val(second.objectPlanItemID))))
        Finally
            drawingDict = kept
        End Try
    End Sub

    <Fact>
    Public Sub PlanObject_SlopesAndRoadCodesItemsAreDeletedFromTheTree()
        Dim name As String = "Test" & Now.Ticks
        ' a 2 Point Slopes (s), a Road Codes (r) and an Alignment Annotation (a) item
        For Each kind In {"3054s", "3056r", "3060a"}
            ' The first four characters are the typed answer and the fifth is the suffix letter;
            ' for example, "3056r" gives the answer 3056 and the description name & "r".
            Run(kind.Substring(0, 4) & vbLf, Sub(f)
                                                 Try
                                                     f.Controls.Find("txtsDescription", True)(0).Text = name & kind(4)
                                                     CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                                                 Finally
                                                     If f.Visible Then f.Close()
                                                 End Try
                                             End Sub, Sub() Call New torriRiaCommands().planObject())
        Next
        ' The tree uses the live current drawing, so the first assertion below checks the
        ' in-memory list and the second checks the list read again from file.
        Dim tree As New clsfrmObjectPlanCSD With {.currentDrawing = returnCurrentDrawing()}
        Run("", Sub(f)
                    Try
                        ' Both deletes happen during one showing of the tree; each pick searches
                        ' the nodes again, so the second node must still be listed after the first
                        ' delete.
                        For Each gone In {name & "s", name & "r"}
                            PickFromTreeMenu(CType(f.Controls.Find("TreeView1", True)(0), TreeView), gone, "Delete")
                        Next
                    Finally
                        If f.Visible Then f.Close()
                    End Try
                End Sub, Sub() tree.showFOrm())
        ' Only descriptions starting with this test's name are kept, which ignores items left by
        ' other tests.
        Dim left = Function(plan As List(Of ITreeViewData)) plan.Select(Function(item) item.description).Where(Function(d) d.StartsWith(name)).ToArray()
        Assert.Equal({name & "a"}, left(tree.currentDrawing.objectPlan.objectPlanList))
        Assert.Equal({name & "a"}, left(New clsALLData(clsACW.drawingNameData()).objectPlan.objectPlanList))
    End Sub

    <Fact>
    Public Sub PlanObject_ARandomLabelDeletedFromItsRowIsGone()
        ' The style is added to the local plot items before the command runs, so the dialog's
        ' cboStyle can be set to it by name.
        Dim style As String = "Rnd" & Now.Ticks
        zdat.localPlotItems.addStyle(New clsGenericLabelStyleItem(style, "ROADS"))
        Dim rows As New List(Of Integer)
        Dim failure As Exception = Nothing
        ' Add labels with one point picked, then Esc; then the point's row selected and Delete (message boxes take OK)
        Run("3049" & vbLf & "500,600" & vbLf & Editor.CancelWord & vbLf, Sub(f)
                                                                             ' Any other form is passed to CadHost.Dialogs.Answer
                                                                             ' with an empty string, and the driver returns at
                                                                             ' once.
                                                                             If Not TypeOf f Is frmRandomLabelsOBJECTCSD Then CadHost.Dialogs.Answer(f, "") : Return
                                                                             Try
                                                                                 f.Controls.Find("txtsdescription", True)(0).Text = style
                                                                                 f.Controls.Find("cboStyle", True)(0).Text = style
                                                                                 f.Controls.Find("cboSurface1", True)(0).Text = "[Existing]"
                                                                                 CType(f.Controls.Find("cmdAddLabels", True)(0), Button).PerformClick()
                                                                                 Dim grid = CType(f.Controls.Find("dataGridview1", True)(0), DataGridView)
                                                                                 ' Rows are counted without the blank new row; one
                                                                                 ' row is expected, for the single picked point.
                                                                                 rows.Add(grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                                                                                 ' Setting CurrentCell on row 0 makes that row the
                                                                                 ' one the delete button acts on.
                                                                                 grid.CurrentCell = grid.Rows(0).Cells(0)
                                                                                 CType(f.Controls.Find("cmdHardDelete", True)(0), Button).PerformClick()
                                                                                 rows.Add(grid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
                                                                             Catch ex As Exception
                                                                                 failure = ex
                                                                             Finally
                                                                                 If f.Visible Then f.Close()
                                                                             End Try
                                                                         End Sub, Sub() Call New torriRiaCommands().planObject())
        Assert.Null(failure)
        Assert.Equal({1, 0}, rows)
    End Sub

    <Fact>
    Public Sub PlanObject_RoadPlotListsChainagesUnderTheRoadsOwnFolder()
        Dim drawing As clsALLData = returnCurrentDrawing()
        Dim road As String = "Test" & Now.Ticks
        ' The road is added, saved and the drawing refreshed before the command runs, so the
        ' dialog lists it.
        drawing.addRoad(road)
        drawing.findRoadByName(road).save("")
        drawing.refresh()
        ' The dialog is closed straight away; the check is on a side effect of opening it. For a
        ' road named Test123, the file is datafolder & "roads\Test123\Standard.chmanage".
        Run("3056" & vbLf, Sub(f) f.Close(), Sub() Call New torriRiaCommands().planObject())
        Assert.True(File.Exists(zdat.filePaths.datafolder & "roads\" & road & "\Standard.chmanage"))
    End Sub

    <Fact>
    Public Sub PlanObject_RoadVCAndRoadCodesRowsKeepTheirRoadInALaterSession()
        Dim road As String = "Test" & Now.Ticks
        ' the road made and saved by Add Stations' OK
        Run(road & vbLf, Sub(f) CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick(), Sub() Call New torriRiaCommands().profileStations())
        Dim shown As New List(Of String)
        ' the road's row of a Road VC (3053) or Road Codes (3056) dialog
        Dim rowOf = Function(f As Form) CType(f.Controls.Find("DataGridView1", True)(0), DataGridView).Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = road)
        ' each added with the road ticked, the Road Codes one also with the road's chainage list
        For Each kind In {"3053", "3056"}
            Run(kind & vbLf, Sub(f)
                                 Try
                                     f.Controls.Find("txtsDescription", True)(0).Text = road & kind
                                     rowOf(f).Cells("chkSelect").Value = True
                                     ' Cell 5 is filled only for 3056; the read-back checks that
                                     ' cell only on frmObjectRoadPlotCSD.
                                     If kind = "3056" Then rowOf(f).Cells(5).Value = "Standard"
                                     CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                                 Finally
                                     If f.Visible Then f.Close()
                                 End Try
                             End Sub, Sub() Call New torriRiaCommands().planObject())
        Next
        ' a new session: Edit of each from the Object Plan tree shows the row as entered, and OK keeps it
        Dim tree As New clsfrmObjectPlanCSD With {.currentDrawing = New clsALLData(clsACW.drawingNameData())}
        Run("", Sub(f)
                    Try
                        ' A form with no TreeView1 is taken to be an edit dialog opened from the
                        ' tree.
                        If f.Controls.Find("TreeView1", True).Length = 0 Then
                            ' This records "True|" for the VC dialog and "True|Standard" for the
                            ' road plot one. The order of shown follows the order of the picks
                            ' below.
                            shown.Add(rowOf(f).Cells("chkSelect").Value & "|" & If(f.Name = "frmObjectRoadPlotCSD", rowOf(f).Cells(5).Value, ""))
                            CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                        Else
                            For Each kind In {"3053", "3056"}
                                PickFromTreeMenu(CType(f.Controls.Find("TreeView1", True)(0), TreeView), road & kind, "Edit Road")
                            Next
                        End If
                    Finally
                        If f.Visible Then f.Close()
                    End Try
                End Sub, Sub() tree.showFOrm())
        Assert.Equal({"True|", "True|Standard"}, shown)
        Dim kept As New clsALLData(clsACW.drawingNameData())
        ' Entries are looked up by the road's guid, so the road is found again by name in the
        ' freshly read data.
        Dim guid As String = kept.findRoadByName(road).name.guid
        Dim plan = kept.objectPlan.objectPlanList
        ' A ticked checkbox is stored as the text "1".
        Assert.Equal("1", plan.OfType(Of DATfrmObjectVCPlotCSD)().Single(Function(item) item.description = road & "3053").findENtry(guid).chkSelect.text)
        Assert.Equal("Standard", plan.OfType(Of DATfrmObjectRoadPlotCSD)().Single(Function(item) item.description = road & "3056").findENtry(guid).cboFlexChainageGroup.text)
    End Sub

    <Fact>
    Public Sub LabelStyle_AnItemAddedToANewStyleIsSavedWithIt()
        Dim style As String = "T" & Now.Ticks
        Dim listed As Integer = -1
        Dim symbol As String = Nothing
        ' The driver is given the list editor first; its Add Symbol and Add Lines buttons open the
        ' symbol and lines dialogs, and any other form is closed.
        Run("", Sub(f)
                    If TypeOf f Is frmPlotItemSymbol Then
                        Try
                            ' the symbol list is the common folder's drawings (after a blank): the first is taken
                            Dim symbols = CType(f.Controls.Find("cboSymbol", True)(0), ComboBox)
                            ' SelectedIndex 1 throws unless the list holds the blank and at least
                            ' one drawing.
                            symbols.SelectedIndex = 1
                            symbol = symbols.Text
                            CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                        Finally
                            ' The form is closed only if OK did not set DialogResult to OK, so a
                            ' failure above still leaves no dialog open.
                            If f.DialogResult <> DialogResult.OK Then f.Close()
                        End Try
                    ElseIf TypeOf f Is frmPlotItemLines Then
                        Try
                            ' one point, 5 from the left and 0 from the bottom
                            Dim grid = CType(f.Controls.Find("flexLines", True)(0), DataGridView)
                            ' Cells 0 to 3 hold the horizontal reference, its distance, the
                            ' vertical reference and its distance. The saved line puts both
                            ' references first, as "Left|Bottom|5|0".
                            grid.Rows(0).Cells(0).Value = "Left" : grid.Rows(0).Cells(1).Value = "5"
                            grid.Rows(0).Cells(2).Value = "Bottom" : grid.Rows(0).Cells(3).Value = "0"
                            CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                        Finally
                            If f.DialogResult <> DialogResult.OK Then f.Close()
                        End Try
                    ElseIf TypeOf f Is frmPlotItemEditList Then
                        Try
                            f.Controls.Find("txtNewStyle", True)(0).Text = style
                            CType(f.Controls.Find("cmdAddStyle", True)(0), Button).PerformClick()
                            CType(f.Controls.Find("cmdAddSymbol", True)(0), Button).PerformClick()
                            CType(f.Controls.Find("cmdAddLines", True)(0), Button).PerformClick()
                            ' Two items are expected: the symbol and the lines added above.
                            listed = CType(f.Controls.Find("lstItems", True)(0), ListBox).Items.Count
                            CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                        Finally
                            If f.DialogResult <> DialogResult.OK Then f.Close()
                        End Try
                    Else
                        f.Close()
                    End If
                End Sub, Sub() Call New torriRiaCommands().labelStyle())
        Assert.Equal(2, listed)
        Dim saved As String = File.ReadAllText(zdat.localPlotItems.returnFIleName(style))
        Assert.Contains("plotS003|" & symbol & "|", saved)
        ' The pipes and backslashes are escaped for the regular expression, and ".*" allows any
        ' text between the record name and the point data.
        Assert.Matches("plotL004\|.*\\G#@Left\|Bottom\|5\|0\|\\#@", saved)
    End Sub

    <Fact>
    Public Sub LabelStyle_ATextItemsNewLineGetsAnID()
        Dim style As String = "T" & Now.Ticks
        Run("", Sub(f)
                    ' This dialog is opened by the list editor's Add Text button, below.
                    If TypeOf f Is frmPlotItemEditListText Then
                        Try
                            f.Controls.Find("cboHorizontal", True)(0).Text = "Left"
                            f.Controls.Find("cboVertical", True)(0).Text = "Top"
                            f.Controls.Find("txtDHeight", True)(0).Text = "2.5"
                            ' one line of the first listed item, starting a new line
                            Dim grid = CType(f.Controls.Find("flexSomeData", True)(0), DataGridView)
                            grid.Rows(0).Cells(0).Value = True
                            ' The first non-empty choice of column 3 is taken, so the test does
                            ' not depend on which items are listed.
                            grid.Rows(0).Cells(3).Value = CType(grid.Columns(3), DataGridViewComboBoxColumn).Items.Cast(Of String)().First(Function(item) item <> "")
                            CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                        Finally
                            If f.DialogResult <> DialogResult.OK Then f.Close()
                        End Try
                    ElseIf TypeOf f Is frmPlotItemEditList Then
                        Try
                            f.Controls.Find("txtNewStyle", True)(0).Text = style
                            CType(f.Controls.Find("cmdAddStyle", True)(0), Button).PerformClick()
                            CType(f.Controls.Find("cmdAddText", True)(0), Button).PerformClick()
                            CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                        Finally
                            If f.DialogResult <> DialogResult.OK Then f.Close()
                        End Try
                    Else
                        f.Close()
                    End If
                End Sub, Sub() Call New torriRiaCommands().labelStyle())
        Dim text = CType(zdat.localPlotItems.getstyle(style).FORMeNTRIES.Single(), clsPlotDrawTextItem1)
        ' Single requires exactly one text item in the style and exactly one line in it, and that
        ' line's ID must be positive.
        Assert.True(text.lineItems.Single().lineID > 0)
    End Sub

    <Fact>
    Public Sub LayerStyle_KeepsTheStyleTheLayerNamesAreBuiltFrom()
        Dim style As String = "T" & Now.Ticks
        ' The style name is the typed answer, and the prefix "R_" is what the layer name assertion
        ' below looks for.
        Run(style & vbLf, Sub(f)
                              f.Controls.Find("cboDIsplayOrderOne", True)(0).Text = ts(112).t
                              f.Controls.Find("txtRoadNamePrefix", True)(0).Text = "R_"
                              CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                          End Sub, Sub() Call New torriRiaCommands().layerStyle())
        ' For this style, "Main" gets the prefix, giving "R_Main", while "L1" does not appear in
        ' the result.
        Assert.Equal("R_Main", New clsLayerNameStandardsCreation().returnFullLayerName(style, "Main", "L1", True))
    End Sub

    <Fact>
    Public Sub Lots_CancelOnTheNewSiteNameAddsNoSite()
        Dim sites As Integer = returnCurrentDrawing().polylots.returnNameList.Count
        Dim asked As Integer
        ' The plate manager's Add asks for a site name through frmInputBox, and the first ask is
        ' cancelled.
        Run("", Sub(f)
                    If TypeOf f Is frmInputBox Then
                        asked += 1
                        ' a second ask is the loop: break it with a name
                        If asked > 1 Then f.Controls.Find("txtEntered", True)(0).Text = "Test" & Now.Ticks
                        ' A second ask gets a unique name and OK, so the command ends; asked then
                        ' becomes 2 and the first assertion fails.
                        CType(f.Controls.Find(If(asked > 1, "cmdOK", "cmdCancel"), True)(0), Button).PerformClick()
                    ElseIf TypeOf f Is frmPlateManager Then
                        CType(f.Controls.Find("cmdAdd", True)(0), Button).PerformClick()
                        f.Close()
                    Else
                        f.Close()
                    End If
                End Sub, Sub() Call New torriRiaCommands().lots())
        Assert.Equal(1, asked)
        ' The site count must be unchanged after the cancel.
        Assert.Equal(sites, returnCurrentDrawing().polylots.returnNameList.Count)
    End Sub

    <Fact>
    Public Sub SelectNetwork_ListsOnlyNetworksOfTheTypeAsked()
        fixupdrawingdata()
        Dim networks = ytestRoutineMod1.drawingData.pipenetworks.networks
        Dim sewer As New clsDrainNetwork1, drain As New clsDrainNetwork1
        ' CStr of an enum value gives its number as text, so the network type is stored as a
        ' number.
        sewer.txtsNetworkName.text = "S" & Now.Ticks : sewer.cboNetworkType.text = CStr(modEnums.pipesEnumNew.sewer)
        drain.txtsNetworkName.text = "D" & Now.Ticks : drain.cboNetworkType.text = CStr(modEnums.pipesEnumNew.drainage)
        networks.AddRange({sewer, drain})
        Dim listed As New List(Of String)
        Try
            ' A single blank line is typed. getNetwork shows the list dialog, and the driver
            ' copies its items and closes it.
            Run(vbLf, Sub(f)
                          listed.AddRange(CType(f.Controls.Find("lstNetworks", True)(0), ListBox).Items.Cast(Of String))
                          f.Close()
                      End Sub, Sub() ytestRoutineMod1.drawingData.pipenetworks.getNetwork("Network", modEnums.pipesEnumNew.sewer, 0))
        Finally
            ' The two test networks are removed in Finally, so the shared list is as before even
            ' if the dialog fails.
            networks.Remove(sewer) : networks.Remove(drain)
        End Try
        Assert.Contains(sewer.txtsNetworkName.text, listed)
        Assert.DoesNotContain(drain.txtsNetworkName.text, listed)
    End Sub

    <Fact>
    Public Sub ProfileManager_AddMakesABandTheRoadReadsBack()
        ' The road name is unique, and the road is read back by that name below.
        Dim manager As New clsProfileManager With {.selectedRoadName = "Test" & Now.Ticks}
        Run("", Sub(f)
                    ' The tree's Add opens a form with txtsProfileName, which is named P1 and
                    ' confirmed; other forms without that box are closed.
                    If TypeOf f Is frmNestedTree Then
                        Try
                            CType(f.Controls.Find("cmdAdd", True)(0), Button).PerformClick()
                        Finally
                            f.Close()
                        End Try
                    ElseIf f.Controls.Find("txtsProfileName", True).Length > 0 Then
                        f.Controls.Find("txtsProfileName", True)(0).Text = "P1"
                        CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                    Else
                        f.Close()
                    End If
                End Sub, Sub() manager.showForm())
        Dim reread As New clsDummyRoad
        reread.name.userName = manager.selectedRoadName
        ' Reading by the user name alone must find the band the manager saved; Single requires
        ' exactly one band.
        reread.read("")
        Assert.Equal("P1", CType(reread.profileManager.formBandlist.Single(), DATfrmProfileManagerSimple).txtsProfileName.text)
    End Sub

    ' A road whose speed file names a superelevation file (9% at 60): the dialog's Max Super
    ' column offers that file's values, not those of the default file (6%).
    <Fact>
    Public Sub RoadSight_OffersTheMaxSuperOfTheRoadsStoredFile()
        Dim road As String = "Test" & Now.Ticks
        Dim superFile As String = pbFixed(zdat.filePaths.commonFolder) & "ARD-" & road & ".txt"
        Dim speedFile As String = zdat.filePaths.datafolder & "Speed-" & road & ".txt"
        ' lines(25) makes 26 lines, all empty except index 17, which holds only the superelevation
        ' file's name without its folder.
        Dim lines(25) As String
        lines(17) = Path.GetFileName(superFile)
        ' The 9 that is offered must come from this file's contents.
        File.WriteAllLines(superFile, {"9,60", "100,9,40"})
        File.WriteAllLines(speedFile, lines)
        Dim offered As New List(Of String)
        Try
            Run("", Sub(f)
                        offered.AddRange(CType(CType(f.Controls.Find("flexRoadSpeeds", True)(0), DataGridView).Columns(1), DataGridViewComboBoxColumn).Items.Cast(Of String))
                        f.Close()
                    End Sub, Sub() Call New clsfrmRoadSightDist7 With {.selectedRoadName = road}.showForm())
        Finally
            ' Both files are deleted in Finally, so later tests reading these folders do not find
            ' them.
            File.Delete(superFile) : File.Delete(speedFile)
        End Try
        Assert.Contains("9", offered)
        ' "6" is the default file's value; it must not be offered when the road names its own
        ' file.
        Assert.DoesNotContain("6", offered)
    End Sub

    ' A lot chainage label on a lot side 10 m off the example road R1 shows the offset as a distance.
    <Fact>
    Public Sub Lots_ChainageLabelShowsTheRoadOffsetAsADistance()
        ' The vertex array holds x,y pairs, giving a vertical side from 1010,1020 to 1010,1060;
        ' the label point 1010,1040 is its midpoint.
        Dim poly As BricscadDb.AcadLWPolyline = clsACW.acadDWG().ModelSpace.AddLightWeightPolyline(New Double() {1010, 1020, 1010, 1060})
        Dim style As New clsPlotDrawAllItems
        Call New clsLabellingLotChainage1().additem(style, poly, "R1", New Teigha.Geometry.Point3d(1010, 1040, 0))
        ' The polyline is deleted before the asserts, so a failing assert still leaves the drawing
        ' as it was.
        poly.Delete()   ' the next tests find the drawing as it was
        Assert.Equal("D", style.plotVar("lotOffset4").thetype)
        ' Math.Abs ignores which side the offset falls on, and the last argument compares to 6
        ' decimal places.
        Assert.Equal(10.0, Math.Abs(style.plotVar("lotOffset4").dataDub), 6)
    End Sub

    ' A lot point given the defaults' road station and offset rule takes that rule, with its values.
    <Fact>
    Public Sub Lots_APointTakesTheDefaultsRoadStationAndOffsetRule()
        Dim rule As New clsLotRoadChainageAndOffset
        rule.txtdChainage.setTextAndCompute("40")
        rule.txtdRoadOffsetOffset.setTextAndCompute("4.5")
        Dim point As New clsPolylineLotsPoint0 With {.Relation = Nothing}
        ' The second point carries the defaults' rule. The asserts check its type and offset text,
        ' not whether it is the same instance.
        Call New clsfrmpolylot().setInitialRelation(point, New clsPolylineLotsPoint0 With {.Relation = rule})
        Dim copied = Assert.IsType(Of clsLotRoadChainageAndOffset)(point.Relation)
        Assert.Equal("4.5", copied.txtdRoadOffsetOffset.text)
    End Sub

    ' A lot file keeps a point's road station and offset rule: it reads back as that rule, with its values.
    <Fact>
    Public Sub Lots_TheRoadStationAndOffsetRuleIsReadBackFromTheLotFile()
        Dim rule As New clsLotRoadChainageAndOffset
        rule.txtdRoadOffsetOffset.setTextAndCompute("4.5")
        Dim saved As New clspolylineLotsCollection2
        ' The rule is set on the first default point, which is what the read-back checks.
        saved.defaults(0).Relation = rule
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "Lots" & Now.Ticks & ".txt")
        saved.write(file)
        Dim read As New clspolylineLotsCollection2
        read.read(file)
        ' IsType fails if reading gives a different relation type, even with the same values.
        Dim back = Assert.IsType(Of clsLotRoadChainageAndOffset)(read.defaults(0).Relation)
        Assert.Equal("4.5", back.txtdRoadOffsetOffset.text)
    End Sub

    ' A layer scan lists an entity without extents (a solid, here) and goes on to the line after it.
    <Fact>
    Public Sub LayerScan_AnEntityWithoutExtentsDoesNotEndTheScan()
        Dim layer As String = "NOEXTENTS" & Now.Ticks
        clsACW.addLayer(layer)
        ' The solid comes first, so the asserted order shows the scan carried on past it to the
        ' line.
        Dim drawn As New List(Of Teigha.DatabaseServices.Entity) From {New Teigha.DatabaseServices.Solid3d(),
            New Teigha.DatabaseServices.Line(New Teigha.Geometry.Point3d(0, 0, 0), New Teigha.Geometry.Point3d(1, 0, 0))}
        drawn.ForEach(Sub(ent) ent.Layer = layer)
        Dim found As New List(Of clsTags)
        Try
            ' The scan runs in layers-only mode on this one layer while both entities are in model
            ' space.
            WithDrawn(drawn, Sub() Call New clsAutocadEntities().scanDrawingReturnTagTextsAndLayers("", New List(Of String) From {layer}, modEnums.taggedselection.layersonly, found))
        Finally
            ' The layer is deleted after WithDrawn has erased its entities, and in Finally so it
            ' goes even when the scan throws.
            clsACW.acadDWG().Layers.Item(layer).Delete()
        End Try
        Assert.Equal({"Solid3d", "Line"}, found.Select(Function(t) t.objectType))
    End Sub

    ' A tagged entity that also carries another application's extended data, stored first, is put
    ' into the bucket of its own tag by the drawing scan; the other application's string makes none.
    <Fact>
    Public Sub TagScan_AnEntityWithAnotherApplicationsDataFirstLandsInItsBucket()
        Dim tag As String = "TAGGED" & Now.Ticks
        Dim line As New Teigha.DatabaseServices.Line(New Teigha.Geometry.Point3d(0, 0, 0), New Teigha.Geometry.Point3d(1, 0, 0))
        ' Each 1001 value opens an application's group and the 1000 value after it is that group's
        ' string. The other application's group is stored before the _A_A group.
        line.XData = New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(1001, "ACAD"), New Teigha.DatabaseServices.TypedValue(1000, "OTHER" & tag),
            New Teigha.DatabaseServices.TypedValue(1001, "_A_A"), New Teigha.DatabaseServices.TypedValue(1000, tag & "\G#@extra"))
        Dim entities As New clsAutocadEntities
        ' scanDrawing runs as the job while the line is in model space.
        WithDrawn({line}, AddressOf entities.scanDrawing)
        Dim buckets = entities.returnEntitiesDictBucket()
        ' The bucket key is the tag without the "\G#@extra" part that follows it in the stored
        ' string.
        Assert.True(buckets.ContainsKey(tag))
        Assert.Equal(1, buckets(tag).totalcount())
        Assert.False(buckets.ContainsKey("OTHER" & tag))
        ' checkTag returns the whole string of the named application's group, not the string
        ' stored first.
        Assert.Equal(tag & "\G#@extra", entities.checkTag(line.XData, "_A_A"))
    End Sub

End Class

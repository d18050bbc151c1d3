' Shows the object plan as a modal tree dialog, with one heading node per plot object type and the
' drawing's object plan items as children, plus a right-click menu that adds, edits, redraws,
' deletes or restyles them. showFOrm creates the form and builds the headings in addNodesStep1. It
' then hangs the items under them in addDataToNodes, attaches the handlers and blocks until the
' dialog closes. Every menu choice is encoded as one integer: an editID for edit, a heading DataID
' for add, that DataID plus an offset for redraws, or a negative code for delete, label style and
' update everything. The right-click handler stores the clicked node in currentNode and builds the
' menu from topNodes; handleSelection decodes the number and acts on currentNode.
Option Compare Text
Imports torriRia.modUtilStandard

Public Class clsfrmObjectPlanCSD
    ''' <summary>
    ''' Created anew by each showFOrm call; the handlers and nodes below all refer to this instance.
    ''' </summary>
    Private form As frmTreeViewOnly
    Public currentDrawing As clsALLData
    Public currentRoad As clsDummyRoad

    ''' <summary>
    ''' Holds three kinds of entries: the seven type headings keyed by DataID, the action entries
    ''' -1, -2 and -3, and one edit entry per heading keyed by its editID. Menu numbers are looked
    ''' up here for their texts.
    ''' </summary>
    Private topNodes As Dictionary(Of modUtilStandard.DataID, nodeItemsComplete)


    ''' <summary>
    ''' Set by the right-click handler and read by handleSelection for edit, delete, label style and
    ''' single-item redraw.
    ''' </summary>
    Private currentNode As clsObjTreeNode
    ''' <summary>
    ''' Menu numbers above this and below allItemsOffset mean redraw one item of the type given by
    ''' the remainder, e.g. DataID + 100000.
    ''' </summary>
    Const singleItemOffset As Integer = 100000
    ''' <summary>
    ''' Numbers above this and below lastOffset mean redraw all items of the type given by the
    ''' number minus 200000.
    ''' </summary>
    Const allItemsOffset As Integer = 200000
    Const lastOffset As Integer = 300000
    ''' <summary>
    ''' Rebuilt on each right-click; maps the menu texts back to the numbers chosen when the menu
    ''' was built.
    ''' </summary>
    Private contextMenuItems As clsComboOptions

    ''' <summary>
    ''' One topNodes entry: the heading text, menu texts and label style category for one object
    ''' type, or the text of an action or edit entry.
    ''' </summary>
    Private Class nodeItemsComplete
        Public nodeHeading As String
        Public id As modUtilStandard.DataID
        Public editID As Integer
        Public addText As String
        Public editText As String
        Public node As clsObjTreeNode
        Public updateText As String
        Public updateAllText As String
        Public labelStyleID As modUtilStandard.comboSpecial
        Public Sub New()
            ' Each entry gets a node, but only the heading entries' nodes are ever added to the
            ' tree.
            node = New clsObjTreeNode
        End Sub
    End Class
    ''' <summary>
    ''' Maps an edit number back to the id of the first entry whose editID matches, or 0 when none
    ''' does. Heading entries are inserted before the edit entries that share their editID, and the
    ''' lookup returns whichever of the two comes first in enumeration.
    ''' </summary>
    Public Function searchEditLookup(contentMenuItem As Integer) As Integer
        For Each thing As KeyValuePair(Of DataID, nodeItemsComplete) In topNodes
            If thing.Value.editID = contentMenuItem Then
                Return thing.Value.id
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Order matters: the form must exist before addNodesStep1 adds headings to its tree, and the
    ''' headings must exist before addDataToNodes hangs items under them.
    ''' </summary>
    Public Sub showFOrm()
        form = New frmTreeViewOnly
        form.Text = "Object Plan"
        addNodesStep1()
        addDataToNodes()
        form.TreeView1.ExpandAll()
        addHandlers()
        ' Blocks until the user closes the dialog; the form is then disposed, so each call builds
        ' a new one.
        Bricscad.ApplicationServices.Application.ShowModalDialog(form)
        form.Dispose()
    End Sub
    ''' <summary>
    ''' DoubleClick opens the add form for the selected node's type; NodeMouseDoubleClick toggles
    ''' the clicked node's expansion.
    ''' </summary>
    Public Sub addHandlers()
        AddHandler form.TreeView1.DoubleClick, AddressOf TreePlot_DoubleClick
        AddHandler form.TreeView1.MouseClick, AddressOf TreeView1_MouseClick
        AddHandler form.TreeView1.NodeMouseDoubleClick, AddressOf TreeView1_NodeMouseDoubleClick
        AddHandler form.ContextMenuStrip1.ItemClicked, AddressOf ContextMenuStrip1_ItemClicked
    End Sub
    Private Sub TreeView1_NodeMouseDoubleClick(sender As Object, e As Windows.Forms.TreeNodeMouseClickEventArgs)
        ' Layout is resumed in Finally so the tree is laid out again even if the toggle throws;
        ' exceptions are otherwise ignored.
        Try
            form.TreeView1.SuspendLayout()
            If e.Node.IsExpanded = True Then
                e.Node.Collapse()
            Else
                e.Node.Expand()
            End If
        Catch ex As Exception
        Finally
            form.TreeView1.ResumeLayout(True)
        End Try
    End Sub
    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        ' The clicked item is resolved from its Text through contextMenuItems, not from its Tag.
        Dim itemNo As Integer = contextMenuItems.readText(e.ClickedItem.Text)
        handleSelection(itemNo)
    End Sub
    ''' <summary>
    ''' Decodes a menu number built by the right-click handler, or a type id passed from
    ''' double-click, and performs the action.
    ''' </summary>
    Public Sub handleSelection(itemNo As Integer)
        Dim dictionaryLookupRequired As Boolean = False
        ' Numbers 0 to 1000 are treated as edit numbers. They are turned into an entry id, and the
        ' flag makes the form below load and update currentNode's item instead of adding one; e.g.
        ' 3 resolves to the id of the first entry with editID 3.
        If itemNo >= 0 And itemNo <= 1000 Then
            dictionaryLookupRequired = True
            itemNo = searchEditLookup(itemNo)
        End If
        ' Worked example: DataID + 200000 minus allItemsOffset gives back the DataID, whose items
        ' are all redrawn.
        If itemNo > allItemsOffset And itemNo < lastOffset Then      'update all items  
            itemNo = itemNo - allItemsOffset
            If currentNode.topNode Then
                currentDrawing.objectPlan.redrawCurrentType(itemNo)
            Else
                currentDrawing.objectPlan.redrawCurrentType(itemNo)
            End If
        ElseIf itemNo > singleItemOffset And itemNo < allItemsOffset Then      'update single item
            ' The item redrawn comes from currentNode rather than from the remainder, and heading
            ' nodes do nothing.
            itemNo = itemNo - singleItemOffset
            If currentNode.topNode Then
                'do nothing 
            Else
                currentDrawing.objectPlan.redrawSingleItem(currentNode.data)
            End If
        Else
            Select Case itemNo
                Case Is = -1          'delete
                    ' The item is removed from the plan list and from the tree, then writeCommon
                    ' is called, as after an add or edit.
                    currentDrawing.objectPlan.deleteNodeItem(currentNode.data)
                    currentNode.Remove()
                    currentDrawing.writeCommon("")
                Case Is = -2     'update  label style
                    Dim myID As Integer
                    ' The style category comes from the heading entry of the node's type; a
                    ' missing key leaves id at 0.
                    If currentNode.topNode Then
                        myID = currentNode.ID
                    Else
                        myID = currentNode.data.FID
                    End If
                    Dim id As Integer = 0
                    Try
                        id = topNodes(myID).labelStyleID
                    Catch ex As Exception

                    End Try
                    Dim plotlabelStyle As New frmPlotItemEditList
                    plotlabelStyle.specifiedStyle = ""
                    ' Child items preselect their own default style in the dialog; headings start
                    ' with an empty one.
                    If currentNode.topNode = False Then
                        Try
                            plotlabelStyle.specifiedStyle = currentNode.data.returnDefaultLabelStyle
                        Catch ex2 As Exception
                        End Try
                    End If
                    plotlabelStyle.plottingtype = clsALLData.labelStyleTextID(id)
                    plotlabelStyle.Label1.Text = plotlabelStyle.plottingtype
                    plotlabelStyle.xsectform = Nothing
                    plotlabelStyle.cmdupdate.Visible = True
                    plotlabelStyle.ShowDialog()
                Case Is = -3    'update everything
                    If currentNode.topNode Then
                        currentDrawing.objectPlan.redrawEverything()
                    Else
                        currentDrawing.objectPlan.redrawEverything()
                    End If
                Case Else
                    ' Any other number is a type id for the form factory; a Nothing result means
                    ' no form exists for it, and the choice is ignored.
                    Dim tempform As IFormDataEntry
                    tempform = Nothing
                    tempform = csd2018ClassFactories.objectPlanClassFactoryFORM(itemNo)
                    If Not tempform Is Nothing Then
                        tempform.currentDWGSET = currentDrawing
                        ' In edit mode the form is given the existing item; otherwise setObjPlan
                        ' is read back from the form after the dialog.
                        If dictionaryLookupRequired Then
                            tempform.setObjPlan = currentNode.data
                        End If
                        tempform.showFormSET()

                        ' Nothing changes unless the dialog reports a positive result.
                        If tempform.formResult Then
                            tempform.readFromForm()
                            If dictionaryLookupRequired Then
                                ' Edit: readFromForm updated the item held by the form, so only
                                ' the node text is refreshed.
                                currentNode.Text1 = tempform.setObjPlan.writeToForm
                            Else
                                ' Add: the new item is appended to the plan, and a child node is
                                ' hung under the heading for itemNo, which must be a heading key
                                ' here.
                                currentDrawing.objectPlan.addItem(tempform.setObjPlan)
                                Dim tempNode As New clsObjTreeNode
                                tempNode.data = tempform.setObjPlan
                                tempNode.Text1 = tempform.setObjPlan.writeToForm
                                topNodes(itemNo).node.Nodes.Add(tempNode)
                                topNodes(itemNo).node.ExpandAll()
                            End If
                            currentDrawing.writeCommon("")
                        End If
                    End If
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Inverse of searchEditLookup: returns the editID of the entry whose id matches, or -2 when
    ''' none does. Action entries have editID equal to id, so editLookUp(-1) is -1.
    ''' </summary>
    Public Function editLookUp(id As Integer) As Integer
        For Each thing As KeyValuePair(Of DataID, nodeItemsComplete) In topNodes
            If thing.Value.id = id Then
                Return thing.Value.editID
            End If
        Next
        Return -2
    End Function
    ''' <summary>
    ''' Right-click builds a fresh menu for the node under the cursor. Each number is added with the
    ''' addText of its topNodes entry and, where that entry has them, its update texts at the two
    ''' offsets. For a child of the heading with editID 3 the numbers are 3 (edit), the DataID
    ''' (add), DataID + 100000, DataID + 200000, -1, -2 and -3. A heading gets its DataID, DataID +
    ''' 200000, -2 and -3.
    ''' </summary>
    Private Sub TreeView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Determine where the node was clicked and display the 
            ' shortcut menu at that point.
            Dim ptNode As New Point(e.X, e.Y)
            ' Only clsObjTreeNode instances are added to this tree, so the assignment holds; a
            ' click on empty space exits.
            currentNode = form.TreeView1.GetNodeAt(ptNode)
            If currentNode Is Nothing Then Exit Sub
            form.TreeView1.SelectedNode = currentNode
            contextMenuItems = New clsComboOptions

            Dim myID As DataID
            If currentNode.topNode Then
                myID = currentNode.ID
            Else
                myID = currentNode.data.FID
            End If
            Dim getItemAsNecessary As New List(Of Integer)
            If currentNode.topNode Then
                getItemAsNecessary.Add(myID)
                ' Headings are not offered edit, delete or single-item update.
                getItemAsNecessary.Add(editLookUp(-2))
                getItemAsNecessary.Add(editLookUp(-3))
                For Each item As Integer In getItemAsNecessary
                    contextMenuItems.addTRX2(item, topNodes(item).addText)
                    ' Action and edit entries have no update texts; Trim of Nothing gives an empty
                    ' string, so they add no extra items.
                    If Trim(topNodes(item).updateAllText) <> "" Then contextMenuItems.addTRX2(item + allItemsOffset, topNodes(item).updateAllText)
                Next
            Else
                getItemAsNecessary.Add(editLookUp(myID))
                getItemAsNecessary.Add(myID)
                getItemAsNecessary.Add(editLookUp(-1))
                getItemAsNecessary.Add(editLookUp(-2))
                getItemAsNecessary.Add(editLookUp(-3))
                For Each item As Integer In getItemAsNecessary
                    contextMenuItems.addTRX2(item, topNodes(item).addText)
                    If Trim(topNodes(item).updateText) <> "" Then contextMenuItems.addTRX2(item + singleItemOffset, topNodes(item).updateText)
                    If Trim(topNodes(item).updateAllText) <> "" Then contextMenuItems.addTRX2(item + allItemsOffset, topNodes(item).updateAllText)
                Next
            End If
            'Add Menu items if necessary
            form.ContextMenuStrip1.Items.Clear()
            For Each item As clsVariableTerms0 In contextMenuItems.comboitems
                Dim toolstripitem As ToolStripItem = form.ContextMenuStrip1.Items.Add(item.VariableText)
                toolstripitem.Tag = item.ARDEnglish
            Next
            ' The strip is attached to the clicked node after its items were replaced above.
            form.TreeView1.SelectedNode.ContextMenuStrip = form.ContextMenuStrip1
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
        End If

    End Sub
    ''' <summary>
    ''' Uses the selected node rather than currentNode and passes the node's type id to
    ''' handleSelection, the same number the menu uses for add.
    ''' </summary>
    Private Sub TreePlot_DoubleClick(sender As Object, e As EventArgs)
        Dim selectedNode As clsObjTreeNode = form.TreeView1.SelectedNode
        If selectedNode Is Nothing Then Exit Sub
        Dim id As Integer
        If selectedNode.topNode Then
            id = selectedNode.ID
        Else
            id = selectedNode.data.FID
        End If

        handleSelection(id)
    End Sub
    ''' <summary>
    ''' Hangs each object plan item under the heading whose key equals its FID, in list order. Items
    ''' with an unknown FID are skipped and listed with their list position; if there are any, the
    ''' messages are written to a temp file and shown.
    ''' </summary>
    Public Sub addDataToNodes()
        Dim nodeItem As clsObjTreeNode
        Dim errMess As New List(Of String)
        errMess.Add("Error in dataID clsFrmObjectPlan  addDataToNodes")
        Dim count As Integer = -1
        For Each item As ITreeViewData In currentDrawing.objectPlan.objectPlanList
            Dim id As Integer = item.FID
            count += 1
            If topNodes.ContainsKey(id) Then
                nodeItem = New clsObjTreeNode
                nodeItem.data = item
                nodeItem.Text1 = item.writeToForm
                topNodes(id).node.Nodes.Add(nodeItem)
            Else
                errMess.Add("Unknow code " & id & " Entry " & count)
            End If
        Next
        ' The first line is a header, so more than one line means at least one unknown code.
        If errMess.Count > 1 Then
            Dim tempFileName As String = My.Computer.FileSystem.GetTempFileName
            IO.File.WriteAllLines(tempFileName, errMess)
            displayFile(tempFileName)
        End If
    End Sub
    ''' <summary>
    ''' Builds topNodes from scratch. The seven headings get editIDs 1 to 7, their menu texts and a
    ''' label style category.
    ''' </summary>
    Public Sub addNodesStep1()
        topNodes = New Dictionary(Of DataID, nodeItemsComplete)
        Dim temp As nodeItemsComplete = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = DataID.DATfrmRandomLabelsOBJECTCSD3049
            .nodeHeading = GETTEXT(-9999, "Points and Slopes")
            .addText = GETTEXT(-9999, "Add Points and Slopes")
            .editText = GETTEXT(-9999, "Edit Points and Slopes")
            .updateText = GETTEXT(-9999, "Update Points and Slopes Item")
            .updateAllText = GETTEXT(-9999, "Update All Points and Slopes Items")
            .editID = 1
            .labelStyleID = comboSpecial.labelStyleSurfaces29
        End With

        topNodes.Add(DataID.DATfrmRandomLabelsOBJECTCSD3049, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = DataID.DATfrmObjectSlopes3054
            .nodeHeading = GETTEXT(-9999, "2 Point Slopes")
            .addText = GETTEXT(-9999, "Add 2 Point Slopes")
            .editText = GETTEXT(-9999, "Edit 2 Point Slopes")
            .updateText = GETTEXT(-9999, "Update 2 Point Slopes Item")
            .updateAllText = GETTEXT(-9999, "Update All 2 Point Slopes Items")
            .editID = 2
            .labelStyleID = comboSpecial.labelStyleSurfaces29
        End With
        topNodes.Add(DataID.DATfrmObjectSlopes3054, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = DataID.DATfrmobjectAlignAnnoCSD3060
            .nodeHeading = GETTEXT(-9999, "Alignment Annotation")
            .addText = GETTEXT(-9999, "Add Alignment Annotation")
            .editText = GETTEXT(-9999, "Edit Alignment Annotation")
            .updateText = GETTEXT(-9999, "Update Alignment Annotation Item")
            .updateAllText = GETTEXT(-9999, "Update All Alignment Annotation Items")
            .editID = 3
            .labelStyleID = comboSpecial.labelStyleAlignAnnoation26
        End With
        topNodes.Add(temp.id, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = DataID.DATfrmObjectRoadPlotCSD3056
            .nodeHeading = GETTEXT(-9999, "Road Codes")
            .addText = GETTEXT(-9999, "Add Road Codes")
            .editText = GETTEXT(-9999, "Edit Road Codes")
            .updateText = GETTEXT(-9999, "Update Road Codes Item")
            .updateAllText = GETTEXT(-9999, "Update All Road Codes Items")
            .editID = 4
            .labelStyleID = comboSpecial.labelStyleRoads28
        End With
        topNodes.Add(DataID.DATfrmObjectRoadPlotCSD3056, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = DataID.DATfrmObjectVCPlotCSD3053
            .nodeHeading = GETTEXT(-9999, "Road VC")
            .addText = GETTEXT(-9999, "Add Road VC")
            .editText = GETTEXT(-9999, "Edit Road VC")
            .updateText = GETTEXT(-9999, "Update Road VC Item")
            .updateAllText = GETTEXT(-9999, "Update All Road VC Items")
            .editID = 5
            .labelStyleID = comboSpecial.labelStyleVC33
        End With
        topNodes.Add(DataID.DATfrmObjectVCPlotCSD3053, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = DataID.DATfrmRandomOffsetsOBJECTCSD3058
            .nodeHeading = GETTEXT(-9999, "Alignment Offsets")
            .addText = GETTEXT(-9999, "Add Alignment Offsets")
            .editText = GETTEXT(-9999, "Edit Alignment Offsets")
            .updateText = GETTEXT(-9999, "Update Alignment Offsets Item")
            .updateAllText = GETTEXT(-9999, "Update All Alignment Offsets Item")
            .editID = 6
            .labelStyleID = comboSpecial.labelStyleSurfaces29
        End With
        topNodes.Add(DataID.DATfrmRandomOffsetsOBJECTCSD3058, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = DataID.DATfrmobjectPipe
            .nodeHeading = GETTEXT(-9999, "Pipes")
            .addText = GETTEXT(-9999, "Add Pipes")
            .editText = GETTEXT(-9999, "Edit Pipes")
            .updateText = GETTEXT(-9999, "Update Pipes Item")
            .updateAllText = GETTEXT(-9999, "Update All Pipe Items")
            .labelStyleID = comboSpecial.labelStylePipes30
            .editID = 7
        End With
        topNodes.Add(temp.id, temp)
        temp = Nothing


        ' Only the entries present at this point, the seven headings, get tree nodes; entries
        ' added afterwards appear only in the menu.
        For Each item As KeyValuePair(Of DataID, nodeItemsComplete) In topNodes
            form.TreeView1.Nodes.Add(item.Value.node)
            item.Value.node.topNode = True
            item.Value.node.Text1 = item.Value.nodeHeading
            item.Value.node.ID = item.Value.id
        Next
        ' Action entries use an editID equal to their negative id, which is the number the menu
        ' and handleSelection use for them.
        temp = New nodeItemsComplete
        With temp
            .id = -1
            .nodeHeading = ""
            .addText = GETTEXT(-9999, "Delete")
            .editText = GETTEXT(-9999, "Delete")
            .editID = .id
        End With
        topNodes.Add(temp.id, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = -2
            .nodeHeading = ""
            .addText = GETTEXT(-9999, "Edit Label Style")
            .editText = GETTEXT(-9999, "Edit Label Style")
            .editID = .id
        End With
        topNodes.Add(temp.id, temp)
        temp = Nothing
        temp = New nodeItemsComplete
        With temp
            .id = -3
            .nodeHeading = ""
            .addText = GETTEXT(-9999, "Update Everything")
            .editText = GETTEXT(-9999, "Update Everything")
            .editID = .id
        End With
        topNodes.Add(temp.id, temp)
        temp = Nothing
        ' Edit entries are gathered in a list first, because a Dictionary cannot be changed while
        ' it is being enumerated.
        Dim addBackIn As New List(Of nodeItemsComplete)
        For Each item As KeyValuePair(Of DataID, nodeItemsComplete) In topNodes
            ' Negative ids are the action entries, which get no edit entry.
            If item.Value.id >= 0 Then
                Dim temp2 As New nodeItemsComplete
                ' Keyed by the heading's editID and carrying its editText as addText, so the
                ' right-click handler finds the edit text under that number.
                temp2.id = item.Value.editID
                temp2.editID = item.Value.editID
                temp2.addText = item.Value.editText
                addBackIn.Add(temp2)
            End If
        Next
        For Each item As nodeItemsComplete In addBackIn
            topNodes.Add(item.id, item)
        Next

    End Sub
End Class

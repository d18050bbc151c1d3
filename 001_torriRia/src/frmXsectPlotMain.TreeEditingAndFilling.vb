' Manages the form's tree of plot items: button and right-click menu actions to edit, delete,
' copy, reorder and add items, and addNodes, which fills the tree from plotItems.plotProfiles.
' Each action takes the selected TreeNode, looks up its Tag in treeStuff.nodeDict to get the
' clsTreeNodeZ wrapper, and lets that wrapper's canEdit, canDelete, canCopy and canAdd flags
' decide what is allowed. Items sit under parent nodes fetched from treeStuff.rootNodeHash by key,
' such as "STD" or "ANNO". Copy and add treat whatever node is selected right after addNode as the
' new item, and they rely on editCancelled being set during editing so the new node can be deleted
' again. Option Compare Text makes the string tests here, including the Select Case on FID and
' menu text, ignore case.
Option Compare Text

Partial Public Class frmXsectPlotMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the Edit, Delete, Up and Down buttons for the selected node by first showing all four
    ''' and then hiding any its flags forbid. Up and Down are governed by canCopy, the same flag
    ''' cmdUp_Click and cmdDown_Click check.
    ''' </summary>
    Public Sub turnoffstuff()
        Dim tn As TreeNode = TreeView1.SelectedNode
        Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tn.Tag)
        cmdDelete.Visible = True
        cmdDown.Visible = True
        cmdUP.Visible = True
        cmdEdit.Visible = True
        If currentNode.canEdit = False Then cmdEdit.Visible = False
        If currentNode.canDelete = False Then cmdDelete.Visible = False
        ' In a single-line If, every statement joined by the colon belongs to the Then branch, so
        ' both move buttons are hidden together.
        If currentNode.canCopy = False Then cmdUP.Visible = False : cmdDown.Visible = False



    End Sub
    ''' <summary>
    ''' Moves the selected node one place earlier among the direct children of its root node. Only
    ''' that root's child list is searched, so a node that is not a direct child is left where it
    ''' is.
    ''' </summary>
    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUP.Click
        Dim tn As TreeNode = TreeView1.SelectedNode
        Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tn.Tag)
        If currentNode.canCopy = False Then Exit Sub
        Dim rootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item(currentNode.rootNodeKey)

        ' Starting at index 1 means the first child is never matched and cannot move further up.
        ' For example, a node at index 3 is removed and reinserted at index 2.
        For i As Integer = 1 To rootNode.node.Nodes.Count - 1
            If rootNode.node.Nodes(i).Equals(tn) Then
                tn.Remove()
                ' The node must be removed before it is reinserted, because a TreeNode can belong
                ' to only one collection at a time. Removing it first also means index i-1 still
                ' refers to the slot just before its old place.
                rootNode.node.Nodes.Insert(i - 1, tn)
                ' Selecting the node again keeps it selected after the move, so repeated clicks
                ' keep moving the same item.
                TreeView1.SelectedNode = tn
                Exit For
            End If
        Next
        ' The update button and update run even when no move happened, for example when the node
        ' was already first.
        showUpdateButton()
        update()
        TreeView1.Focus()

    End Sub

    ''' <summary>
    ''' Mirror of cmdUp_Click that moves the node one place later. The loop stops at Count-2, so the
    ''' last child is never matched. With three children, only indexes 0 and 1 can move down.
    ''' </summary>
    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        Dim tn As TreeNode = TreeView1.SelectedNode
        Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tn.Tag)
        If currentNode.canCopy = False Then Exit Sub
        Dim rootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item(currentNode.rootNodeKey)

        For i As Integer = 0 To rootNode.node.Nodes.Count - 2
            If rootNode.node.Nodes(i).Equals(tn) Then
                tn.Remove()
                ' After tn.Remove() the later siblings shift left one place, so inserting at i+1
                ' puts the node just after its old next sibling.
                rootNode.node.Nodes.Insert(i + 1, tn)
                TreeView1.SelectedNode = tn
                Exit For
            End If
        Next
        showUpdateButton()
        update()
        TreeView1.Focus()
    End Sub

    Private Sub TreeView1_DoubleClick(sender As Object, e As EventArgs) Handles TreeView1.DoubleClick

        ' A double-click goes through the same canEdit check as the Edit button. The sender and
        ' args are placeholders because cmdEdit_Click does not read them.
        cmdEdit_Click(New Object, New EventArgs)


    End Sub
    ''' <summary>
    ''' Edits the selected node only when canEdit allows it. It does not set editCancelled itself;
    ''' copysomething and addSomething read that flag after editing returns.
    ''' </summary>
    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        Dim tn As TreeNode = TreeView1.SelectedNode
        Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tn.Tag)
        If currentNode.canEdit = False Then Exit Sub
        oldEdit()
        TreeView1.Focus()
    End Sub

    ''' <summary>
    ''' Fixed-setting nodes are never removed from the tree. Deleting one marks it as a dummy and
    ''' rewrites its text, so its slot stays. Any other node is removed from the tree and from
    ''' nodeDict.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim tn As TreeNode = TreeView1.SelectedNode
        Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tn.Tag)
        ' For a fixed setting whose canDelete is False, the node is left alone but the focus and
        ' update steps below still run. The non-fixed branch instead exits without any refresh.
        If currentNode.isFixedSetting Then
            If currentNode.canDelete Then
                currentNode.isDummy = True
                currentNode.writeNodeText()
            End If
            TreeView1.Focus()
            showUpdateButton()
            update()
        Else
            If currentNode.canDelete = False Then Exit Sub
            currentNode.node.Remove()
            ' The node's Tag is the key into nodeDict, so the dictionary entry must be dropped
            ' along with the tree node. Otherwise the lookup would still hold a wrapper for a node
            ' that no longer exists.
            treeStuff.nodeDict.Remove(tn.Tag)
            TreeView1.Focus()
            showUpdateButton()
            update()
        End If

    End Sub

    ''' <summary>
    ''' Builds the right-click menu again for each right click, based on the node under the pointer.
    ''' That node is selected first, so the menu actions, which all work on the selected node, act
    ''' on the node that was clicked.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim loc As Point = New Point(e.X, e.Y)
            Dim tnOrig As TreeNode = TreeView1.GetNodeAt(loc)
            TreeView1.SelectedNode = tnOrig
            Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tnOrig.Tag)
            ContextMenuStrip1.Items.Clear()
            ' The text of each menu item doubles as its command in ContextMenuStrip1_ItemClicked,
            ' so these captions must match the Case labels there.
            If currentNode.canEdit Then ContextMenuStrip1.Items.Add("Edit")
            If currentNode.canDelete Then ContextMenuStrip1.Items.Add("Delete")
            If currentNode.canCopy Then ContextMenuStrip1.Items.Add("Copy")
            ' Update is always offered, whatever the node's flags.
            ContextMenuStrip1.Items.Add("Update")
            If currentNode.canAdd Then
                ' Sort reorders the node's own addList in place, so the add entries appear
                ' alphabetically in the menu and stay sorted in the list.
                currentNode.addList.Sort()

                ' Each addList entry becomes a menu item whose text is later passed to
                ' addSomething as the item type. An entry equal to Edit, Delete, Copy or Update in
                ' any case would be routed to that action instead.
                For i = 0 To currentNode.addList.Count - 1
                    ContextMenuStrip1.Items.Add(currentNode.addList(i))
                Next
            End If

            ' The menu is attached to the clicked node itself, and the items were rebuilt above,
            ' so the shared strip shows the current node's choices.
            tnOrig.ContextMenuStrip = ContextMenuStrip1
        End If
    End Sub

    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        ' Dispatches on the caption of the clicked item. Any caption other than the four fixed
        ' words falls through to addSomething as the type of item to add.
        Select Case e.ClickedItem.Text
            Case "Edit"
                cmdEdit_Click(New Object, New EventArgs)
            Case "Delete"
                cmdDelete_Click(New Object, New EventArgs)
            Case "Copy"
                copysomething()
            Case "Update"
                ' Update re-reads the item data with readClasses, raises doAnUpdate for listeners
                ' and then hides the update button.
                readClasses(True)
                RaiseEvent doAnUpdate()
                cmdUpdate.Visible = False
            Case Else
                addSomething(e.ClickedItem.Text)
        End Select
    End Sub
    ''' <summary>
    ''' Duplicates the selected item into a new node under the same root and opens it for editing,
    ''' deleting the copy if the edit is cancelled. canCopy is not checked here; the menu only
    ''' offers Copy when canCopy is True.
    ''' </summary>
    Public Sub copysomething()
        Dim tn As TreeNode = TreeView1.SelectedNode
        Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tn.Tag)

        Dim rootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item(currentNode.rootNodeKey)

        ' addNode is passed the source's nodeText, so the copy starts with the same label. The
        ' code after this reads the selected node as the new copy.
        addNode(rootNode.node, currentNode.nodeText, currentNode.rootNodeKey)

        Dim tn2 As TreeNode = TreeView1.SelectedNode
        Dim currentNode2 As clsTreeNodeZ = treeStuff.nodeDict(tn2.Tag)
        ' Builds a fresh data object of the same kind through the factory, keyed by the source's
        ' FID, so the copy does not share the source's object.
        currentNode2.dataClass = modStandardRoutines.profilePlotClassFactory(currentNode.dataClass.FID, "")

        ' Copies the settings by turning the source into a string with makeString and reading it
        ' back into the new object with breakString. This duplicates the values without the two
        ' nodes sharing state.
        Dim str As String = currentNode.dataClass.makeString
        currentNode2.dataClass.breakString(str)
        ' Generic50 items carry a GUID, and resetGUID gives the copy a new one rather than the
        ' value copied from the source.
        If TypeOf currentNode2.dataClass Is clsfrmXsectGeneric50 Then
            Dim tst As clsfrmXsectGeneric50 = currentNode2.dataClass
            tst.resetGUID()
        End If

        ' Gives the copy its own drawingID from getNextPlotItemID instead of the ID copied in the
        ' string.
        currentNode2.dataClass.drawingID = getNextPlotItemID()
        ' editCancelled is reset before editing so a True value left from an earlier edit cannot
        ' delete this copy.
        editCancelled = False
        cmdEdit_Click(New Object, New EventArgs)
        ' cmdDelete_Click removes the selected node, so this undo works only while the copy is
        ' still selected. It also goes through the canDelete checks.
        If editCancelled Then cmdDelete_Click(New Object, New EventArgs)

    End Sub

    ''' <summary>
    ''' Adds a new item of type itemText, then opens its input form through formfromcombos. If
    ''' source names a root key, the item goes under that root; otherwise it goes under the root of
    ''' the selected node.
    ''' </summary>
    Public Sub addSomething(itemText As String, Optional ByVal source As String = "")
        ' Trim means a source of only spaces counts as empty. For example, "  " falls through to
        ' the selected node's root, while "ANNO" uses the ANNO root directly.
        If Trim(source) <> "" Then
            Dim rootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item(source)
            addNode(rootNode.node, itemText, source)
        Else
            Dim tn As TreeNode = TreeView1.SelectedNode
            Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(tn.Tag)

            Dim rootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item(currentNode.rootNodeKey)

            addNode(rootNode.node, itemText, currentNode.rootNodeKey)
        End If
        ' The flag is cleared first so only a cancel during this formfromcombos call deletes the
        ' node just added.
        editCancelled = False
        formfromcombos(itemText)
        ' As in copysomething, the delete acts on the selected node, which is expected to still be
        ' the node that addNode created.
        If editCancelled Then cmdDelete_Click(New Object, New EventArgs)
    End Sub
    ''' <summary>
    ''' Fills the tree from plotItems.plotProfiles in list order, skipping any profile that showItem
    ''' rejects. Some FIDs fill a single fixed node from returnNodeBasic: they set its dataClass,
    ''' clear isDummy and refresh the text with writeNodeText. The others add a new child under the
    ''' STD or ANNO root and label it with makeFormString, so the children appear in list order.
    ''' FIDs without a Case are ignored.
    ''' </summary>
    Public Sub addNodes()
        Dim rootnode As clsTreeNodeZ
        For Each pm As IMultiPlotting In plotItems.plotProfiles
            Select Case pm.FID
                ' Fixed node: the existing node from returnNodeBasic is filled in rather than a
                ' new one added, and clearing isDummy reverses the dummy marking that
                ' cmdDelete_Click applies.
                Case "ProfileBaseSettings"
                    If showItem("ProfileBaseSettings") Then
                        rootnode = treeStuff.returnNodeBasic("ProfileBaseSettings")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                ' List item under STD: addNode returns the new wrapper, which is then given the
                ' profile and its display text.
                Case "ProfileCh"
                    If showItem("ProfileCh") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "ProfileCh", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "profileBlank"
                    If showItem("profileBlank") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "profileBlank", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "ProfileREM"
                    If showItem("ProfileREM") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "ProfileREM", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "profileTitleInfo"
                    If showItem("profileTitleInfo") Then
                        rootnode = treeStuff.returnNodeBasic("profileTitleInfo")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionplotSurface1"
                    If showItem("sectionplotSurface1") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionplotSurface1", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotWidths2"
                    If showItem("sectionPlotWidths2") Then
                        rootnode = treeStuff.returnNodeBasic("sectionPlotWidths2")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionPlotHatching4"
                    If showItem("sectionPlotHatching4") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotHatching4", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotBdyByLay7"
                    If showItem("sectionPlotBdyByLay7") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotBdyByLay7", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString

                    End If
                ' Generic50 items are placed by their data source. If profilePlotCodeFound accepts
                ' optDataSource, the item goes under ANNO; otherwise it goes under STD.
                Case "sectionplotGeneric50"
                    If showItem("sectionplotGeneric50") Then
                        ' Assigning pm to a clsfrmXsectGeneric50 variable requires pm to be of
                        ' that type; otherwise the cast fails at run time.
                        Dim slate As clsfrmXsectGeneric50 = pm
                        If profilePlotCodeFound(slate.newData.baseSettings.optDataSource) Then
                            Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                            rootnode = addNode(crootNode.node, "sectionplotGeneric50", "ANNO")
                            rootnode.dataClass = pm
                            rootnode.node.Text = pm.makeFormString
                        Else
                            Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                            rootnode = addNode(crootNode.node, "sectionplotGeneric50", "STD")
                            rootnode.dataClass = pm
                            rootnode.node.Text = pm.makeFormString
                        End If

                    End If
                Case "profileViewPort40"
                    If showItem("profileViewPort40") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "profileViewPort40", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionplotProfPipes"
                    If showItem("sectionplotProfPipes") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionplotProfPipes", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionplotProfOther"
                    If showItem("sectionplotProfOther") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionplotProfOther", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString

                    End If
                ' This FID has an empty Case, so its profiles get no node in the tree.
                Case "sectionPlotBoundaryLine6"

                Case "sectionPlotVertical3"
                    If showItem("sectionPlotVertical3") Then
                        rootnode = treeStuff.returnNodeBasic("sectionPlotVertical3")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionPlotHtDiff5"
                    If showItem("sectionPlotHtDiff5") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionPlotHtDiff5", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotMasking10"
                    If showItem("sectionPlotMasking10") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotMasking10", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotXFallAdjust12"
                    If showItem("sectionPlotXFallAdjust12") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotXFallAdjust12", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotVolumes11"
                    If showItem("sectionPlotVolumes11") Then
                        rootnode = treeStuff.returnNodeBasic("sectionPlotVolumes11")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionplotSymbols17"
                    If showItem("sectionplotSymbols17") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionplotSymbols17", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotHeadings9"
                    If showItem("sectionPlotHeadings9") Then
                        rootnode = treeStuff.returnNodeBasic("sectionPlotHeadings9")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionPlotAnnotation19"
                    If showItem("sectionPlotAnnotation19") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotAnnotation19", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotPipes18"
                    If showItem("sectionPlotPipes18") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotPipes18", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotChainage16"
                    If showItem("sectionPlotChainage16") Then
                        rootnode = treeStuff.returnNodeBasic("sectionPlotChainage16")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionPlotOffsets14"
                    If showItem("sectionPlotOffsets14") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotOffsets14", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotCrossfall15"
                    If showItem("sectionPlotCrossfall15") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotCrossfall15", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotOther20"
                    If showItem("sectionPlotOther20") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionPlotOther20", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotSubgrade21"
                    If showItem("sectionPlotSubgrade21") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionPlotSubgrade21", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotMXLabels23"
                    If showItem("sectionPlotMXLabels23") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionPlotMXLabels23", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotLayers23"

                    If showItem("sectionPlotLayers23") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")
                        rootnode = addNode(crootNode.node, "sectionPlotLayers23", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                Case "sectionPlotFormat24"
                    If showItem("sectionPlotFormat24") Then
                        rootnode = treeStuff.returnNodeBasic("sectionPlotFormat24")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionPlotLayoutName29"
                    If showItem("sectionPlotLayoutName29") Then
                        rootnode = treeStuff.returnNodeBasic("sectionPlotLayoutName29")
                        rootnode.dataClass = pm
                        rootnode.isDummy = False
                        rootnode.writeNodeText()
                    End If
                Case "sectionPlotOldBdy35"
                    If showItem("sectionPlotOldBdy35") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("ANNO")
                        rootnode = addNode(crootNode.node, "sectionPlotOldBdy35", "ANNO")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString
                    End If
                ' Last list item mapped to STD; any FID not named above falls out of the Select
                ' Case without effect.
                Case "sectionPlotTop31"
                    If showItem("sectionPlotTop31") Then
                        Dim crootNode As clsTreeNodeZ = treeStuff.rootNodeHash.Item("STD")

                        rootnode = addNode(crootNode.node, "sectionPlotTop31", "STD")
                        rootnode.dataClass = pm
                        rootnode.node.Text = pm.makeFormString

                    End If
            End Select
        Next
    End Sub
End Class

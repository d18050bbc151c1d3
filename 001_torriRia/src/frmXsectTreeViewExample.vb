' The form keeps a tree of settings and band items, pairing each TreeNode with a clsTreeNodeZ
' record in treeStuff.nodeDict under a counter key that is also stored in the node's Tag. Load
' must run setUpItems before fillCombos and addRootNodes, since both read treeStuff.itemNames, and
' addRootNodes before addfixedNodes, which looks up the "TOP" and "EXTRA" roots. Combo picks,
' context-menu add items and Copy all create a child through addNode and then open the edit
' dialog. If that dialog is cancelled, the shared editCancelled flag makes them delete the new
' node again. Option Compare Text makes the string comparisons in this form, such as the menu text
' checks, case-insensitive.
Option Compare Text

Public Class frmXsectTreeViewExample

    Private treeStuff As clsTreeNodeZ1
    ''' <summary>
    ''' Set to True by cmdEdit_Click when the dialog is not confirmed, and read straight after by
    ''' each caller that has just added a node, so it can remove that node again.
    ''' </summary>
    Private editCancelled As Boolean

    ''' <summary>
    ''' The call order matters: item lists first, then combos and roots that read them, then the
    ''' fixed nodes that need the roots to exist.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        treeStuff = New clsTreeNodeZ1

        setUpItems()
        fillCombos()

        addRootNodes()

        addfixedNodes()


    End Sub

    ''' <summary>
    ''' Each combo is cleared before filling, so a repeated call does not duplicate its entries.
    ''' </summary>
    Sub fillCombos()
        Dim aList As List(Of String) = treeStuff.itemNames("STD")
        cboStandard.Items.Clear()
        For Each aa As String In aList
            Me.cboStandard.Items.Add(aa)
        Next

        aList = treeStuff.itemNames("ADV")
        cboAdvanced.Items.Clear()
        For Each aa As String In aList
            cboAdvanced.Items.Add(aa)
        Next

        aList = treeStuff.itemNames("ANNO")
        cboAnnotation.Items.Clear()
        For Each aa As String In aList
            cboAnnotation.Items.Add(aa)
        Next

    End Sub


    ''' <summary>
    ''' Builds the four anchor nodes and registers each in rootNodeHash; other methods find their
    ''' parents only through the keys "TOP", "EXTRA", "STD" and "ANNO".
    ''' </summary>
    Sub addRootNodes()
        Dim aNode1 As TreeNode
        Dim cNode As clsTreeNodeZ

        aNode1 = TreeView1.Nodes.Add("Settings")

        cNode = New clsTreeNodeZ
        cNode.node = aNode1

        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = "Settings"
        ' Every handler maps the selected TreeNode back to its record with nodeDict(Tag), so the
        ' Tag must equal the dictionary key.
        aNode1.Tag = cNode.CounterKey
        aNode1.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)

        treeStuff.rootNodeHash.Add("TOP", cNode)
        '----------------------------------------------

        Dim aNode2 As TreeNode = aNode1.Nodes.Add("Extra Settings")
        cNode = New clsTreeNodeZ
        cNode.node = aNode2
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = "Extra Settings"
        aNode2.Tag = cNode.CounterKey
        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)

        treeStuff.rootNodeHash.Add("EXTRA", cNode)

        aNode2.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Italic)
        '----------------------------------------------


        aNode1 = TreeView1.Nodes.Add("Standard Bands")
        cNode = New clsTreeNodeZ
        cNode.node = aNode1
        cNode.nodeText = "Standard Bands"
        cNode.CounterKey = treeStuff.nextNodeCounter()
        aNode1.Tag = cNode.CounterKey

        cNode.canAdd = True
        ' Children added here inherit rootNodeKey "STD", which cmdUp_Click, cmdDown_Click and
        ' copysomething use to find this node again as their parent.
        cNode.rootNodeKey = "STD"
        aNode1.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        treeStuff.rootNodeHash.Add("STD", cNode)

        ' The Standard Bands context menu lists both the STD and the ADV names, so either kind can
        ' be added under this root.
        cNode.addList.AddRange(treeStuff.itemNames("STD"))
        cNode.addList.AddRange(treeStuff.itemNames("ADV"))

        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)
        '----------------------------------------------


        aNode1 = TreeView1.Nodes.Add("Annotation")
        cNode = New clsTreeNodeZ
        cNode.node = aNode1
        cNode.nodeText = "Annotation"
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.canAdd = True
        aNode1.Tag = cNode.CounterKey
        cNode.rootNodeKey = "ANNO"
        aNode1.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        cNode.addList.AddRange(treeStuff.itemNames("ANNO"))

        treeStuff.rootNodeHash.Add("ANNO", cNode)

        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)


    End Sub

    ''' <summary>
    ''' Each node is inserted at index 0, so the later one ends up first: Basic Settings above
    ''' Chainage, and Extra 3, Extra 2, Extra 1 in that order. isFixedSetting makes Delete only mark
    ''' a node as dummy rather than remove it.
    ''' </summary>
    Sub addfixedNodes()
        Dim aRootNode As clsTreeNodeZ
        Dim aNode As TreeNode
        Dim cNode As clsTreeNodeZ

        aRootNode = treeStuff.rootNodeHash("TOP")
        aNode = aRootNode.node.Nodes.Insert(0, "Chainage")
        cNode = New clsTreeNodeZ
        cNode.node = aNode
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = "Chainage"
        aNode.Tag = cNode.CounterKey

        cNode.canEdit = True
        cNode.isFixedSetting = True
        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)

        aNode = aRootNode.node.Nodes.Insert(0, "Basic Settings")
        cNode = New clsTreeNodeZ
        cNode.node = aNode
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = "Basic Settings"
        aNode.Tag = cNode.CounterKey

        cNode.canEdit = True
        cNode.isFixedSetting = True
        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)

        aRootNode = treeStuff.rootNodeHash("EXTRA")
        aNode = aRootNode.node.Nodes.Insert(0, "Extra 1")
        cNode = New clsTreeNodeZ
        cNode.node = aNode
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = "Extra 1"
        aNode.Tag = cNode.CounterKey

        ' writeNodeText is called after the flags are set, as cmdEdit_Click and cmdDelete_Click
        ' also do after changing isDummy.
        cNode.isDummy = True
        cNode.canEdit = True
        cNode.canDelete = True
        cNode.isFixedSetting = True

        cNode.writeNodeText()
        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)


        aNode = aRootNode.node.Nodes.Insert(0, "Extra 2")
        cNode = New clsTreeNodeZ
        cNode.node = aNode
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = "Extra 2"
        aNode.Tag = cNode.CounterKey

        cNode.isDummy = True
        cNode.canEdit = True
        cNode.canDelete = True
        cNode.isFixedSetting = True


        cNode.writeNodeText()
        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)

        aNode = aRootNode.node.Nodes.Insert(0, "Extra 3")
        cNode = New clsTreeNodeZ
        cNode.node = aNode
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = "Extra 3"
        aNode.Tag = cNode.CounterKey
        cNode.isDummy = True
        cNode.canEdit = True
        cNode.canDelete = True
        cNode.isFixedSetting = True
        cNode.writeNodeText()

        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)

    End Sub

    ''' <summary>
    ''' Replaces any earlier item table; the keys STD, ADV and ANNO must match those used by
    ''' fillCombos and addRootNodes.
    ''' </summary>
    Sub setUpItems()

        treeStuff.itemNames = New Dictionary(Of String, List(Of String))

        Dim aList As List(Of String)

        aList = New List(Of String)
        aList.Add("STD 1")
        aList.Add("STD 2")
        aList.Add("STD 3")
        aList.Add("STD 4")
        aList.Add("STD 5")
        treeStuff.itemNames.Add("STD", aList)

        aList = New List(Of String)
        aList.Add("ADV 1")
        aList.Add("ADV 2")
        aList.Add("ADV 3")
        aList.Add("ADV 4")
        aList.Add("ADV 5")
        treeStuff.itemNames.Add("ADV", aList)

        aList = New List(Of String)
        aList.Add("ANNO 1")
        aList.Add("ANNO 2")
        aList.Add("ANNO 3")
        aList.Add("ANNO 4")
        aList.Add("ANNO 5")
        treeStuff.itemNames.Add("ANNO", aList)

    End Sub

    ''' <summary>
    ''' Adds the picked name under the Annotation root, opens the edit dialog on it at once, and
    ''' removes it again if the dialog is cancelled.
    ''' </summary>
    Private Sub cboAnnotation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAnnotation.SelectedIndexChanged
        Dim aRootNode As clsTreeNodeZ
        aRootNode = treeStuff.rootNodeHash("ANNO")
        addNode(aRootNode.node, Me.cboAnnotation.Text, "ANNO")

        editCancelled = False
        cmdEdit_Click(New Object, New EventArgs)
        If editCancelled Then
            cmdDelete_Click(New Object, New EventArgs)
        End If
    End Sub

    Private Sub cboStandard_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStandard.SelectedIndexChanged
        Dim aRootNode As clsTreeNodeZ
        aRootNode = treeStuff.rootNodeHash("STD")
        addNode(aRootNode.node, Me.cboStandard.Text, "STD")

        editCancelled = False
        cmdEdit_Click(New Object, New EventArgs)
        If editCancelled Then
            cmdDelete_Click(New Object, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Advanced items go under the Standard Bands root with key "STD", matching that root's
    ''' addList, which holds the ADV names too.
    ''' </summary>
    Private Sub cboAdvanced_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAdvanced.SelectedIndexChanged
        Dim aRootNode As clsTreeNodeZ
        aRootNode = treeStuff.rootNodeHash("STD")
        addNode(aRootNode.node, Me.cboAdvanced.Text, "STD")

        editCancelled = False
        cmdEdit_Click(New Object, New EventArgs)
        If editCancelled Then
            cmdDelete_Click(New Object, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Appends a child that can be copied, edited and deleted, and selects it; that selection
    ''' matters because cmdEdit_Click and cmdDelete_Click, called next by every caller, act on
    ''' TreeView1.SelectedNode.
    ''' </summary>
    Sub addNode(aNode As TreeNode, newItem As String, rootnodekey As String)

        Dim bNode As TreeNode
        Dim nc As Integer
        Dim cNode As clsTreeNodeZ

        ' Inserting at Count puts the node last; for example, with three children nc is 3 and the
        ' new node takes index 3.
        nc = aNode.Nodes.Count
        bNode = aNode.Nodes.Insert(nc, newItem)
        cNode = New clsTreeNodeZ
        cNode.canCopy = True
        cNode.canEdit = True
        cNode.canDelete = True
        cNode.CounterKey = treeStuff.nextNodeCounter()
        cNode.nodeText = newItem
        cNode.node = bNode
        cNode.rootNodeKey = rootnodekey

        bNode.Tag = cNode.CounterKey

        treeStuff.nodeDict.Add(cNode.CounterKey, cNode)

        aNode.Expand()

        ' Setting SelectedNode raises AfterSelect, so turnoffstuff updates the buttons for the new
        ' node.
        TreeView1.SelectedNode = bNode
        TreeView1.Focus()

    End Sub


    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        turnoffstuff()
    End Sub


    ''' <summary>
    ''' Shows all four buttons, then hides those the selected record forbids; Up and Down follow
    ''' canCopy, since those moves rely on rootNodeKey to find the parent.
    ''' </summary>
    Sub turnoffstuff()
        Dim aNode As TreeNode
        Dim cNode As clsTreeNodeZ
        aNode = TreeView1.SelectedNode

        cNode = treeStuff.nodeDict(aNode.Tag)

        cmdDelete.Visible = True
        cmdDown.Visible = True
        cmdUp.Visible = True
        cmdEdit.Visible = True

        If cNode.canEdit = False Then cmdEdit.Visible = False
        If cNode.canDelete = False Then cmdDelete.Visible = False

        If cNode.canCopy = False Then
            cmdUp.Visible = False
            cmdDown.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Moves the selected item one place up among the children of its root; the loop starts at 1,
    ''' so the first child stays put. For example, a node at index 2 is removed and reinserted at
    ''' index 1. A node that is not a direct child of that root is left unchanged.
    ''' </summary>
    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        Dim aNode As TreeNode
        Dim cNode As clsTreeNodeZ
        Dim rootNode As clsTreeNodeZ
        Dim i As Integer

        aNode = TreeView1.SelectedNode
        cNode = treeStuff.nodeDict(aNode.Tag)

        If cNode.canCopy = False Then
            Exit Sub
        End If

        '-------------------------------------------------
        rootNode = treeStuff.rootNodeHash(cNode.rootNodeKey)

        For i = 1 To rootNode.node.Nodes.Count - 1
            If rootNode.node.Nodes(i).Equals(aNode) Then
                ' The node is removed before it is inserted again, because a TreeNode cannot sit
                ' in two collections at once; removal also drops the selection, so it is set
                ' again.
                aNode.Remove()
                rootNode.node.Nodes.Insert(i - 1, aNode)
                TreeView1.SelectedNode = aNode
                Exit For
            End If

        Next
        TreeView1.Focus()
    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        Dim aNode As TreeNode
        Dim cNode As clsTreeNodeZ
        Dim rootNode As clsTreeNodeZ
        Dim i As Integer


        aNode = TreeView1.SelectedNode
        cNode = treeStuff.nodeDict(aNode.Tag)

        If cNode.canCopy = False Then
            Exit Sub
        End If


        '-------------------------------------------------
        rootNode = treeStuff.rootNodeHash(cNode.rootNodeKey)

        ' The loop stops at Count minus 2, so the last child cannot move down; a node at index 0
        ' goes to index 1.
        For i = 0 To rootNode.node.Nodes.Count - 2
            If rootNode.node.Nodes(i).Equals(aNode) Then
                aNode.Remove()
                rootNode.node.Nodes.Insert(i + 1, aNode)
                TreeView1.SelectedNode = aNode
                Exit For
            End If

        Next
        TreeView1.Focus()
    End Sub


    Private Sub TreeView1_DoubleClick(sender As Object, e As EventArgs) Handles TreeView1.DoubleClick
        cmdEdit_Click(New Object, New EventArgs)
    End Sub


    ''' <summary>
    ''' Shows the node text in the dialog; on OK a fixed setting stops being a dummy and its text is
    ''' rewritten, and any other result sets editCancelled for the caller.
    ''' </summary>
    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        Dim aNode As TreeNode
        Dim cNode As clsTreeNodeZ
        aNode = TreeView1.SelectedNode

        cNode = treeStuff.nodeDict(aNode.Tag)

        If cNode.canEdit = False Then
            Exit Sub
        End If

        Using addEdit As New frmAddEdit
        editCancelled = False

        addEdit.Label1.Text = cNode.nodeText
        If addEdit.ShowDialog = DialogResult.OK Then
            If cNode.isFixedSetting Then
                cNode.isDummy = False
            End If
            cNode.writeNodeText()
        Else
            editCancelled = True
        End If
        End Using

        TreeView1.Focus()

    End Sub

    ''' <summary>
    ''' Fixed settings that allow deletion are only marked as dummy and stay in the tree; other
    ''' nodes leave both the tree and nodeDict, unless canDelete is False.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim aNode As TreeNode
        Dim cNode As clsTreeNodeZ
        aNode = TreeView1.SelectedNode

        cNode = treeStuff.nodeDict(aNode.Tag)

        If cNode.isFixedSetting Then

            If cNode.canDelete Then
                cNode.isDummy = True
                cNode.writeNodeText()
            End If

        Else

            If Not cNode.canDelete Then
                Exit Sub
            End If

            cNode.node.Remove()
            ' Removing the record as well keeps nodeDict in step with the tree, so no record
            ' outlives its node.
            treeStuff.nodeDict.Remove(aNode.Tag)
            TreeView1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' On a right click the node under the pointer is selected first, so the menu commands act on
    ''' that node. The menu is rebuilt from that node's flags and its addList each time.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim p As New Point(e.X, e.Y)
            Dim aNode As TreeNode


            aNode = TreeView1.GetNodeAt(p)

            TreeView1.SelectedNode = aNode

            Dim cNode As clsTreeNodeZ

            cNode = treeStuff.nodeDict(aNode.Tag)

            ContextMenuStrip1.Items.Clear()
            If cNode.canEdit Then
                ContextMenuStrip1.Items.Add("Edit")
            End If

            If cNode.canDelete Then
                ContextMenuStrip1.Items.Add("Delete")
            End If

            If cNode.canCopy Then
                ContextMenuStrip1.Items.Add("Copy")
            End If

            If cNode.canAdd Then
                For i As Integer = 0 To cNode.addList.Count - 1
                    ContextMenuStrip1.Items.Add(cNode.addList(i))
                Next
            End If

            ' Attaching the strip to the node makes it appear for that node.
            aNode.ContextMenuStrip = ContextMenuStrip1

        End If
    End Sub

    ''' <summary>
    ''' Edit, Delete and Copy are recognised by their text; any other item is taken as a name from
    ''' an addList. Under Option Compare Text an add item spelled like one of these words in any
    ''' case would run that command instead.
    ''' </summary>
    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked


        Dim sclicked As String
        sclicked = e.ClickedItem.Text

        If sclicked = "Edit" Then
            cmdEdit_Click(New Object, New EventArgs)
            Exit Sub
        End If

        If sclicked = "Delete" Then
            cmdDelete_Click(New Object, New EventArgs)
            Exit Sub
        End If

        If sclicked = "Copy" Then
            copysomething()
            Exit Sub
        End If


        addSomething(e.ClickedItem.Text)

    End Sub

    ''' <summary>
    ''' Adds a sibling with the same text under the item's root and edits it; since addNode selects
    ''' the copy, a cancelled edit deletes the copy, not the original.
    ''' </summary>
    Sub copysomething()
        Dim desiredNode As TreeNode
        Dim desiredconveyanceNode As clsTreeNodeZ
        Dim rootNode As clsTreeNodeZ


        desiredNode = TreeView1.SelectedNode
        desiredconveyanceNode = treeStuff.nodeDict(desiredNode.Tag)
        rootNode = treeStuff.rootNodeHash(desiredconveyanceNode.rootNodeKey)
        addNode(rootNode.node, desiredconveyanceNode.nodeText, desiredconveyanceNode.rootNodeKey)


        editCancelled = False
        cmdEdit_Click(New Object, New EventArgs)
        If editCancelled Then
            cmdDelete_Click(New Object, New EventArgs)
        End If

    End Sub

    ''' <summary>
    ''' Adds the item under the selected node, which is the right-clicked root offering it, and
    ''' gives it that root's key; for example "ADV 2" added under Standard Bands gets "STD".
    ''' </summary>
    Sub addSomething(itemText As String)

        Dim desiredNode As TreeNode
        Dim desiredconveyanceNode As clsTreeNodeZ

        desiredNode = TreeView1.SelectedNode
        desiredconveyanceNode = treeStuff.nodeDict(desiredNode.Tag)
        addNode(desiredNode, itemText, desiredconveyanceNode.rootNodeKey)

        editCancelled = False
        cmdEdit_Click(New Object, New EventArgs)
        If editCancelled Then
            cmdDelete_Click(New Object, New EventArgs)
        End If


    End Sub


End Class

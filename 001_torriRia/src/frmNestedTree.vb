Public Class frmNestedTree
    ''' <summary>
    ''' A tree of plot bands under one root node. The buttons raise userclick with A (add), E (edit),
    ''' C (copy) or D (delete) and the node; the handler sets cancelAdd when an add or copy is
    ''' cancelled, and the new node is then removed again.
    ''' </summary>
    Public Event userclick(ByVal action As String, ByVal node As clsMyTreeNode, ByRef cancelAdd As Boolean)
    Public displayControl As Integer
    Public nodeCount As Integer
    Private rootNode As clsMyTreeNode

    Private Sub frmNestedTree_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub setUpTree()
        TreeView1.Nodes.Clear()
        TreeView1.HideSelection = False
        nodeCount = 0
    End Sub

    ''' <summary>Adds the root node, under parent or at the top of the tree when parent is Nothing.</summary>
    Public Sub addProfileManager(parent As clsMyTreeNode)
        nodeCount += 1
        rootNode = createANode(nodeCount)
        rootNode.Text = "Profile Manager"
        rootNode.nodeType = displayControl
        If parent Is Nothing Then TreeView1.Nodes.Add(rootNode) Else parent.Nodes.Add(rootNode)
    End Sub

    Function selectedBand() As clsMyTreeNode
        Dim node As clsMyTreeNode = TryCast(TreeView1.SelectedNode, clsMyTreeNode)
        If node Is Nothing OrElse node Is rootNode Then Return Nothing
        Return node
    End Function

    Sub addNode(action As String, nodeType As Integer)
        nodeCount += 1
        Dim node As clsMyTreeNode = createANode(nodeCount)
        node.nodeType = nodeType
        node.nodeCOunt = nodeCount
        rootNode.Nodes.Add(node)
        Dim cancelAdd As Boolean = False
        RaiseEvent userclick(action, node, cancelAdd)
        If cancelAdd Then node.Remove() Else TreeView1.SelectedNode = node
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        ' The road's profile manager keeps (and reads back) profile manager bands.
        addNode("A", DataID.DATfrmProfileManagerSimple3045)
    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        Dim source As clsMyTreeNode = selectedBand()
        If source Is Nothing Then Exit Sub
        nodeCount += 1
        Dim node As clsMyTreeNode = createANode(nodeCount)
        node.nodeType = source.nodeType
        node.nodeCOunt = nodeCount
        ' The handler makes the copy from the data of the node it is given.
        node.dataClass = source.dataClass
        rootNode.Nodes.Add(node)
        Dim cancelAdd As Boolean = False
        RaiseEvent userclick("C", node, cancelAdd)
        If cancelAdd Then node.Remove()
    End Sub

    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        Dim node As clsMyTreeNode = selectedBand()
        If node Is Nothing Then Exit Sub
        RaiseEvent userclick("E", node, False)
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim node As clsMyTreeNode = selectedBand()
        If node Is Nothing Then Exit Sub
        RaiseEvent userclick("D", node, False)
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        TreeView1.SelectedNode = e.Node
        cmdEdit.PerformClick()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class

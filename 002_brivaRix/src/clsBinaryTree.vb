' Keeps clsLeafData items in a red-black binary search tree, ordered by each item's IsEqualTo
' comparison, and lets callers walk it in sorted order. Sentinel is a fixed leaf with IDNumber 0
' whose ChildLeft is the root, so the root has a parent and rotations at the top need no special
' case. AddElement descends with FindNewParent, links a red leaf and repairs colours with
' InsertFixup; RemoveElement splices a node out and calls DeleteFixup when a black node was lost.
' Items that compare equal share one node, whose Data list grows. Leaves are told apart by the
' IDNumber drawn from IDNum.
Option Strict On
Public Class clsBinaryTree
    '-------------------------------------------------------------------------------
    '8/8/2014    Created
    'Concepts adapted from algorithms in the MIT book Introduction to Algorithms
    '-------------------------------------------------------------------------------
    Private IDNum As Integer
    ''' <summary>
    ''' Parent of the root: its ChildLeft is the root, and its IDNumber 0 marks the top that
    ''' PreviousElement's climb stops on. Real leaves get IDNumber 1 and up from IDNum.
    ''' </summary>
    Private Sentinel As clsLeaf
    ''' <summary>
    ''' Counts nodes, not items: a duplicate added to an existing node leaves it unchanged, so
    ''' NumElements reports distinct keys.
    ''' </summary>
    Private TreeCount As Integer
    '------------------------
    Sub New()
        'Constructor sub for new tree
        '----------------------------
        ClearTree()
    End Sub
    ''' <summary>
    ''' Replacing Sentinel empties the tree, and resetting IDNum makes the next leaf IDNumber 1
    ''' again; RemoveElement also calls this when the last node goes.
    ''' </summary>
    Public Sub ClearTree()
        'Create a new tree
        '-----------------
        Sentinel = New clsLeaf(0)
        DecomposeNode(TreeRoot)
        IDNum = 0
        TreeCount = 0
    End Sub
    '------------------
    Private Sub DecomposeNode(ByVal Leaf As clsLeaf)
        'Decompose Node eliminates all children and has no effect on the parent
        '======================================================================
        If (Leaf Is Nothing) Then Exit Sub
        ' Post-order: both subtrees are disposed before the leaf itself, and the parent's link to
        ' Leaf is left as it is.
        If (Leaf.ChildLeft IsNot Nothing) Then DecomposeNode(Leaf.ChildLeft)
        If (Leaf.ChildRight IsNot Nothing) Then
            DecomposeNode(Leaf.ChildRight)
        End If
        Leaf.Dispose()
    End Sub
    '------------------------
    Private Function TreeRoot() As clsLeaf
        'Return the root of the tree
        '---------------------------
        Return Sentinel.ChildLeft
    End Function
    'Basic operations in the section
    '-------------------------------
    Public Function AddElement(ByVal [Data] As clsLeafData) As clsLeaf
        'Add a new element to the tree
        '-----------------------------
        '8/8/2014    Created
        'Concepts adapted from algorithms in the MIT book Introduction to Algorithms
        '---------------------------------------------------------------------------
        Dim NewLeaf As clsLeaf
        Dim MoveRight As Boolean
        Dim Identical As Boolean
        '------------------------
        AddElement = Nothing
        ' Nothing is returned, and no count or id is used, when there is no data or the data
        ' reports DataExists False.
        If (Data Is Nothing) Then Exit Function
        If (Data.DataExists = False) Then Exit Function
        '+++++++++++++++++++++++++++++++++++++++++++
        'Make the new leaf
        TreeCount += 1
        ' The id is taken before the duplicate check, so a duplicate still uses one; ids stay
        ' unique but may skip numbers.
        IDNum += 1
        NewLeaf = New clsLeaf([IDNum])
        NewLeaf.Data.Add([Data])
        ' First item: the leaf becomes Sentinel's left child, which makes it the root, and it is
        ' black, as the root must be.
        If (TreeRoot() Is Nothing) Then
            NewLeaf.Parent = Sentinel
            Sentinel.ChildLeft = NewLeaf
            '**************************************************************
            '**************************************************************
            NewLeaf.Colour = EColour.Black
            '**************************************************************
            '**************************************************************
        Else
            'Work out the new parent
            NewLeaf.Parent = FindNewParent(NewLeaf, MoveRight, Identical)
            ' New key: hang the leaf on the side FindNewParent chose and colour it red so black
            ' heights are unchanged; InsertFixup then mends any red parent and red child pair.
            If (Identical = False) Then
                'Make the new leaf a child of its parent
                If (MoveRight = False) Then
                    NewLeaf.Parent.ChildLeft = NewLeaf
                Else
                    NewLeaf.Parent.ChildRight = NewLeaf
                End If
                '**************************************************************
                '**************************************************************
                NewLeaf.Colour = EColour.Red
                InsertFixup(NewLeaf)
                '**************************************************************
                '**************************************************************
            Else
                ' Equal key: the data joins the existing node's Data list, the count increment is
                ' undone and the new leaf is dropped. Example with clsTreeTest: adding 5, 3, 5
                ' gives root id 1 holding two items and left child id 2, with TreeCount 2 and
                ' IDNum 3; the third call returns the root.
                NewLeaf.Parent.Data.Add(Data)
                TreeCount -= 1
                NewLeaf = NewLeaf.Parent
            End If
        End If
        AddElement = NewLeaf
    End Function
    '---------------------------------
    Private Function FindNewParent(ByVal Leaf As clsLeaf, _
                                   ByRef MoveRight As Boolean, ByRef Identical As Boolean) As clsLeaf
        'The object to be added is compared with the candidate
        'parent. If the object is higher than the parent, the 
        'procedure moves to the right branch of the parent. If
        'the object is lower than the parent, the procedure moves
        'to the left branch of the parent. The process continues
        'until the point of entry is found and the object to the 
        'tree will be added. The point of entry may be the
        'Parent Node or a child of the parent. If Identity is 
        'true, the object to be added appears in the tree already
        '==========================================================
        Dim TempParent As clsLeaf
        Dim AmIGreaterThan As Boolean
        Dim TempData As clsLeafData
        '--------------------------
        TempParent = TreeRoot()
        ' Only each node's first data item is compared, so later items on a node never affect
        ' order. The root must exist, which AddElement checks before calling.
        TempData = CType(Leaf.Data(0), clsLeafData)
        Do
            ' IsEqualTo also sets AmIGreaterThan, which picks the branch when the keys differ; on
            ' equality the node itself is returned with Identical True.
            If (TempData.IsEqualTo(CType(TempParent.Data(0), clsLeafData), _
                                   AmIGreaterThan) = True) Then
                FindNewParent = TempParent
                Identical = True
                Exit Function
            End If
            ' Greater keys go right and lesser keys left, until the chosen side is empty; that
            ' node becomes the parent, and MoveRight tells AddElement which side to use. Identical
            ' is only ever set to True here, so the caller must start it False.
            If (AmIGreaterThan = True) Then
                If (TempParent.ChildRight Is Nothing) Then
                    FindNewParent = TempParent
                    MoveRight = True
                    Exit Function
                Else
                    TempParent = TempParent.ChildRight
                End If
            Else
                If (TempParent.ChildLeft Is Nothing) Then
                    FindNewParent = TempParent
                    MoveRight = False
                    Exit Function
                Else
                    TempParent = TempParent.ChildLeft
                End If
            End If
        Loop
    End Function
    '--------------------------------
    Private Sub InsertFixup(ByVal Leaf As clsLeaf)
        'Restructures the tree after insertion using colour and rotations
        '================================================================
        Dim WorkLeaf As clsLeaf
        Dim UncleLeaf As clsLeaf
        '-----------------------
        WorkLeaf = Leaf
        ' WorkLeaf is red on every pass, and the loop runs while its parent is red too. The root
        ' is kept black, so a red parent is not the root and the grandparent used below exists.
        Do While (WorkLeaf.IDNumber <> TreeRoot.IDNumber)
            If (WorkLeaf.Parent.Colour = EColour.Black) Then Exit Sub
            ' Parent is a left child, so the uncle is the grandparent's right child.
            If (IsLeft(WorkLeaf.Parent) = True) Then
                UncleLeaf = WorkLeaf.Parent.Parent.ChildRight
                ' A missing uncle is read through Sentinel instead, so a Colour can be tested
                ' here.
                If (UncleLeaf Is Nothing) Then UncleLeaf = Sentinel
                ' Black uncle: if WorkLeaf is an inner (right) child, rotating left at the parent
                ' turns it into an outer one. Then the parent goes black, the grandparent red, and
                ' a right rotation at the grandparent ends the repair without another pass.
                If (UncleLeaf.Colour = EColour.Black) Then
                    'Rotate work leaf left and right
                    If (IsLeft(WorkLeaf) = False) Then
                        WorkLeaf = WorkLeaf.Parent
                        LeftRotate(WorkLeaf)
                    End If
                    WorkLeaf.Parent.Colour = EColour.Black
                    WorkLeaf.Parent.Parent.Colour = EColour.Red
                    RightRotate(WorkLeaf.Parent.Parent)
                    Exit Do
                Else
                    ' Red uncle: the parent and uncle go black and the grandparent red, which
                    ' keeps black heights. The red grandparent may now clash with its own parent,
                    ' so the loop continues from there. Example: black 2 with red children 1 and 3
                    ' gets 4 under 3; 3 and 1 turn black and 2 red, and as 2 is the root the final
                    ' step makes it black again.
                    WorkLeaf.Parent.Colour = EColour.Black
                    UncleLeaf.Colour = EColour.Black
                    WorkLeaf = WorkLeaf.Parent.Parent
                    WorkLeaf.Colour = EColour.Red
                End If
            Else
                ' Mirror case: the parent is a right child, so left and right swap throughout.
                UncleLeaf = WorkLeaf.Parent.Parent.ChildLeft
                If (UncleLeaf Is Nothing) Then UncleLeaf = Sentinel
                If (UncleLeaf.Colour = EColour.Black) Then
                    If (IsLeft(WorkLeaf) = True) Then
                        WorkLeaf = WorkLeaf.Parent
                        RightRotate(WorkLeaf)
                    End If
                    WorkLeaf.Parent.Colour = EColour.Black
                    WorkLeaf.Parent.Parent.Colour = EColour.Red
                    LeftRotate(WorkLeaf.Parent.Parent)
                    Exit Do
                Else
                    WorkLeaf.Parent.Colour = EColour.Black
                    UncleLeaf.Colour = EColour.Black
                    WorkLeaf = WorkLeaf.Parent.Parent
                    WorkLeaf.Colour = EColour.Red
                End If
            End If
        Loop
        ' The red-uncle case can leave the root red; turning it black adds one black level to
        ' every path equally.
        TreeRoot().Colour = EColour.Black
    End Sub
    '---------------------------------------
    Private Function IsLeft(ByVal Leaf As clsLeaf) As Boolean
        'Function returns true if the leaf is the left child
        '===================================================
        If (Leaf.Parent.ChildLeft Is Nothing) Then
            ' A parent with no left child means Leaf is its right child. Leaf.Parent must not be
            ' Nothing.
            Return False
        End If
        ' Compares by IDNumber. The root is Sentinel's left child, so it reports True, which lets
        ' the rotations relink Sentinel.ChildLeft when the root moves. Any other case falls
        ' through to the default False.
        If (Leaf.IDNumber = Leaf.Parent.ChildLeft.IDNumber) Then Return True
        If (TreeRoot.IDNumber = Leaf.IDNumber) Then Return True
    End Function
    '-------------------------------------------
    Private Sub LeftRotate(ByVal Element As clsLeaf)
        'Does a left rotation on a node 
        '==============================
        Dim RightChild As clsLeaf
        Dim LeftGrandChild As clsLeaf
        '--------------------------
        RightChild = Element.ChildRight
        ' Nothing to rotate without a right child. Otherwise RightChild takes Element's place, its
        ' left subtree becomes Element's right subtree, and Element becomes its left child;
        ' in-order order is unchanged. Example: Element A with right child B, whose left child is
        ' C, ends as B with left child A, and A with right child C.
        If (RightChild Is Nothing) Then Exit Sub
        ' IsLeft must be read while Element still hangs from its old parent; when Element is the
        ' root, that parent is Sentinel and RightChild becomes the new root.
        If (IsLeft(Element) = True) Then
            Element.Parent.ChildLeft = RightChild          'If Leaf is the left child.
        Else
            Element.Parent.ChildRight = RightChild         'If Leaf is the right child
        End If
        RightChild.Parent = Element.Parent
        Element.ChildRight = RightChild.ChildLeft
        LeftGrandChild = RightChild.ChildLeft
        If (LeftGrandChild IsNot Nothing) Then LeftGrandChild.Parent = Element
        RightChild.ChildLeft = Element
        Element.Parent = RightChild
    End Sub
    '----------------------------------------------
    Private Sub RightRotate(ByVal Element As clsLeaf)
        'Does a right rotaion on a node 
        '==============================
        Dim LeftChild As clsLeaf
        Dim RightGrandChild As clsLeaf
        '--------------------------
        LeftChild = Element.ChildLeft                      'Given Binary Tree
        ' Mirror of LeftRotate: LeftChild rises into Element's place, its right subtree moves to
        ' Element's left, and Element becomes its right child.
        If (LeftChild Is Nothing) Then Exit Sub
        If (IsLeft(Element) = True) Then
            Element.Parent.ChildLeft = LeftChild           'If Node is the left child.
        Else
            Element.Parent.ChildRight = LeftChild          'If Node is the right child
        End If
        LeftChild.Parent = Element.Parent
        Element.ChildLeft = LeftChild.ChildRight
        RightGrandChild = LeftChild.ChildRight
        If (RightGrandChild IsNot Nothing) Then
            RightGrandChild.Parent = Element
        End If
        LeftChild.ChildRight = Element
        Element.Parent = LeftChild
    End Sub
    'Parse list in either direction starting at any node
    '===================================================
    Private Function FindLeftmostNode(ByVal Leaf As clsLeaf) As clsLeaf
        'Find the leftmost node in the tree or subtree
        '=============================================
        Dim TempLeaf As clsLeaf
        '-------------------------------------------------------------------
        If (Leaf Is Nothing) Then Return Nothing
        ' The smallest key in the subtree is found by following left links to the end; Nothing in
        ' gives Nothing out.
        TempLeaf = Leaf
        Do While (TempLeaf.ChildLeft IsNot Nothing)
            TempLeaf = TempLeaf.ChildLeft
        Loop
        FindLeftmostNode = TempLeaf
    End Function
    '------------------------------------------
    Private Function FindRightmostNode(ByVal Leaf As clsLeaf) As clsLeaf
        'Find the rightmost node in the tree or subtree
        '==============================================
        Dim TempLeaf As clsLeaf
        '-------------------------------------------------------------------
        If (Leaf Is Nothing) Then Return Nothing
        ' The largest key is found by following right links to the end.
        TempLeaf = Leaf
        Do While (TempLeaf.ChildRight IsNot Nothing)
            TempLeaf = TempLeaf.ChildRight
        Loop
        FindRightmostNode = TempLeaf
    End Function
    '---------------------------------------
    Public Function NumElements() As Integer
        'Return the number of elements in the tree
        '=========================================
        Return TreeCount
    End Function
    '-----------------------------------------
    Public Function FirstElement() As clsLeaf
        'Return the first element in the tree
        '====================================
        If (TreeRoot() Is Nothing) Then
            Return Nothing
        Else
            Return FindLeftmostNode(TreeRoot)
        End If
    End Function
    '----------------------------------------
    Public Function LastElement() As clsLeaf
        'Return the last element in the tree
        '===================================
        If (TreeRoot() Is Nothing) Then
            Return Nothing
        Else
            Return FindRightmostNode(TreeRoot)
        End If
    End Function
    '--------------------------------------------
    Public Function NextElement(ByVal Leaf As clsLeaf) As clsLeaf
        'Returns the next element in the tree based on the current element
        '=================================================================
        Dim TempLeaf As clsLeaf
        '---------------------
        NextElement = Nothing
        If (Leaf Is Nothing) Then Exit Function
        '----------------------------
        If (Leaf.ChildRight IsNot Nothing) Then
            ' With a right subtree, the successor is that subtree's smallest node.
            Return FindLeftmostNode(Leaf.ChildRight)
        End If
        ' Otherwise climb until the current node is a left child; its parent is the successor.
        ' Reaching the root, which IsLeft also reports as left, means Leaf was the largest, and
        ' Nothing is returned. Example: root 3 with left child 1 whose right child is 2: from 2,
        ' climb to 1, a left child, and return 3.
        TempLeaf = Leaf
        Do
            If (IsLeft(TempLeaf) = True) Then
                If (TempLeaf.IDNumber <> TreeRoot.IDNumber) Then
                    NextElement = TempLeaf.Parent
                End If
                Exit Do
            End If
            TempLeaf = TempLeaf.Parent
            If (TempLeaf Is Nothing) Then Exit Do
        Loop
    End Function
    '----------------------------------------------
    Public Function PreviousElement(ByVal Leaf As clsLeaf) As clsLeaf
        'Returns the previous element in the tree based on a given element
        '=================================================================
        Dim TempLeaf As clsLeaf
        '---------------------
        PreviousElement = Nothing
        If (Leaf Is Nothing) Then Exit Function
        '-------------------------------
        If (Leaf.ChildLeft IsNot Nothing) Then
            ' With a left subtree, the predecessor is that subtree's largest node.
            Return FindRightmostNode(Leaf.ChildLeft)
        End If
        ' Otherwise climb until the current node is a right child, and return its parent. The
        ' climb stops when the parent is Sentinel (IDNumber 0), so the smallest node gets Nothing.
        TempLeaf = Leaf
        Do While (TempLeaf.Parent.IDNumber <> 0)
            If (IsLeft(TempLeaf) = False) Then
                PreviousElement = TempLeaf.Parent
                Exit Do
            End If
            TempLeaf = TempLeaf.Parent
        Loop
    End Function
    '---------------------------
    Public Sub DebugTreeDump()
        'Walks the tree leafs in order
        '=============================
        Dim TempLeaf As clsLeaf
        Dim TempData As clsLeafData
        '--------------------------
        TempLeaf = FirstElement()
        Do While (TempLeaf IsNot Nothing)
            TempData = CType(TempLeaf.Data(0), clsLeafData)
            TempLeaf = NextElement(TempLeaf)
        Loop
    End Sub
    '---------------------------------------------------
    Public Sub RemoveElement(ByVal Leaf As clsLeaf)
        'Removes an element from the tree, safely handling children
        '==========================================================
        Dim Node As clsLeaf
        Dim Ultimate As clsLeaf
        Dim Colour As EColour
        '------------------
        If (Leaf Is Nothing) Then Exit Sub
        '+++++++++++++++
        TreeCount -= 1
        ' Leaf must be a node of this tree, such as AddElement or the traversal functions return;
        ' the whole node goes, including every item in its Data list. Removing the last node
        ' rebuilds the empty tree, which also restarts ids.
        If (TreeCount = 0) Then
            ClearTree()
            Exit Sub
        End If
        ' Node is the leaf actually unlinked: Leaf itself when it has at most one child, else its
        ' successor, the leftmost node of its right subtree, which has no left child.
        If (Leaf.ChildLeft Is Nothing) Or _
            (Leaf.ChildRight Is Nothing) Then
            Node = Leaf
        Else
            Node = FindLeftmostNode(Leaf.ChildRight)
        End If
        ' Ultimate is Node's only child, or a temporary black leaf with IDNumber -1 when Node has
        ' none, so DeleteFixup has a node with a parent to start from.
        If (Node.ChildLeft IsNot Nothing) Then
            Ultimate = Node.ChildLeft
        ElseIf (Node.ChildRight IsNot Nothing) Then
            Ultimate = Node.ChildRight
        Else
            Ultimate = New clsLeaf(-1)
            Ultimate.Colour = EColour.Black
        End If
        ' Ultimate takes Node's place under Node's parent.
        Ultimate.Parent = Node.Parent
        If (IsLeft(Node) = True) Then
            Node.Parent.ChildLeft = Ultimate
        Else
            Node.Parent.ChildRight = Ultimate
        End If
        ' The colour of the unlinked position decides whether a black level was lost.
        Colour = Node.Colour
        ' Successor case: Node moves into Leaf's position with Leaf's colour, parent and children,
        ' and the children are repointed to it. When Node was Leaf's own right child, the splice
        ' above already replaced Leaf.ChildRight with Ultimate, so Ultimate ends up under Node.
        If (Node.IDNumber <> Leaf.IDNumber) Then
            Node.Colour = Leaf.Colour
            Node.Parent = Leaf.Parent
            Node.ChildLeft = Leaf.ChildLeft
            Node.ChildRight = Leaf.ChildRight
            If (Node.ChildLeft IsNot Nothing) Then Node.ChildLeft.Parent = Node
            If (Node.ChildRight IsNot Nothing) Then Node.ChildRight.Parent = Node
            If (IsLeft(Leaf) = True) Then
                Node.Parent.ChildLeft = Node
            Else
                Node.Parent.ChildRight = Node
            End If
        End If
        ' Removing a black node shortens every path through Ultimate by one black, which
        ' DeleteFixup repairs; removing a red node keeps all black heights.
        If (Colour = EColour.Black) Then DeleteFixup(Ultimate)
        ' The temporary leaf is unlinked only now, since DeleteFixup may have rotated it under a
        ' different parent; leaving it in place would add an extra node to traversals.
        If (Ultimate.IDNumber = -1) Then
            If (IsLeft(Ultimate) = True) Then
                Ultimate.Parent.ChildLeft = Nothing
            Else
                Ultimate.Parent.ChildRight = Nothing
            End If
            Ultimate = Nothing
        End If
    End Sub
    '------------------------------------------
    Private Function IsBlack(ByVal Leaf As clsLeaf) As Boolean
        'Retun the black status of the leaf
        '==================================
        If (Leaf Is Nothing) Then Return True
        ' Absent children count as black; a red leaf falls through to the default False.
        If (Leaf.Colour = EColour.Black) Then Return True
    End Function
    '------------------------------------------------
    Private Sub DeleteFixup(ByVal Element As clsLeaf)
        'Restuctures the tree after deletion of a node by rotation and recolouring
        '=========================================================================
        Dim SiblingNode As clsLeaf
        Dim WorkNode As clsLeaf
        Dim BlackSentinel As clsLeaf
        '-------------------------
        BlackSentinel = New clsLeaf(-2)
        BlackSentinel.Colour = EColour.Black
        BlackSentinel.ChildLeft = BlackSentinel
        BlackSentinel.ChildRight = BlackSentinel
        ' WorkNode carries one extra black that must be pushed up or absorbed; the loop ends at
        ' the root, where the extra black can simply be dropped.
        WorkNode = Element
        Do While (WorkNode.IDNumber <> TreeRoot.IDNumber)
            ' A red node absorbs the extra black by turning black.
            If (WorkNode.Colour = EColour.Red) Then
                WorkNode.Colour = EColour.Black
                Exit Do
            End If
            ' WorkNode is a left child, so the sibling is the parent's right child.
            If (IsLeft(WorkNode) = True) Then
                SiblingNode = WorkNode.Parent.ChildRight
                If (SiblingNode Is Nothing) Then SiblingNode = BlackSentinel
                ' Red sibling: swap colours with the parent and rotate left at the parent, so
                ' WorkNode's new sibling is black and the cases below apply.
                If (SiblingNode.Colour = EColour.Red) Then
                    SiblingNode.Colour = EColour.Black
                    WorkNode.Parent.Colour = EColour.Red
                    LeftRotate(WorkNode.Parent)
                    SiblingNode = WorkNode.Parent.ChildRight
                    If (SiblingNode Is Nothing) Then SiblingNode = BlackSentinel
                End If
                ' Black sibling with two black children under a black parent: making the sibling
                ' red evens the two sides, and the extra black moves up to the parent. The sibling
                ' may be BlackSentinel, so its colour is set back to black.
                If (IsBlack(SiblingNode.ChildLeft) = True) And _
                    (IsBlack(SiblingNode.ChildRight) = True) And _
                    (IsBlack(WorkNode.Parent) = True) Then
                    SiblingNode.Colour = EColour.Red
                    WorkNode = WorkNode.Parent
                    BlackSentinel.Colour = EColour.Black
                Else
                    ' Same, but with a red parent: the sibling turns red and the parent black,
                    ' which absorbs the extra black and ends the repair.
                    If (IsBlack(SiblingNode.ChildLeft) = True) And _
                        (IsBlack(SiblingNode.ChildRight) = True) Then
                        SiblingNode.Colour = EColour.Red
                        WorkNode.Parent.Colour = EColour.Black
                        Exit Do
                    End If
                    ' The sibling's far (right) child is black, so its near child is red: rotate
                    ' right at the sibling to get a sibling with a red far child.
                    If (IsBlack(SiblingNode.ChildRight) = True) Then
                        SiblingNode.ChildLeft.Colour = EColour.Black
                        SiblingNode.Colour = EColour.Red
                        RightRotate(SiblingNode)
                        SiblingNode = WorkNode.Parent.ChildRight
                    End If
                    ' The sibling takes the parent's colour, the parent and the far child go
                    ' black, and a left rotation at the parent gives WorkNode's side its missing
                    ' black; the tree is then valid.
                    SiblingNode.Colour = WorkNode.Parent.Colour
                    WorkNode.Parent.Colour = EColour.Black
                    SiblingNode.ChildRight.Colour = EColour.Black
                    LeftRotate(WorkNode.Parent)
                    Exit Do
                End If
            Else
                ' Mirror case for a right child: left and right swap throughout.
                SiblingNode = WorkNode.Parent.ChildLeft
                If (SiblingNode Is Nothing) Then SiblingNode = BlackSentinel
                If (SiblingNode.Colour = EColour.Red) Then
                    SiblingNode.Colour = EColour.Black
                    WorkNode.Parent.Colour = EColour.Red
                    RightRotate(WorkNode.Parent)
                    SiblingNode = WorkNode.Parent.ChildLeft
                    If (SiblingNode Is Nothing) Then SiblingNode = BlackSentinel
                End If
                If (IsBlack(SiblingNode.ChildLeft) = True) And _
                   (IsBlack(SiblingNode.ChildRight) = True) And _
                   (IsBlack(WorkNode.Parent) = True) Then
                    SiblingNode.Colour = EColour.Red
                    WorkNode = WorkNode.Parent
                    BlackSentinel.Colour = EColour.Black
                Else
                    If (IsBlack(SiblingNode.ChildLeft) = True) And _
                        (IsBlack(SiblingNode.ChildRight) = True) Then
                        SiblingNode.Colour = EColour.Red
                        WorkNode.Parent.Colour = EColour.Black
                        Exit Do
                    End If
                    If (IsBlack(SiblingNode.ChildLeft) = True) Then
                        SiblingNode.ChildRight.Colour = EColour.Black
                        SiblingNode.Colour = EColour.Red
                        LeftRotate(SiblingNode)
                        SiblingNode = WorkNode.Parent.ChildLeft
                    End If
                    SiblingNode.Colour = WorkNode.Parent.Colour
                    WorkNode.Parent.Colour = EColour.Black
                    SiblingNode.ChildLeft.Colour = EColour.Black
                    RightRotate(WorkNode.Parent)
                    Exit Do
                End If
            End If
        Loop
        ' The root must be black. BlackSentinel's links, including the ones to itself, are cleared
        ' before it is dropped.
        TreeRoot().Colour = EColour.Black
        BlackSentinel.ChildLeft = Nothing
        BlackSentinel.ChildRight = Nothing
        BlackSentinel.Parent = Nothing
        BlackSentinel = Nothing
    End Sub
End Class

Namespace myBoundingBox

    ''' <summary>
    ''' An axis-aligned box in x, y, z given by two opposite corners in any order.
    ''' </summary>
    Public Class Rectangle
        ''' <summary>
        ''' Index 0 is x, 1 is y and 2 is z; setCorner keeps min(d) no greater than max(d) in every
        ''' dimension.
        ''' </summary>
        Friend min(2) As Single
        Friend max(2) As Single

        ''' <summary>
        ''' The corners may come in any order: New(5, 1, 2, 4) gives x 2 to 5 and y 1 to 4. With z
        ''' left out, both z values are 0, so the box is flat at z 0.
        ''' </summary>
        Public Sub New(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, Optional ByVal z1 As Single = 0, Optional ByVal z2 As Single = 0)
            setCorner(0, x1, x2)
            setCorner(1, y1, y2)
            setCorner(2, z1, z2)
        End Sub
        Private Sub setCorner(ByVal d As Integer, ByVal a As Single, ByVal b As Single)
            min(d) = Math.Min(a, b)
            max(d) = Math.Max(a, b)
        End Sub

        ''' <summary>True when the boxes overlap or touch.</summary>
        Friend Function intersects(ByVal r As Rectangle) As Boolean
            For d As Integer = 0 To 2
                ' The comparisons are strict, so boxes that share only an edge still meet. Being
                ' apart in any one dimension, z included, is enough to return False.
                If max(d) < r.min(d) OrElse min(d) > r.max(d) Then Return False
            Next
            Return True
        End Function
        Friend Function copy() As Rectangle
            ' The arguments follow the constructor's order x1, y1, x2, y2, z1, z2. The result is a
            ' separate box, so calling add on it leaves this box unchanged.
            Return New Rectangle(min(0), min(1), max(0), max(1), min(2), max(2))
        End Function
        Friend Sub add(ByVal r As Rectangle)
            For d As Integer = 0 To 2
                min(d) = Math.Min(min(d), r.min(d))
                max(d) = Math.Max(max(d), r.max(d))
            Next
        End Sub
        Friend Function area() As Double
            ' Only the plan area is measured and z is ignored. Converting to Double before
            ' multiplying keeps the product in Double.
            Return CDbl(max(0) - min(0)) * (max(1) - min(1))
        End Function
        ''' <summary>How much the plan area grows when r is added.</summary>
        Friend Function enlargement(ByVal r As Rectangle) As Double
            ' Example: a box spanning 0 to 2 in both x and y (area 4) with a box from 3 to 4 in x
            ' and 0 to 1 in y added becomes 0 to 4 by 0 to 2, area 8, so the enlargement is 4.
            Dim u As Rectangle = copy()
            u.add(r)
            Return u.area - area()
        End Function
    End Class

    ''' <summary>
    ''' An R-tree of items by their boxes: each node holds up to maxEntries entries and, after a
    ''' split, at least minEntries. Intersects returns every item whose box meets a search box.
    ''' </summary>
    Public Class RTree(Of T)
        Private Class Node
            ''' <summary>
            ''' The box stays Nothing while the node has no entries, which is the case for the root
            ''' of an empty tree.
            ''' </summary>
            Public box As Rectangle
            Public isLeaf As Boolean = True
            Public children As New List(Of Node)
            ''' <summary>
            ''' In a leaf, boxes and items are parallel lists, so entry i is boxes(i) with items(i).
            ''' An inner node uses only children.
            ''' </summary>
            Public boxes As New List(Of Rectangle)
            Public items As New List(Of T)
            Public Function entryCount() As Integer
                Return If(isLeaf, items.Count, children.Count)
            End Function
            Public Function entryBox(ByVal i As Integer) As Rectangle
                Return If(isLeaf, boxes(i), children(i).box)
            End Function
            Public Sub recompute()
                box = Nothing
                For i As Integer = 0 To entryCount() - 1
                    ' The first box is copied so that later add calls widen the node's own box and
                    ' never an entry's box.
                    If box Is Nothing Then box = entryBox(i).copy Else box.add(entryBox(i))
                Next
            End Sub
        End Class

        Private ReadOnly maxEntries As Integer
        Private ReadOnly minEntries As Integer
        Private root As New Node

        Public Sub New(ByVal maxEntries As Integer, ByVal minEntries As Integer)
            ' The values are clamped. For example, New(4, 3) gives 4 and 2, and New(1, 0) gives 2
            ' and 1.
            Me.maxEntries = Math.Max(2, maxEntries)
            Me.minEntries = Math.Max(1, Math.Min(minEntries, Me.maxEntries \ 2))
        End Sub

        Public Sub Add(ByVal r As Rectangle, ByVal item As T)
            ' The caller's box is copied before it is stored. When the root splits, the tree grows
            ' upward by one level, so every leaf stays at the same depth.
            Dim sibling As Node = insert(root, r.copy, item)
            If sibling IsNot Nothing Then
                Dim newRoot As New Node With {.isLeaf = False}
                newRoot.children.Add(root)
                newRoot.children.Add(sibling)
                newRoot.recompute()
                root = newRoot
            End If
        End Sub

        ' Inserts below n and returns the new sibling when n had to split.
        Private Function insert(ByVal n As Node, ByVal r As Rectangle, ByVal item As T) As Node
            If n.isLeaf Then
                n.boxes.Add(r)
                n.items.Add(item)
            Else
                ' The child whose box grows least takes the entry. On a tie, the child with the
                ' smaller area takes it.
                Dim best As Node = n.children(0)
                For Each c As Node In n.children
                    If c.box.enlargement(r) < best.box.enlargement(r) OrElse (c.box.enlargement(r) = best.box.enlargement(r) AndAlso c.box.area < best.box.area) Then best = c
                Next
                Dim split As Node = insert(best, r, item)
                ' A sibling produced by the child's split joins this node, which can make this
                ' node overflow in turn.
                If split IsNot Nothing Then n.children.Add(split)
            End If
            ' Each insert adds at most one entry to a node, so splitNode receives maxEntries + 1
            ' entries.
            If n.entryCount > maxEntries Then
                Dim other As Node = splitNode(n)
                n.recompute()
                other.recompute()
                Return other
            End If
            ' The box is recomputed even without a split, because the entry added below may have
            ' widened this node.
            n.recompute()
            Return Nothing
        End Function

        ' Quadratic split: the two entries that waste the most area seed two groups; the rest
        ' go to the group they enlarge least, each group keeping at least minEntries.
        Private Function splitNode(ByVal n As Node) As Node
            Dim count As Integer = n.entryCount
            ' worst starts at Double.MinValue so that some pair is always chosen; 0 and 1 are the
            ' starting seeds.
            Dim s1 As Integer = 0, s2 As Integer = 1, worst As Double = Double.MinValue
            For i As Integer = 0 To count - 2
                For j As Integer = i + 1 To count - 1
                    Dim u As Rectangle = n.entryBox(i).copy
                    u.add(n.entryBox(j))
                    Dim waste As Double = u.area - n.entryBox(i).area - n.entryBox(j).area
                    If waste > worst Then worst = waste : s1 = i : s2 = j
                Next
            Next
            Dim groupA As New List(Of Integer) From {s1}, groupB As New List(Of Integer) From {s2}
            Dim boxA As Rectangle = n.entryBox(s1).copy, boxB As Rectangle = n.entryBox(s2).copy
            For i As Integer = 0 To count - 1
                If i = s1 OrElse i = s2 Then Continue For
                ' left counts index i and every index after it. Example: with count 5, minEntries
                ' 2 and groupA holding one entry, i = 4 gives 1 + 1 ≤ 2, so the entry is forced
                ' into groupA.
                Dim left As Integer = count - i
                If groupA.Count + left <= minEntries Then
                    groupA.Add(i) : boxA.add(n.entryBox(i))
                ElseIf groupB.Count + left <= minEntries Then
                    groupB.Add(i) : boxB.add(n.entryBox(i))
                ElseIf boxA.enlargement(n.entryBox(i)) <= boxB.enlargement(n.entryBox(i)) Then
                    groupA.Add(i) : boxA.add(n.entryBox(i))
                Else
                    groupB.Add(i) : boxB.add(n.entryBox(i))
                End If
            Next
            Dim other As New Node With {.isLeaf = n.isLeaf}
            Dim keepBoxes As New List(Of Rectangle), keepItems As New List(Of T), keepChildren As New List(Of Node)
            For i As Integer = 0 To count - 1
                ' Only groupB's indices move to the new node; every other index stays in n.
                Dim toOther As Boolean = groupB.Contains(i)
                If n.isLeaf Then
                    If toOther Then
                        other.boxes.Add(n.boxes(i)) : other.items.Add(n.items(i))
                    Else
                        keepBoxes.Add(n.boxes(i)) : keepItems.Add(n.items(i))
                    End If
                ElseIf toOther Then
                    other.children.Add(n.children(i))
                Else
                    keepChildren.Add(n.children(i))
                End If
            Next
            ' The lists are replaced whole. The lists a node of that kind does not use end up
            ' empty.
            n.boxes = keepBoxes
            n.items = keepItems
            n.children = keepChildren
            Return other
        End Function

        ''' <summary>Every item whose box meets r (touching counts).</summary>
        Public Function Intersects(ByVal r As Rectangle) As List(Of T)
            Dim found As New List(Of T)
            search(root, r, found)
            Return found
        End Function
        Private Sub search(ByVal n As Node, ByVal r As Rectangle, ByVal found As List(Of T))
            ' A box of Nothing marks an empty root. A box that misses r prunes the whole subtree.
            If n.box Is Nothing OrElse Not n.box.intersects(r) Then Exit Sub
            For i As Integer = 0 To n.entryCount - 1
                If Not n.entryBox(i).intersects(r) Then Continue For
                ' An item added twice is returned twice when both of its boxes meet r. Results
                ' come in traversal order, not insertion order.
                If n.isLeaf Then found.Add(n.items(i)) Else search(n.children(i), r, found)
            Next
        End Sub
    End Class
End Namespace

Imports Xunit
Imports brivaRix

Public Class BrivaRixTests

    Private Shared Function Pt(x As Double, y As Double) As clsPointXY
        Return New clsPointXY(x, y)
    End Function

    ''' <summary>
    ''' VB sizes all with items.Length + 1 slots, and CopyTo at index 1 leaves slot 0 empty as
    ''' ardsubs101 expects. The upper-bound assert checks that the results fill 1 to n, and Skip(1)
    ''' hands them back zero-based.
    ''' </summary>
    Private Shared Function Crossings(ReportColinear As Boolean, ParamArray items() As IGeometricObject) As clsIntersection()
        Dim all(items.Length) As IGeometricObject
        items.CopyTo(all, 1)
        Dim found() As clsIntersection = Nothing
        Dim n As Long
        Dim dataError As Boolean
        ardsubs101(all, found, ReportColinear, False, n, dataError)
        Assert.False(dataError)
        Assert.Equal(CLng(UBound(found)), n)
        Return found.Skip(1).ToArray()
    End Function

    ''' <summary>
    ''' Rounding to three decimals and sorting ordinally makes the assertions ignore the order of
    ''' the results and tiny floating-point noise.
    ''' </summary>
    Private Shared Function Sorted(found As IEnumerable(Of clsIntersection)) As String
        Return String.Join(" ", found.Select(Function(p) String.Format("({0:0.###},{1:0.###})", p.X, p.Y)).OrderBy(Function(s) s, StringComparer.Ordinal))
    End Function

    <Fact>
    Public Sub Ardsubs101_FindsEveryCrossingAmongLinesCirclesAndArcs()
        ' Two axis lines, a circle of radius 2 and the arc of radius 1 from angle pi/4 to 3pi/4 (through (0,-1)).
        Dim found = Crossings(False, New clsLine(Pt(-3, 0), Pt(3, 0)), New clsLine(Pt(0, -3), Pt(0, 3)),
                              New clsCircle(Pt(0, 0), 2), New clsArc(Pt(0, 0), 1, Math.PI / 4, 3 * Math.PI / 4))
        ' The circle meets each axis twice and the axes meet at the origin. The arc meets only the
        ' vertical line, at (0,-1); (0,1), (1,0) and (-1,0) lie at angles outside pi/4 to 3pi/4.
        Assert.Equal("(-2,0) (0,-1) (0,-2) (0,0) (0,2) (2,0)", Sorted(found))
        ' Each crossing joins exactly two items, so no point is counted from three objects.
        Assert.All(found, Sub(p) Assert.Equal(2, UBound(p.Items)))
    End Sub

    <Fact>
    Public Sub FindRedBlueIntersections_ReportsOnlyRedBluePairs()
        Dim red() As IGeometricObject = {Nothing, New clsLine(Pt(0, 0), Pt(10, 10)), New clsLine(Pt(0, 10), Pt(10, 0))}
        Dim blue() As IGeometricObject = {Nothing, New clsLine(Pt(-1, 2), Pt(11, 2)), New clsCircle(Pt(5, 5), 1)}
        Dim found() As clsIntersection = Nothing
        Dim n As Long
        Dim dataError As Boolean
        FindRedBlueIntersections(red, blue, found, False, False, n, dataError)
        Assert.False(dataError)
        ' Both red diagonals pass through the centre (5,5) at 45 degrees, so they meet the unit
        ' circle r = sqrt(0.5) off in x and y. The blue line y = 2 meets them at (2,2) and (8,2)
        ' but misses the circle, which spans y 4 to 6. The red–red crossing at (5,5) must not
        ' appear.
        Dim r = Math.Sqrt(0.5)
        Assert.Equal(Sorted({New clsIntersection(2, 2), New clsIntersection(8, 2), New clsIntersection(5 - r, 5 - r),
                             New clsIntersection(5 + r, 5 + r), New clsIntersection(5 - r, 5 + r), New clsIntersection(5 + r, 5 - r)}),
                     Sorted(found.Skip(1)))
        Assert.Equal(6L, n)
        ' Every crossing pairs one red item with one blue item.
        Assert.All(found.Skip(1), Sub(p) Assert.NotEqual(p.Items(1).Color, p.Items(2).Color))
    End Sub

    <Fact>
    Public Sub FindRedBlueIntersections_PassesOverEmptySlots()
        ' Nothing in slots past 0 is passed over, and the two remaining lines still meet at (5,5).
        Dim red() As IGeometricObject = {Nothing, New clsLine(Pt(0, 0), Pt(10, 10)), Nothing}
        Dim blue() As IGeometricObject = {Nothing, Nothing, New clsLine(Pt(0, 10), Pt(10, 0))}
        Dim found() As clsIntersection = Nothing
        Dim n As Long
        Dim dataError As Boolean
        FindRedBlueIntersections(red, blue, found, False, False, n, dataError)
        Assert.False(dataError)
        Assert.Equal("(5,5)", Sorted(found.Skip(1)))
    End Sub

    <Fact>
    Public Sub BinaryTree_WalksInOrderAfterAddsAndRemoves()
        Dim tree As New clsBinaryTree
        ' 30 is added twice; the second add joins the first leaf's Data instead of making a new
        ' leaf.
        For Each k In {50, 20, 80, 10, 30, 70, 90, 5, 15, 25, 35, 65, 75, 85, 95, 1, 30}
            tree.AddElement(New clsTreeTest(k))
        Next
        ' Walks in order from the first leaf. It never stops if k is absent, so it is called only
        ' with keys that are present.
        Dim Find = Function(k As Integer)
                       Dim leaf = tree.FirstElement
                       Do While CType(leaf.Data(0), clsTreeTest).Number <> k
                           leaf = tree.NextElement(leaf)
                       Loop
                       Return leaf
                   End Function
        Assert.Equal(2, Find(30).Data.Count)
        For Each k In {20, 50, 1, 95, 70, 30}
            tree.RemoveElement(Find(k))
        Next
        Dim keys As New List(Of Integer)
        Dim walk = tree.FirstElement
        Do While walk IsNot Nothing
            keys.Add(CType(walk.Data(0), clsTreeTest).Number)
            walk = tree.NextElement(walk)
        Loop
        ' The 17 adds make 16 leaves (the duplicate 30 shares one). Removing 6 leaves 10, so
        ' removing the 30 leaf drops both of its entries, and NumElements counts leaves.
        Assert.Equal({5, 10, 15, 25, 35, 65, 75, 80, 85, 90}, keys)
        Assert.Equal(10, tree.NumElements)
        keys.Clear()
        ' The backward walk, inserting at the front, must give the same order as the forward walk.
        walk = tree.LastElement
        Do While walk IsNot Nothing
            keys.Insert(0, CType(walk.Data(0), clsTreeTest).Number)
            walk = tree.PreviousElement(walk)
        Loop
        Assert.Equal({5, 10, 15, 25, 35, 65, 75, 80, 85, 90}, keys)
    End Sub

    <Theory>
    <InlineData(True, 1)>
    <InlineData(False, 0)>
    Public Sub Ardsubs101_ReportsColinearOverlapOnlyWhenAsked(reportColinear As Boolean, expected As Integer)
        ' The segments overlap from x = 2 to 4 on the x-axis. That shared stretch is one Collinear
        ' result when asked for and nothing otherwise.
        Dim found = Crossings(reportColinear, New clsLine(Pt(0, 0), Pt(4, 0)), New clsLine(Pt(2, 0), Pt(6, 0)))
        Assert.Equal(expected, found.Length)
        If expected = 1 Then Assert.Equal(EIntersectionType.Collinear, found(0).Type)
    End Sub

    <Fact>
    Public Sub Ardsubs101_TangentLineTouchesCircleOnce()
        ' y = 1 touches the unit circle only at (0,1), and both items flag the crossing as
        ' tangential.
        Dim found = Crossings(False, New clsCircle(Pt(0, 0), 1), New clsLine(Pt(-2, 1), Pt(2, 1)))
        Assert.Equal("(0,1)", Sorted(found))
        Assert.True(found(0).XSectTangential(1) And found(0).XSectTangential(2))
    End Sub

    <Fact>
    Public Sub Ardsubs101_ArcMissesWhereItsAnglesEnd()
        ' The line meets the full circle at (-0.866,-0.5), outside the arc's angles 0 to pi/2.
        Dim line = New clsLine(Pt(-2, -0.5), Pt(0.2, -0.5))
        ' The circle meets y = -0.5 at x = ±0.866, but only -0.866 lies on the segment. On the
        ' arc, (0.866,-0.5) is at angle pi/6, within its range but past the line's end at x = 0.2.
        Assert.Single(Crossings(False, New clsCircle(Pt(0, 0), 1), line))
        Assert.Empty(Crossings(False, New clsArc(Pt(0, 0), 1, 0, Math.PI / 2), line))
    End Sub

    <Fact>
    Public Sub Ardsubs101_SkipsADegenerateLine()
        ' The zero-length line sits on the circle at (2,0) yet gives nothing. Only the horizontal
        ' line's two crossings remain.
        Dim found = Crossings(False, New clsCircle(Pt(0, 0), 2), New clsLine(Pt(2, 0), Pt(2, 0)), New clsLine(Pt(-3, 0), Pt(3, 0)))
        Assert.Equal("(-2,0) (2,0)", Sorted(found))
    End Sub

End Class

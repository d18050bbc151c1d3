Option Compare Text
''' <summary>
''' Moves band labels sideways so that none overlaps the next: each label group is an item at its
''' real x (clsGeneralCranky0); crankit works out the plotted x of every item, keeping
''' clearance between neighbours and staying within leftLimit..rightlimit, and
''' addjustplottedpositions moves the drawn entities there, leaving the start of each leader at the
''' real x so the leader shows the crank.
''' </summary>
Public Class clsGeneralCranky5
    ''' <summary>How a cluster of two items is separated: eOnTop moves the right-hand one.</summary>
    Public Enum eTwoClusterStrategy As Integer
        eOnTop = 1
    End Enum

    Public Items As New List(Of clsGeneralCranky0)
    Public clearance As Double
    Public leftLimit As Double = -1.0E+30
    Public rightlimit As Double = 1.0E+30
    Public TwoClusterStrategy As Integer = 0
    ''' <summary>When True the left-most item stays at its real x and the others go right of it.</summary>
    Public leftMostLinesUp As Boolean

    ''' <summary>
    ''' Adds one label group drawn at x. Its widths left and right of x are those of its vertical
    ''' texts. Groups at one x (the labels of one offset in several bands) share one item and move together.
    ''' </summary>
    Public Sub addPlotGroup(ByVal x As Double, ByVal plotGroup As List(Of clsMyObjectCollection), ByVal isBandVertical As Boolean, ByVal crankOverRide As Integer)
        Dim item As clsGeneralCranky0 = Items.Find(Function(i) i.itemX = x)
        If item Is Nothing Then item = New clsGeneralCranky0 : Items.Add(item)
        item.itemX = x
        item.plotx = x
        Dim edge As Double
        For Each coll As clsMyObjectCollection In plotGroup
            If coll.searchLeftText(edge, x) Then item.leftW = Math.Max(item.leftW, x - edge)
            If coll.searchRightText(edge, x) Then item.rightW = Math.Max(item.rightW, edge - x)
        Next
        Dim container As New clsGeneralCrankyPlotContainer
        container.plotting = plotGroup
        container.isBandVertical = isBandVertical
        container.crankOverRide = crankOverRide
        item.plotCollection.Add(container)
    End Sub

    ''' <summary>
    ''' Sorts the items by x and groups neighbours closer than the clearance into clusters, which
    ''' are spread (clsGeneralCrankyCluster.firstadjust); clusters that then touch are joined and
    ''' spread again, until none overlaps.
    ''' </summary>
    Public Sub crankit()
        Items.Sort(Function(a, b) a.itemX.CompareTo(b.itemX))
        For Each it As clsGeneralCranky0 In Items
            it.plotx = it.itemX
        Next
        If leftMostLinesUp Then
            For i As Integer = 1 To Items.Count - 1
                If Items(i).leftMost < Items(i - 1).rightMost + clearance Then Items(i).plotx = Items(i - 1).rightMost + clearance + Items(i).leftW
            Next
            Exit Sub
        End If
        Dim clusters As New List(Of clsGeneralCrankyCluster)
        For Each it As clsGeneralCranky0 In Items
            If clusters.Count = 0 OrElse it.leftMost >= clusters(clusters.Count - 1).rightMost + clearance Then clusters.Add(New clsGeneralCrankyCluster(clearance))
            clusters(clusters.Count - 1).items.Add(it)
        Next
        For pass As Integer = 0 To Items.Count
            For Each c As clsGeneralCrankyCluster In clusters
                c.firstadjust(TwoClusterStrategy, leftLimit, rightlimit)
            Next
            Dim joined As Boolean = False
            For i As Integer = clusters.Count - 1 To 1 Step -1
                If clusters(i).leftmost < clusters(i - 1).rightMost + clearance Then
                    clusters(i - 1).items.AddRange(clusters(i).items)
                    clusters.RemoveAt(i)
                    joined = True
                End If
            Next
            If Not joined Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Moves each item's texts, blocks and lines by its plotted x less its real x. A line keeps
    ''' its first point (the leader's start at the real x) unless adjuststart is True.
    ''' </summary>
    Public Sub addjustplottedpositions(ByVal adjuststart As Boolean)
        For Each it As clsGeneralCranky0 In Items
            Dim shift As Double = it.plotx - it.itemX
            If shift = 0 Then Continue For
            For Each container As clsGeneralCrankyPlotContainer In it.plotCollection
                For Each coll As clsMyObjectCollection In container.plotting
                    For Each t As clsAutocadText In coll.text
                        t.x += shift
                    Next
                    For Each b As clsAutocadBlock In coll.blocks
                        b.x += shift
                    Next
                    For Each p As clsAutocadPolyLine In coll.polylines
                        For i As Integer = If(adjuststart, 0, 1) To p.coords.Count - 1
                            p.coords(i) = New Teigha.Geometry.Point2d(p.coords(i).X + shift, p.coords(i).Y)
                        Next
                    Next
                Next
            Next
        Next
    End Sub
End Class

Option Explicit On
Option Strict On

Imports System.Collections

Public Module ardSubs100
    ''' <summary>
    ''' Absolute distance in drawing units, used for end point matching, box tests and tangency. Arc
    ''' checks divide it by the radius to get an angle, e.g. 5E-13 / 100 = 5E-15 radians for a
    ''' radius of 100.
    ''' </summary>
    Public Const tolerance As Double = 5.0E-13
    Public Const RoundNum As Integer = 12
    Public Const Pi As Double = 3.1415926535897931

    ''' <summary>
    ''' Finds every crossing among xSectItems(1..n); index 0 is ignored. On return Intersections(0)
    ''' is Nothing, colinear events (only when ReportColinear is set) come next, then one merged
    ''' point event per reporting tree node. NumEvents is the upper bound of Intersections, so
    ''' entries run from 1 to NumEvents.
    ''' </summary>
    Public Sub ardsubs101(ByVal xSectItems() As IGeometricObject, ByRef Intersections() As clsIntersection, ByVal ReportColinear As Boolean, _
                               ByVal ReportOverlapEndpoints As Boolean, ByRef NumEvents As Long, ByRef DataError As Boolean, _
                               Optional ByVal AlreadyNumbered As Boolean = False)
        Dim PointQueue As clsBinaryTree = Nothing
        Dim XPoint As clsQueuePoint
        Dim CurrentLeaf As clsLeaf = Nothing
        Dim CurrentLeafList As ArrayList
        Dim Status As Hashtable
        Dim ReportingTree As clsBinaryTree
        Dim CurrentNode As clsLeaf = Nothing
        Dim ReportingCol As ArrayList
        Dim Counter As Integer
        Dim XEvent As clsIntersection = Nothing
        Dim CurrentEvent As clsQueuePoint
        Dim xSectIndex As Integer
        Dim i As Integer

        'start by checking that there are at least 2 items in the array
        If UBound(xSectItems) <= 1 Then
            DataError = True
            Exit Sub
        End If

        ' From here on, a failure exit still leaves a one-slot array holding Nothing and NumEvents
        ' = 0.
        ReDim Intersections(0)
        DataError = False
        NumEvents = 0

        ' With AlreadyNumbered the caller's ItemNum values are kept. They become Hashtable keys in
        ' Status, and Status.Add throws on a key already present, so two items active at the same
        ' time must not share a number.
        If AlreadyNumbered = False Then
            For i = 1 To UBound(xSectItems)
                If Not xSectItems(i) Is Nothing Then
                    xSectItems(i).ItemNum = i
                End If
            Next
        End If

        PointQueue = New clsBinaryTree

        ' Status holds the items started but not yet ended, keyed by ItemNum.
        Status = New Hashtable
        ReportingTree = New clsBinaryTree
        ReportingCol = New ArrayList

        'add the ends of the items to the binary tree
        For xSectIndex = 1 To UBound(xSectItems)
            If Not xSectItems(xSectIndex) Is Nothing Then
                ' Degenerate items get no queue points, so they never enter Status and are never
                ' tested against anything.
                If Not xSectItems(xSectIndex).IsDegenerate Then
                    'do not add degenerate entities to the binary search tree
                    XPoint = New clsQueuePoint
                    XPoint.Point = New clsPointXY(0.0, 0.0)
                    CopyPoint(xSectItems(xSectIndex).GetExtent1, XPoint.Point)
                    XPoint.Item = xSectItems(xSectIndex)
                    XPoint.QueueType = EQueuePoint.FirstPoint
                    PointQueue.AddElement(XPoint)

                    XPoint = New clsQueuePoint
                    XPoint.Point = New clsPointXY(0.0, 0.0)
                    CopyPoint(xSectItems(xSectIndex).GetExtent2, XPoint.Point)
                    XPoint.Item = xSectItems(xSectIndex)
                    XPoint.QueueType = EQueuePoint.LastPoint
                    PointQueue.AddElement(XPoint)
                End If
            End If
        Next

        'start with the queue of points and pass through a vertical sweepline
        While PointQueue.NumElements > 0
            'Step 01
            CurrentLeaf = PointQueue.FirstElement

            ' NumElements said the queue was not empty, so a missing first element means the tree
            ' is inconsistent; the routine stops with DataError set.
            If CurrentLeaf Is Nothing Then
                DataError = True
                Exit Sub
            Else
                ' Data holds every queue point stored in this leaf, so items sharing this point
                ' are handled in one step.
                CurrentLeafList = CurrentLeaf.Data
                PointQueue.RemoveElement(CurrentLeaf)

                'Step 02
                For Each CurrentPoint As clsQueuePoint In CurrentLeafList
                    ' All starts at this point are handled before any end, so an item ending
                    ' exactly where another begins is still in Status and the touching pair is
                    ' tested.
                    If CurrentPoint.QueueType = EQueuePoint.FirstPoint Then
                        ComputeIntersections(CurrentPoint.Item, ReportingCol, ReportingTree, Status, ReportColinear,
                                             ReportOverlapEndpoints)
                        ' Added only after ComputeIntersections, so the item is never tested
                        ' against itself, and items starting later at this same point are still
                        ' tested against it.
                        Status.Add(CurrentPoint.Item.ItemNum, CurrentPoint.Item)
                    End If
                Next

                'Now handle the X_Items which are ending at this CurrentEvent
                For Each CurrentEvent In CurrentLeafList
                    If CurrentEvent.QueueType = EQueuePoint.LastPoint Then Status.Remove(CurrentEvent.Item.ItemNum)
                Next
            End If
        End While


        'now copy the arraylist to an array
        Intersections = CType(ReportingCol.ToArray(GetType(clsIntersection)), clsIntersection())

        'move the first entry to the end of the array
        If Intersections.Length > 0 Then
            ' Moves the first colinear event to the end so index 0 is free, matching the 1-based
            ' input arrays. Example: colinear list A, B becomes Nothing, B, A.
            ReDim Preserve Intersections(UBound(Intersections) + 1)
            Intersections(UBound(Intersections)) = Intersections(0)
            Intersections(0) = Nothing
        End If

        'now copy the points to the end of the Intersections array
        Counter = UBound(Intersections) + 1
        ' No colinear events leaves a zero-length array (UBound -1), so a single Nothing slot is
        ' made and point events still start at index 1.
        If Counter = 0 Then
            ReDim Intersections(0)
            Counter = 1
        End If

        ' Room for ReportingTree.NumElements more entries; slots not filled stay Nothing unless
        ' trimmed below.
        ReDim Preserve Intersections(UBound(Intersections) + ReportingTree.NumElements)

        CurrentNode = ReportingTree.FirstElement
        Do While Not CurrentNode Is Nothing
            ' Each tree node gathers the reports for one location. They are merged into one event
            ' listing every item that meets there.
            XEvent = New clsIntersection(0.0, 0.0)
            For Each DummyReport As clsQueueXEvent In CurrentNode.Data
                MergeEvents(XEvent, DummyReport.xEvent)
            Next

            ' With ReportOverlapEndpoints False, events where every item meets only at its own
            ' start or finish point, such as two lines joined at a shared vertex, are dropped.
            If ReportOverlapEndpoints = False Then
                If EndPointsOnly(XEvent) = False Then
                    Intersections(Counter) = XEvent
                    Counter += 1
                End If
            Else
                Intersections(Counter) = XEvent
                Counter += 1
            End If
            CurrentNode = ReportingTree.NextElement(CurrentNode)
        Loop

        If ReportOverlapEndpoints = False Then
            ' Trims to the last filled slot; this is only done on this branch.
            ReDim Preserve Intersections(Counter - 1)
        End If
        NumEvents = UBound(Intersections)

        PointQueue.ClearTree()
        PointQueue = Nothing
        XPoint = Nothing
        CurrentLeaf = Nothing
        CurrentLeafList = Nothing
        Status.Clear()
        Status = Nothing
        ReportingTree.ClearTree()
        ReportingTree = Nothing
        CurrentNode = Nothing
        ' ToArray copied the references into Intersections, so clearing the list does not empty
        ' the result.
        ReportingCol.Clear()
        ReportingCol = Nothing
        XEvent = Nothing


    End Sub

    ''' <summary>
    ''' Same as ardsubs101, but only pairs of one red and one blue item are tested; red-red and
    ''' blue-blue pairs are never tried. Both arrays are numbered from 1, so a red and a blue item
    ''' can share an ItemNum; separate status tables keep them apart during the sweep.
    ''' </summary>
    Public Sub FindRedBlueIntersections(ByVal xSectItemsRed() As IGeometricObject, ByVal xSectItemsBlue() As IGeometricObject, _
                               ByRef Intersections() As clsIntersection, ByVal ReportColinear As Boolean, _
                               ByVal ReportOverlapEndpoints As Boolean, ByRef NumEvents As Long, ByRef DataError As Boolean, _
                               Optional ByVal AlreadyNumbered As Boolean = False)

        'NumEvents - This is the number of potential intersections (it might include colinear segments)

        Dim PointQueue As clsBinaryTree
        Dim XPoint As clsQueuePoint
        Dim CurrentLeaf As clsLeaf = Nothing
        Dim CurrentLeafList As ArrayList
        Dim RedStatus As Hashtable
        Dim BlueStatus As Hashtable
        Dim ReportingTree As clsBinaryTree
        Dim CurrentNode As clsLeaf = Nothing
        Dim ReportingCol As ArrayList
        Dim Counter As Integer
        Dim XEvent As clsIntersection = Nothing
        Dim CurrentEvent As clsQueuePoint
        Dim xSectIndex As Integer
        Dim i As Integer

        'start by checking that there are at least 2 items in each array
        If UBound(xSectItemsRed) <= 1 Or UBound(xSectItemsBlue) <= 1 Then
            DataError = True
            Exit Sub
        End If

        ReDim Intersections(0)
        DataError = False
        NumEvents = 0

        If AlreadyNumbered = False Then
            For i = 1 To UBound(xSectItemsRed)
                If Not xSectItemsRed(i) Is Nothing Then
                    xSectItemsRed(i).ItemNum = i
                End If
            Next
            For i = 1 To UBound(xSectItemsBlue)
                If Not xSectItemsBlue(i) Is Nothing Then
                    xSectItemsBlue(i).ItemNum = i
                End If
            Next
        End If

        ' Color decides which status table an item joins and which table it is tested against.
        For i = 1 To UBound(xSectItemsRed)
            If Not xSectItemsRed(i) Is Nothing Then xSectItemsRed(i).Color = ERedBlue.Red
        Next
        ' Runs after the red loop, so an item placed in both arrays ends up Blue.
        For i = 1 To UBound(xSectItemsBlue)
            If Not xSectItemsBlue(i) Is Nothing Then xSectItemsBlue(i).Color = ERedBlue.Blue
        Next

        PointQueue = New clsBinaryTree

        RedStatus = New Hashtable
        BlueStatus = New Hashtable
        ReportingTree = New clsBinaryTree
        ReportingCol = New ArrayList

        'add the ends of the items to the binary tree
        For xSectIndex = 1 To UBound(xSectItemsRed)
            If Not xSectItemsRed(xSectIndex) Is Nothing Then
                If Not xSectItemsRed(xSectIndex).IsDegenerate Then
                    'do not add degenerate entities to the binary search tree
                    XPoint = New clsQueuePoint
                    XPoint.Point = New clsPointXY(0.0, 0.0)
                    CopyPoint(xSectItemsRed(xSectIndex).GetExtent1, XPoint.Point)
                    XPoint.Item = xSectItemsRed(xSectIndex)
                    XPoint.QueueType = EQueuePoint.FirstPoint
                    PointQueue.AddElement(XPoint)

                    XPoint = New clsQueuePoint
                    XPoint.Point = New clsPointXY(0.0, 0.0)
                    CopyPoint(xSectItemsRed(xSectIndex).GetExtent2, XPoint.Point)
                    XPoint.Item = xSectItemsRed(xSectIndex)
                    XPoint.QueueType = EQueuePoint.LastPoint
                    PointQueue.AddElement(XPoint)
                End If
            End If
        Next

        For xSectIndex = 1 To UBound(xSectItemsBlue)
            If Not xSectItemsBlue(xSectIndex) Is Nothing Then
                If Not xSectItemsBlue(xSectIndex).IsDegenerate Then
                    'do not add degenerate entitites to the binary search tree
                    XPoint = New clsQueuePoint
                    XPoint.Point = New clsPointXY(0.0, 0.0)
                    CopyPoint(xSectItemsBlue(xSectIndex).GetExtent1, XPoint.Point)
                    XPoint.Item = xSectItemsBlue(xSectIndex)
                    XPoint.QueueType = EQueuePoint.FirstPoint
                    PointQueue.AddElement(XPoint)

                    XPoint = New clsQueuePoint
                    XPoint.Point = New clsPointXY(0.0, 0.0)
                    CopyPoint(xSectItemsBlue(xSectIndex).GetExtent2, XPoint.Point)
                    XPoint.Item = xSectItemsBlue(xSectIndex)
                    XPoint.QueueType = EQueuePoint.LastPoint
                    PointQueue.AddElement(XPoint)
                End If
            End If
        Next

        'start with the queue of points and pass through a vertical sweepline
        While PointQueue.NumElements > 0
            'Step 01
            CurrentLeaf = PointQueue.FirstElement

            If CurrentLeaf Is Nothing Then
                DataError = True
                Exit Sub
            Else
                CurrentLeafList = CurrentLeaf.Data
                PointQueue.RemoveElement(CurrentLeaf)

                'Step 02
                For Each CurrentPoint As clsQueuePoint In CurrentLeafList
                    If CurrentPoint.QueueType = EQueuePoint.FirstPoint Then
                        ' A starting red item is tested only against active blue items and is
                        ' added to the red table, so same-colour pairs never meet.
                        If CurrentPoint.Item.Color = ERedBlue.Red Then
                            ComputeIntersections(CurrentPoint.Item, ReportingCol, ReportingTree, BlueStatus, ReportColinear,
                                                 ReportOverlapEndpoints)
                            RedStatus.Add(CurrentPoint.Item.ItemNum, CurrentPoint.Item)
                        Else
                            ComputeIntersections(CurrentPoint.Item, ReportingCol, ReportingTree, RedStatus, ReportColinear,
                                                 ReportOverlapEndpoints)
                            BlueStatus.Add(CurrentPoint.Item.ItemNum, CurrentPoint.Item)
                        End If

                    End If
                Next


                'Now handle the X_Items which are ending at this CurrentEvent
                For Each CurrentEvent In CurrentLeafList
                    If CurrentEvent.QueueType = EQueuePoint.LastPoint Then
                        ' Removal uses the same colour test as the insert, so the key is looked up
                        ' in the table it was added to.
                        If CurrentEvent.Item.Color = ERedBlue.Red Then
                            RedStatus.Remove(CurrentEvent.Item.ItemNum)
                        Else
                            BlueStatus.Remove(CurrentEvent.Item.ItemNum)
                        End If
                    End If
                Next
            End If
        End While


        'now copy the arraylist to an array
        Intersections = CType(ReportingCol.ToArray(GetType(clsIntersection)), clsIntersection())

        'move the first entry to the end of the array
        If Intersections.Length > 0 Then
            ReDim Preserve Intersections(UBound(Intersections) + 1)
            Intersections(UBound(Intersections)) = Intersections(0)
            Intersections(0) = Nothing
        End If

        'now copy the points to the end of the Intersections array
        Counter = UBound(Intersections) + 1
        If Counter = 0 Then
            ReDim Intersections(0)
            Counter = 1
        End If

        ReDim Preserve Intersections(UBound(Intersections) + ReportingTree.NumElements)

        CurrentNode = ReportingTree.FirstElement
        Do While Not CurrentNode Is Nothing
            XEvent = New clsIntersection(0.0, 0.0)
            For Each DummyReport As clsQueueXEvent In CurrentNode.Data
                MergeEvents(XEvent, DummyReport.xEvent)
            Next


            If ReportOverlapEndpoints = False Then
                If EndPointsOnly(XEvent) = False Then
                    Intersections(Counter) = XEvent
                    Counter += 1
                End If
            Else
                Intersections(Counter) = XEvent
                Counter += 1
            End If
            CurrentNode = ReportingTree.NextElement(CurrentNode)
        Loop

        If ReportOverlapEndpoints = False Then
            ReDim Preserve Intersections(Counter - 1)
        End If
        NumEvents = UBound(Intersections)

        PointQueue.ClearTree()
        PointQueue = Nothing
        XPoint = Nothing
        CurrentLeaf = Nothing
        CurrentLeafList = Nothing
        RedStatus.Clear()
        RedStatus = Nothing
        BlueStatus.Clear()
        BlueStatus = Nothing
        ReportingTree.ClearTree()
        ReportingTree = Nothing
        CurrentNode = Nothing
        ReportingCol.Clear()
        ReportingCol = Nothing
        XEvent = Nothing


    End Sub 'FindRedBlueIntersections

    ''' <summary>
    ''' Tests CurrentItem against every item active in Status. Point events go to the reporting
    ''' tree. A Report1 of any other type (colinear lines or identical circles) goes to the colinear
    ''' list only when ReportColinear is set, otherwise it is dropped. Report2 is only ever a point
    ''' event.
    ''' </summary>
    Private Sub ComputeIntersections(ByVal CurrentItem As IGeometricObject, ByVal ReportingCol As ArrayList, _
                                        ByVal ReportingXSect As clsBinaryTree, ByVal Status As Hashtable, ByVal ReportColinear As Boolean, _
                                        ByVal ReportOverlapEndpoints As Boolean)

        Dim Report1 As clsQueueXEvent = Nothing
        Dim Report2 As clsQueueXEvent = Nothing
        ' Hashtable gives no defined enumeration order; nothing here should depend on the order
        ' pairs are tested in.
        Dim ListEnumerator As Collections.IDictionaryEnumerator = Status.GetEnumerator
        Dim ListElement As Collections.DictionaryEntry
        Dim xitem As IGeometricObject

        Do While ListEnumerator.MoveNext
            ListElement = CType(ListEnumerator.Current(), Collections.DictionaryEntry)
            xitem = CType(ListElement.Value, IGeometricObject)
            Intersect(xitem, CurrentItem, Report1, Report2)

            If Report1 IsNot Nothing Then
                'point intersections go to the reporting tree, colinear events to the colinear list
                If Report1.xEvent.Type = EIntersectionType.Intersection Then
                    ReportingXSect.AddElement(Report1)
                Else
                    If ReportColinear Then
                        ReportingCol.Add(Report1.xEvent)
                    End If
                End If

            End If

            If Report2 IsNot Nothing Then
                ReportingXSect.AddElement(Report2)
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Folds Event2 into Event1. Items are compared by ItemNum and Color from index 1. A repeated item keeps
    ''' its first intersection type and ORs in the tangential flag; new items are appended. X, Y and
    ''' Type end up as those of the last event merged.
    ''' </summary>
    Private Sub MergeEvents(ByVal Event1 As clsIntersection, ByVal Event2 As clsIntersection)

        'copy the X,Y and type (should all be the same) from Event2 to Event1
        Event1.X = Event2.X
        Event1.Y = Event2.Y
        Event1.Type = Event2.Type

        'see if the item in the Event2 Items is contained in Event1. In either case, append the xsect types
        'that of Event 2 to that of event 1
        Dim Event1Contains As Boolean

        Dim xtemp As IGeometricObject

        For i2 As Integer = 1 To UBound(Event2.Items)
            Event1Contains = False
            For i1 As Integer = 1 To UBound(Event1.Items)
                xtemp = CType(Event1.Items(i1), IGeometricObject)
                If Not xtemp Is Nothing Then
                    If xtemp.ItemNum = Event2.Items(i2).ItemNum And xtemp.Color = Event2.Items(i2).Color Then
                        'if item is already there then merge its tangential flag
                        Event1Contains = True
                        Event1.XSectTangential(i1) = Event2.XSectTangential(i2) Or Event1.XSectTangential(i1)
                        Exit For
                    End If
                End If
            Next
            If Not Event1Contains Then
                'if item is not in already then add item and xsect types to that of event1
                Event1.AddItem(Event2.Items(i2), Event2.XSectTypes(i2), Event2.XSectTangential(i2))
            End If
        Next

    End Sub

    Private Sub CopyPoint(ByVal Point1 As clsPointXY, ByVal Point2 As clsPointXY)
        Point2.X = Point1.X
        Point2.Y = Point1.Y
    End Sub

    ''' <summary>
    ''' Returns True only for a single crossing point, and writes xout and yout only then. Segments
    ''' whose ends meet within 0.00001 return False. With both ends meeting, Colinear is True. With
    ''' one end meeting, Colinear is False and DoIntersectLineLine reports nothing for the pair.
    ''' Parallel segments return False, with Colinear set when they lie on the same infinite line.
    ''' </summary>
    Private Function LineIntersectPts(ByVal Line1 As clsLine, ByVal Line2 As clsLine, ByRef xout As Double, _
ByRef yout As Double, ByRef Colinear As Boolean, Optional ByVal tol As Double = tolerance) As Boolean

        'Returns True Only if the segments intersect at a SINGLE point

        '   Line 1:   P(s) = P0 + s*(P1-P0)    (s = [0,1])
        '   Line 2:   P(t) = Q0 + t*(Q1-Q0)    (t = [0,1])

        Colinear = False

        Dim s, t, k As Double

        Dim ex As Double 'delta x (line1)
        Dim cx As Double 'delta x (line2, reversed)
        Dim dx As Double 'delta y (line1)
        Dim bx As Double 'delta y (line2, reversed)
        Dim ax As Double 'delta start x
        Dim ay As Double 'delta start y
        Dim den As Double 'the denominator

        Dim P0 As Double = Line1.Point1.X
        Dim P1 As Double = Line1.Point2.X
        Dim Q0 As Double = Line2.Point1.X
        Dim Q1 As Double = Line2.Point2.X
        Dim pY0 As Double = Line1.Point1.Y
        Dim pY1 As Double = Line1.Point2.Y
        Dim qY0 As Double = Line2.Point1.Y
        Dim qY1 As Double = Line2.Point2.Y

        LineIntersectPts = False 'initialize as no intersection

        'first check for connected end points
        Dim Con1 As Boolean = False
        Dim Con2 As Boolean = False
        ' This end-match tolerance is much wider than the module tolerance used elsewhere.
        Dim Tol1 As Double = 0.00001
        Con1 = samePt(P0, pY0, Q0, qY0, Tol1)
        If Con1 = False Then Con1 = samePt(P0, pY0, Q1, qY1, Tol1)
        Con2 = samePt(P1, pY1, Q0, qY0, Tol1)
        If Con2 = False Then Con2 = samePt(P1, pY1, Q1, qY1, Tol1)
        If Con1 = True And Con2 = True Then
            Colinear = True
            Exit Function
        Else
            If Con1 = True Or Con2 = True Then
                Exit Function
            End If
        End If

        ex = P1 - P0
        cx = Q0 - Q1
        dx = pY1 - pY0
        bx = qY0 - qY1

        ax = P0 - Q0             '// the delta start_x
        ay = pY0 - qY0             '// the delta start_y

        s = bx * ax - cx * ay
        den = dx * cx - ex * bx
        If den = 0 Then             '//  Lines are parallel.
            If cx = 0 Then         '//  Lines are vertical.
                If P0 = Q0 Then
                    Colinear = True             '//  All values are colinear for vertical lines.
                Else
                    Colinear = False
                End If
            Else
                If (qY1 - pY0) - (bx / cx) * (Q1 - P0) = 0 Then
                    Colinear = True
                Else
                    Colinear = False
                End If
            End If
        Else
            If den > 0 Then
                ' tol is applied to the unscaled numerator, so its effect on the parameter is tol
                ' / |den|.
                If s < -tol Or s > den + tol Then Exit Function
            Else
                If s > tol Or s < den - tol Then Exit Function
            End If
            t = ex * ay - dx * ax
            If den > 0 Then
                If t < -tol Or t > den + tol Then Exit Function
            Else
                If t > tol Or t < den - tol Then Exit Function
            End If
            'calculate the intersection point in terms of x and y
            k = s * ex
            xout = P0 + k / den
            k = s * dx
            yout = pY0 + k / den
            LineIntersectPts = True
        End If

    End Function

    ''' <summary>
    ''' Compares the point with each end, per axis, within tolerance. Point1 is tested first, so on
    ''' a zero-length line a match reports StartingPoint.
    ''' </summary>
    Private Function FindLinexType(ByVal Line As clsLine, ByVal X As Double, ByVal Y As Double) As EItemIntersection

        '<Snippet9>
        'Gets the intersection type of a point on a line: the start point, the end point
        'or a plain intersection
        Dim xSectType As EItemIntersection
        xSectType = EItemIntersection.Intersection

        If Math.Abs(Line.Point1.X - X) < tolerance And Math.Abs(Line.Point1.Y - Y) < tolerance Then
            xSectType = EItemIntersection.StartingPoint
        ElseIf Math.Abs(Line.Point2.X - X) < tolerance And Math.Abs(Line.Point2.Y - Y) < tolerance Then
            xSectType = EItemIntersection.FinishingPoint
        End If

        Return xSectType
        '</Snippet9>

    End Function

    ''' <summary>
    ''' True when no item in the event has type Intersection, so every item meets there at its own
    ''' start or finish point or as Other. An empty XSectTypes also gives True.
    ''' </summary>
    Private Function EndPointsOnly(ByVal xEvent As clsIntersection) As Boolean


        '<Snippet30>
        'check for the xsect of nothing but start and end points of different items

        'Return false if there is any item with the event that is not defined only by start and end points
        Dim xType As EItemIntersection
        EndPointsOnly = False
        For Each xType In xEvent.XSectTypes
            If xType = EItemIntersection.Intersection Then
                Exit Function
            End If
        Next
        EndPointsOnly = True
        '</Snippet30>

    End Function

    ''' <summary>
    ''' Maps an angle in radians to [0, 2Pi). Example: -Pi/2 gives Floor(-0.25) = -1, so the result
    ''' is 3Pi/2; 7 gives 7 - 2Pi, about 0.717.
    ''' </summary>
    Public Function SmallerThan2Pi(ByVal value As Double) As Double
        Dim counter As Double
        counter = value / 2 / Pi
        counter = Math.Floor(counter)
        Return value - (counter * 2 * Pi)
    End Function

    ''' <summary>
    ''' Pairs are put into the fixed order arc, circle, line before dispatch, so each pair routine
    ''' handles both argument orders. Both reports stay Nothing when the boxes do not overlap or a
    ''' type is not listed. Line pairs only ever fill Report1.
    ''' </summary>
    Private Sub Intersect(ByVal Item1 As IGeometricObject, ByVal Item2 As IGeometricObject, ByRef Report1 As clsQueueXEvent, ByRef Report2 As clsQueueXEvent)

        Report1 = Nothing
        Report2 = Nothing
        'check for bounding box overlap first
        If Not BoundingBoxOverlap(Item1, Item2) Then Exit Sub

        '<Snippet5>
        Select Case Item1.ObjectType
            Case EGeomObjectType.Arc
                Select Case Item2.ObjectType
                    Case EGeomObjectType.Arc
                        DoIntersectArcArc(CType(Item1, clsArc), CType(Item2, clsArc), Report1, Report2)
                    Case EGeomObjectType.Circle
                        DoIntersectArcCircle(CType(Item1, clsArc), CType(Item2, clsCircle), Report1, Report2)
                    Case EGeomObjectType.Line
                        DoIntersectArcLine(CType(Item1, clsArc), CType(Item2, clsLine), Report1, Report2)
                End Select
            Case EGeomObjectType.Circle
                Select Case Item2.ObjectType
                    Case EGeomObjectType.Arc
                        DoIntersectArcCircle(CType(Item2, clsArc), CType(Item1, clsCircle), Report1, Report2)
                    Case EGeomObjectType.Circle
                        DoIntersectCircleCircle(CType(Item1, clsCircle), CType(Item2, clsCircle), Report1, Report2)
                    Case EGeomObjectType.Line
                        DoIntersectCircleLine(CType(Item1, clsCircle), CType(Item2, clsLine), Report1, Report2)
                End Select
            Case EGeomObjectType.Line
                Select Case Item2.ObjectType
                    Case EGeomObjectType.Arc
                        DoIntersectArcLine(CType(Item2, clsArc), CType(Item1, clsLine), Report1, Report2)
                    Case EGeomObjectType.Circle
                        DoIntersectCircleLine(CType(Item2, clsCircle), CType(Item1, clsLine), Report1, Report2)
                    Case EGeomObjectType.Line
                        DoIntersectLineLine(CType(Item1, clsLine), CType(Item2, clsLine), Report1)
                End Select
        End Select
        '</Snippet5>


    End Sub

    ''' <summary>
    ''' Treats the two extents of each item as opposite corners of its box, in either order, so each
    ''' axis branch covers ascending and descending pairs. Boxes that touch within tolerance count
    ''' as overlapping.
    ''' </summary>
    Private Function BoundingBoxOverlap(ByVal Item1 As IGeometricObject, _
                                ByVal Item2 As IGeometricObject) As Boolean

        Dim P1minX As clsPointXY = Item1.GetExtent1()
        Dim P1maxX As clsPointXY = Item1.GetExtent2()
        Dim P2minX As clsPointXY = Item2.GetExtent1()
        Dim P2maxX As clsPointXY = Item2.GetExtent2()

        'Return True Only if the bounding boxes overlap

        BoundingBoxOverlap = False 'initialize as false
        If P1minX.X < P1maxX.X Then                             'for the X values
            If P2minX.X < P2maxX.X Then
                If P2maxX.X < P1minX.X - tolerance Then Exit Function   '1st check
                If P2minX.X > P1maxX.X + tolerance Then Exit Function   '2nd check
            Else
                If P2minX.X < P1minX.X - tolerance Then Exit Function
                If P2maxX.X > P1maxX.X + tolerance Then Exit Function
            End If
        Else
            If P2minX.X < P2maxX.X Then
                If P2maxX.X < P1maxX.X - tolerance Then Exit Function
                If P2minX.X > P1minX.X + tolerance Then Exit Function
            Else
                If P2minX.X < P1maxX.X - tolerance Then Exit Function
                If P2maxX.X > P1minX.X + tolerance Then Exit Function
            End If
        End If

        'if the two x-values overlap then check for the y-values
        If P1minX.Y < P1maxX.Y Then                     'for the Y values
            If P2minX.Y < P2maxX.Y Then
                If P2maxX.Y < P1minX.Y - tolerance Then Exit Function   '1st Check
                If P2minX.Y > P1maxX.Y + tolerance Then Exit Function   '2nd check
            Else

                If P2minX.Y < P1minX.Y - tolerance Then Exit Function   '1st check
                If P2maxX.Y > P1maxX.Y + tolerance Then Exit Function   '2nd check
            End If
        Else

            If P2minX.Y < P2maxX.Y Then
                If P2maxX.Y < P1maxX.Y - tolerance Then Exit Function   '1st check
                If P2minX.Y > P1minX.Y + tolerance Then Exit Function   '2nd check
            Else
                If P2minX.Y < P1maxX.Y - tolerance Then Exit Function   '1st check
                If P2maxX.Y > P1minX.Y + tolerance Then Exit Function   '2nd check
            End If
        End If
        BoundingBoxOverlap = True

    End Function

    Private Sub DoIntersectLineLine(ByVal Line1 As clsLine, ByVal Line2 As clsLine, ByRef Report As clsQueueXEvent)

        '<Snippet2>
        'Intersect two lines and return null if they do not intersect OR for an intersection event

        Dim xout, yout As Double
        Dim Colin As Boolean

        If LineIntersectPts(Line1, Line2, xout, yout, Colin, tolerance) = True Then
            Report = New clsQueueXEvent
            Report.xEvent = New clsIntersection(xout, yout)
            Report.xEvent.Type = EIntersectionType.Intersection

            Report.xEvent.AddItem(Line1, FindLinexType(Line1, xout, yout), False)
            Report.xEvent.AddItem(Line2, FindLinexType(Line2, xout, yout), False)

        Else
            ' Lines do not intersect at a single point
            If Colin = True Then
                ' if the lines meet end to end the common end point is reported as an intersection,
                ' otherwise the lines are reported as colinear
                If (Math.Abs(Line1.Point1.X - Line2.Point2.X) < tolerance And Math.Abs(Line1.Point1.Y - Line2.Point2.Y) < tolerance) Or _
                    (Math.Abs(Line1.Point2.X - Line2.Point1.X) < tolerance And Math.Abs(Line1.Point2.Y - Line2.Point1.Y) < tolerance) Then
                    If (Math.Abs(Line1.Point1.X - Line2.Point2.X) < tolerance And Math.Abs(Line1.Point1.Y - Line2.Point2.Y) < tolerance) Then
                        xout = Line1.Point1.X
                        yout = Line1.Point1.Y
                    Else
                        xout = Line1.Point2.X
                        yout = Line1.Point2.Y
                    End If
                    Report = New clsQueueXEvent
                    Report.xEvent = New clsIntersection(xout, yout)
                    Report.xEvent.Type = EIntersectionType.Intersection

                    Report.xEvent.AddItem(Line1, FindLinexType(Line1, xout, yout), False)
                    Report.xEvent.AddItem(Line2, FindLinexType(Line2, xout, yout), False)
                Else
                    Report = New clsQueueXEvent
                    ' LineIntersectPts did not set X and Y here, so a colinear line event carries
                    ' (0,0) and identifies the pair only by its items.
                    Report.xEvent = New clsIntersection(xout, yout)
                    Report.xEvent.Type = EIntersectionType.Collinear
                    Report.xEvent.AddItem(Line1, EItemIntersection.Other, False)
                    Report.xEvent.AddItem(Line2, EItemIntersection.Other, False)
                End If
            End If
        End If
        '</Snippet2>

    End Sub

    Private Sub DoIntersectCircleLine(ByVal Circle As clsCircle, ByVal Line As clsLine, ByRef Report1 As clsQueueXEvent, ByRef Report2 As clsQueueXEvent)

        'return the intersection with the Circle if there is one - otherwise return nothing
        Dim radius As Double
        radius = Circle.Radius

        '<Snippet3>
        ' Find the points of intersection of the line
        ' between two points P1 and P2 with an ARC or Circle
        Dim pt1 As clsPointXY = New clsPointXY(0, 0)
        Dim pt2 As clsPointXY = New clsPointXY(0, 0)
        pt1.X = Line.Point1.X - Circle.Centre.X
        pt1.Y = Line.Point1.Y - Circle.Centre.Y
        pt2.X = Line.Point2.X - Circle.Centre.X
        pt2.Y = Line.Point2.Y - Circle.Centre.Y

        Dim dx, dy As Double
        dx = pt2.X - pt1.X
        dy = pt2.Y - pt1.Y

        Dim LineLength As Double
        LineLength = Math.Sqrt(dx ^ 2 + dy ^ 2)

        Dim det As Double
        ' det is the cross product of the two translated end points. det / LineLength is the
        ' distance from the centre to the infinite line through the segment.
        det = pt1.X * pt2.Y - pt2.X * pt1.Y
        Dim MinDist As Double
        MinDist = Math.Abs(det / LineLength)

        If MinDist > radius + tolerance Then Exit Sub
        Dim Tangential As Boolean

        If radius - tolerance < MinDist And MinDist < radius + tolerance Then
            Tangential = True
        End If
        ' Within tolerance outside the circle, the radius is widened so the square root below is
        ' not taken of a negative number. The point is then reported as tangential.
        If MinDist > radius Then radius += tolerance

        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        Dim denominator As Double, sqr As Double
        denominator = LineLength ^ 2

        Dim Quantity1 As Double, Quantity2 As Double

        Quantity1 = det * dy / denominator
        Quantity2 = -det * dx / denominator

        ' Example: centre (0,0), radius 1, line (-2,0)-(2,0): dx = 4, dy = 0, det = 0, sqr = 4 /
        ' 16 = 0.25, giving x = 1 and x = -1 with y = 0.
        sqr = Math.Sqrt(radius ^ 2 * denominator - det ^ 2) / denominator
        ' sgn returns 1 for 0, so a horizontal line (dy = 0) still yields two different x values;
        ' a sign of 0 would put both roots on the centre.
        x1 = Quantity1 + sgn(dy) * dx * (sqr) + Circle.Centre.X
        x2 = Quantity1 - sgn(dy) * dx * (sqr) + Circle.Centre.X
        y1 = Quantity2 + Math.Abs(dy) * (sqr) + Circle.Centre.Y
        y2 = Quantity2 - Math.Abs(dy) * (sqr) + Circle.Centre.Y
        pt1.X = x1
        pt1.Y = y1
        pt2.X = x2
        pt2.Y = y2

        ' Both points lie on the infinite line, so being inside the segment's box (within
        ' tolerance) means being on the segment.
        If PointInLineBox(Line, pt1) = True Then
            Report1 = New clsQueueXEvent
            Report1.xEvent = New clsIntersection(x1, y1)
            ' The circle is added first and the line second. CheckArcIntersection relies on this
            ' order to overwrite item 1 when the circle is an arc.
            Report1.xEvent.AddItem(CType(Circle, IGeometricObject), EItemIntersection.Intersection, Tangential)
            Report1.xEvent.AddItem(CType(Line, IGeometricObject), FindLinexType(Line, x1, y1), Tangential)
            Report1.xEvent.Type = EIntersectionType.Intersection
        End If

        ' A tangential touch gives one point, so Report2 stays Nothing.
        If Tangential = False Then
            If PointInLineBox(Line, pt2) = True Then
                Report2 = New clsQueueXEvent
                Report2.xEvent = New clsIntersection(x2, y2)
                Report2.xEvent.AddItem(CType(Circle, IGeometricObject), EItemIntersection.Intersection, False)
                Report2.xEvent.AddItem(CType(Line, IGeometricObject), FindLinexType(Line, x2, y2), False)
                Report2.xEvent.Type = EIntersectionType.Intersection
            End If
            '</Snippet3>
        End If

    End Sub


    Private Function PointInLineBox(ByVal Line As clsLine, ByVal Point As clsPointXY) As Boolean

        'Return True Only if the point lies within the bounding box of the line

        PointInLineBox = False 'initialize as false
        If Line.Point1.X < Line.Point2.X Then                             'for the X values
            If Point.X < Line.Point1.X - tolerance Then Exit Function   '1st check
            If Point.X > Line.Point2.X + tolerance Then Exit Function   '2nd check
        Else
            If Point.X < Line.Point2.X - tolerance Then Exit Function
            If Point.X > Line.Point1.X + tolerance Then Exit Function
        End If

        If Line.Point1.Y < Line.Point2.Y Then                     'for the Y values
            If Point.Y < Line.Point1.Y - tolerance Then Exit Function   '1st Check
            If Point.Y > Line.Point2.Y + tolerance Then Exit Function   '2nd check
        Else

            If Point.Y < Line.Point2.Y - tolerance Then Exit Function   '1st check
            If Point.Y > Line.Point1.Y + tolerance Then Exit Function   '2nd check
        End If

        PointInLineBox = True

    End Function

    ''' <summary>
    ''' Returns 1 for zero, unlike Math.Sign.
    ''' </summary>
    Private Function sgn(ByVal x As Double) As Double

        sgn = 1
        If x < 0 Then sgn = -1

    End Function

    ''' <summary>
    ''' The arc is intersected as its full circle, then points outside its angles are dropped.
    ''' </summary>
    Private Sub DoIntersectArcLine(ByVal Arc As clsArc, ByVal Line As clsLine, ByRef Report1 As clsQueueXEvent, ByRef Report2 As clsQueueXEvent)

        DoIntersectCircleLine(CType(Arc, clsCircle), Line, Report1, Report2)
        CheckArcIntersection(Arc, Report1)
        CheckArcIntersection(Arc, Report2)

    End Sub

    ''' <summary>
    ''' Index is the arc's position in the event's items, matching the AddItem order in the calling
    ''' routine. A point outside the arc's angles sets Report to Nothing, and later calls on the
    ''' same Report then return at once.
    ''' </summary>
    Private Sub CheckArcIntersection(ByVal Arc As clsArc, ByRef Report As clsQueueXEvent, Optional ByVal Index As Integer = 1)

        '<Snippet4>
        'internal Arc function to check if an intersection is within the start and end angles of an Arc
        'If not, the Report is changed to nothing

        'subroutine is also used for arc to arc intersections checking
        If Report Is Nothing Then Exit Sub

        Dim px, py As Double
        px = Report.xEvent.X
        py = Report.xEvent.Y

        Dim ErrorTolerance As Double
        Dim Bearing As Double
        ' The y difference is taken as centre minus point. StartAngle and EndAngle must be
        ' measured in this same sense.
        Bearing = GetBearing(px - Arc.Centre.X, -py + Arc.Centre.Y)
        ' Turns the distance tolerance into an angle, since arc length = radius x angle.
        ErrorTolerance = tolerance / Arc.Radius

        'this part includes the startangle and the end angle of the Arc
        If AngleInArc(Arc, Bearing, ErrorTolerance) = False Then
            Report = Nothing
            Exit Sub           'exit if the point is outside the start or end angle of the Arc
        End If

        Dim stP As clsPointXY = New clsPointXY(0, 0)
        Dim enP As clsPointXY = New clsPointXY(0, 0)
        stP.X = Arc.GetStartX
        stP.Y = Arc.GetStartY
        enP.X = Arc.GetEndX
        enP.Y = Arc.GetEndY

        ' The chord from start to end is used only so FindLinexType can match the point against
        ' the arc's end points.
        Dim tLine As clsLine = New clsLine(stP, enP)
        Report.xEvent.XSectTypes(Index) = FindLinexType(tLine, Report.xEvent.X, Report.xEvent.Y)
        '</Snippet4>

    End Sub

    ''' <summary>
    ''' Angles are expected in [0, 2Pi), as GetBearing returns. When StartAngle &gt;= EndAngle the
    ''' arc passes through zero, and only angles strictly between EndAngle and StartAngle are
    ''' outside. Example: with Start 5.5 and End 0.5, 0.2 is inside and 3 is outside. Equal start
    ''' and end angles accept every angle.
    ''' </summary>
    Private Function AngleInArc(ByVal Arc As clsArc, ByVal Angle As Double, ByVal AngleTol As Double) As Boolean

        'Angle is in radians
        If Arc.StartAngle < Arc.EndAngle Then       'the arc does not pass over the zero angle
            If Angle > Arc.StartAngle - AngleTol And Angle < Arc.EndAngle + AngleTol Then
                Return True
            Else
                Return False
            End If
        Else
            If Angle > Arc.EndAngle + AngleTol And Angle < Arc.StartAngle - AngleTol Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns [0, 2Pi). Axis points are handled without Atan2 so they land exactly on 0, Pi/2, Pi
    ''' or 3Pi/2; the origin returns 0.
    ''' </summary>
    Private Function GetBearing(ByVal X As Double, ByVal Y As Double) As Double

        'return the angle of the point in radians
        If X = 0 And Y = 0 Then         'if X and Y are both zero return zero
            Return 0.0
        ElseIf X = 0 Then            'if X = 0 then return pi / 2 or 3 * pi / 2 depending on sign on Y-axis
            If Y > 0 Then 'Pi / 2
                Return Pi / 2
            Else '3 * Pi / 2
                Return (3.0 * Pi / 2.0)
            End If
        Else
            If Y = 0 Then ' zero or Pi depending on sign of X
                If X > 0 Then 'zero
                    Return 0.0
                Else 'Pi
                    Return Pi
                End If
            Else
                ' Atan2 returns values in (-Pi, Pi]; negative results are moved up by 2Pi.
                Return SmallerThan2Pi(Math.Atan2(Y, X))
            End If
        End If

    End Function

    ''' <summary>
    ''' Identical circles give one Collinear event at the centre. Disjoint or nested circles give
    ''' nothing. A tangent gives one event flagged tangential, otherwise two events. Item 1 is
    ''' Circle1 and item 2 is Circle2.
    ''' </summary>
    Private Sub DoIntersectCircleCircle(ByVal Circle1 As clsCircle, ByVal Circle2 As clsCircle, ByRef Report1 As clsQueueXEvent, ByRef Report2 As clsQueueXEvent)

        '<Snippet6>
        'Compute the points of intersection between the boundaries of 2 circles

        Dim radius1 As Double = Circle1.Radius
        Dim radius2 As Double = Circle2.Radius

        'check for identical circles
        If Math.Abs(radius1 - radius2) < tolerance Then
            'check if both circles have the same center - implies circles are infact identical
            If Math.Abs(Circle1.Centre.X - Circle2.Centre.X) < tolerance And Math.Abs(Circle1.Centre.Y - Circle2.Centre.Y) < tolerance Then
                '    //identical circles
                Report1 = New clsQueueXEvent
                Report1.xEvent = New clsIntersection(Circle1.Centre.X, Circle1.Centre.Y)
                Report1.xEvent.AddItem(CType(Circle1, IGeometricObject), EItemIntersection.Other, False)
                Report1.xEvent.AddItem(CType(Circle2, IGeometricObject), EItemIntersection.Other, False)
                Report1.xEvent.Type = EIntersectionType.Collinear
                Exit Sub
            End If
        End If

        'd is the distance between the centers
        Dim d As Double = Math.Sqrt((Circle1.Centre.X - Circle2.Centre.X) ^ 2 + (Circle1.Centre.Y - Circle2.Centre.Y) ^ 2)

        'check for disjoint circles tangents or intersections
        If d > radius1 + radius2 + tolerance Then
            Exit Sub
        End If
        If d + radius1 + tolerance < radius2 Then
            Exit Sub
        End If
        If d + radius2 + tolerance < radius1 Then
            Exit Sub
        End If

        Dim x, y As Double
        Dim Tangential As Boolean

        'if circle 1 is tangent on the outside of circle 2.
        If d < radius1 + radius2 + tolerance And d > radius1 + radius2 - tolerance Then
            x = Circle1.Centre.X + (Circle2.Centre.X - Circle1.Centre.X) * radius1 / d
            y = Circle1.Centre.Y + (Circle2.Centre.Y - Circle1.Centre.Y) * radius1 / d
            Tangential = True
        End If
        'if circle 1 is tangent inside of circle 2.
        If d + radius1 > radius2 - tolerance And d + radius1 < radius2 + tolerance Then
            x = Circle2.Centre.X + (Circle1.Centre.X - Circle2.Centre.X) * radius2 / d
            y = Circle2.Centre.Y + (Circle1.Centre.Y - Circle2.Centre.Y) * radius2 / d
            Tangential = True
        End If

        'if circle 2 is tangent inside of circle 1.
        If d + radius2 > radius1 - tolerance And d + radius2 < radius1 + tolerance Then
            x = Circle1.Centre.X + (Circle2.Centre.X - Circle1.Centre.X) * radius1 / d
            y = Circle1.Centre.Y + (Circle2.Centre.Y - Circle1.Centre.Y) * radius1 / d
            Tangential = True
        End If

        If Tangential Then
            Report1 = New clsQueueXEvent
            Report1.xEvent = New clsIntersection(x, y)
            Report1.xEvent.AddItem(CType(Circle1, IGeometricObject), EItemIntersection.Intersection, True)
            Report1.xEvent.AddItem(CType(Circle2, IGeometricObject), EItemIntersection.Intersection, True)
            Report1.xEvent.Type = EIntersectionType.Intersection
        Else
            'circles have two distinct intersections
            'work relative to the centre of circle 1
            Dim CentreDX As Double = Circle2.Centre.X - Circle1.Centre.X
            Dim CentreDY As Double = Circle2.Centre.Y - Circle1.Centre.Y
            Dim CentreDistSq As Double = CentreDX ^ 2 + CentreDY ^ 2
            ' Example: centres (0,0) and (1,0), both radius 1: RadTerm = 1, RootTerm = Sqrt(3), y
            ' = Sqrt(3)/2. x = 1 + 0.5 fails the circle 1 test, so x = 1 - 0.5 = 0.5. The second
            ' point is (0.5, -Sqrt(3)/2).
            Dim RadTerm As Double = radius1 ^ 2 - radius2 ^ 2 + CentreDistSq
            Dim RootTerm As Double = Math.Sqrt(4 * (radius1 ^ 2) * (radius2 ^ 2) - (CentreDistSq - radius1 ^ 2 - radius2 ^ 2) ^ 2)
            y = (CentreDY * RadTerm + CentreDX * RootTerm) / 2 / CentreDistSq
            'find x from the equation of circle 2
            x = CentreDX + Math.Sqrt(radius2 ^ 2 - (y - CentreDY) ^ 2)
            'if the x,y pair does not lie on circle 1 then use the other root for x
            If Not (Math.Abs(x ^ 2 + y ^ 2 - radius1 ^ 2) < 1.0E-10) Then
                x = CentreDX - Math.Sqrt(radius2 ^ 2 - (y - CentreDY) ^ 2)
            End If
            'format x and y to the actual coordinates of Circle 1
            x += Circle1.Centre.X
            y += Circle1.Centre.Y
            Report1 = New clsQueueXEvent
            Report1.xEvent = New clsIntersection(x, y)
            Report1.xEvent.AddItem(CType(Circle1, IGeometricObject), EItemIntersection.Intersection, False)
            Report1.xEvent.AddItem(CType(Circle2, IGeometricObject), EItemIntersection.Intersection, False)
            Report1.xEvent.Type = EIntersectionType.Intersection
            'calculate the second intersection in the same way
            y = (CentreDY * RadTerm - CentreDX * RootTerm) / 2 / CentreDistSq
            x = CentreDX + Math.Sqrt(radius2 ^ 2 - (y - CentreDY) ^ 2)
            'use the other root for x if the point is not on circle 1 or repeats the first intersection
            If Not (Math.Abs(x ^ 2 + y ^ 2 - radius1 ^ 2) < 1.0E-10) Or _
               (Math.Abs(x - Report1.xEvent.X + Circle1.Centre.X) < tolerance And Math.Abs(y - Report1.xEvent.Y + Circle1.Centre.Y) < tolerance) Then
                x = CentreDX - Math.Sqrt(radius2 ^ 2 - (y - CentreDY) ^ 2)
            End If
            x += Circle1.Centre.X
            y += Circle1.Centre.Y
            Report2 = New clsQueueXEvent
            Report2.xEvent = New clsIntersection(x, y)
            Report2.xEvent.AddItem(CType(Circle1, IGeometricObject), EItemIntersection.Intersection, False)
            Report2.xEvent.AddItem(CType(Circle2, IGeometricObject), EItemIntersection.Intersection, False)
            Report2.xEvent.Type = EIntersectionType.Intersection
        End If
        '</Snippet6>

    End Sub

    ''' <summary>
    ''' Works on the full circle first. A Collinear result (the same circle) is kept as is, because
    ''' a circle covers every angle of the arc. The arc is item 1, so the default Index of 1 fits.
    ''' </summary>
    Private Sub DoIntersectArcCircle(ByVal Arc As clsArc, ByVal Circle As clsCircle, ByRef Report1 As clsQueueXEvent, ByRef Report2 As clsQueueXEvent)

        DoIntersectCircleCircle(CType(Arc, clsCircle), Circle, Report1, Report2)
        If Report1 Is Nothing Then Exit Sub
        If Report1.xEvent.Type = EIntersectionType.Collinear Then
            ' do nothing
        Else
            CheckArcIntersection(Arc, Report1)
        End If
        If Not Report2 Is Nothing Then CheckArcIntersection(Arc, Report2)

    End Sub

    ''' <summary>
    ''' Same-circle arcs are kept only if an end angle of either arc lies inside the other, meaning
    ''' they share part of their range. Arc1's radius sets the angle tolerance for both, since the
    ''' circles matched within tolerance.
    ''' </summary>
    Private Sub DoIntersectArcArc(ByVal Arc1 As clsArc, ByVal Arc2 As clsArc, ByRef Report1 As clsQueueXEvent, ByRef Report2 As clsQueueXEvent)

        DoIntersectCircleCircle(CType(Arc1, clsCircle), CType(Arc2, clsCircle), Report1, Report2)
        If Report1 Is Nothing Then Exit Sub
        If Report1.xEvent.Type = EIntersectionType.Collinear Then
            Dim ErrorTolerance As Double = tolerance / Arc1.Radius
            If AngleInArc(Arc1, Arc2.StartAngle, ErrorTolerance) = True Or AngleInArc(Arc1, Arc2.EndAngle, ErrorTolerance) = True Or AngleInArc(Arc2, Arc1.StartAngle, ErrorTolerance) = True Or AngleInArc(Arc2, Arc1.EndAngle, ErrorTolerance) = True Then
                'do nothing
            Else
                Report1 = Nothing
            End If
        Else
            CheckArcIntersection(Arc1, Report1, 1)
            ' If the Arc1 check already cleared Report1, this call returns at once.
            CheckArcIntersection(Arc2, Report1, 2)
        End If
        If Not Report2 Is Nothing Then
            CheckArcIntersection(Arc1, Report2, 1)
            CheckArcIntersection(Arc2, Report2, 2)
        End If

    End Sub

    ''' <summary>
    ''' Per-axis test, so the accepted region is a square of half-width smallNum; points exactly
    ''' smallNum apart count as different.
    ''' </summary>
    Public Function samePt(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal smallNum As Double) As Boolean

        'purpose: checks for 2 points being the same within the limits of smallNum
        'input: x1,y1 (1st point) and x2,y2 (2nd point)
        'output: true (points are same), false (not same)
        If Math.Abs(x1 - x2) < smallNum Then
            If Math.Abs(y1 - y2) < smallNum Then
                samePt = True
                Exit Function
            End If
        End If
        samePt = False
        Exit Function

    End Function

End Module

''' <summary>
''' Holds intersection points, each tagged with a triangle number, an unordered point-number pair
''' and the squared distance to a reference point. clsTriLineInter0 is one such point and sorts by
''' that distance. clsTriLineInter1 buffers candidates in tempList through addLastPt, then sortList
''' moves the nearest and farthest into interPoints and drops the buffer. After that, the query
''' methods read only interPoints. clsRoadTrimItem is a plain record of profile numbers and a
''' chainage range.
''' </summary>
Public Class clsTriLineInter0
    Implements IComparable

    Public triNum As Integer

    ''' <summary>
    ''' pt1 always holds the smaller point number because the constructor swaps the two when needed,
    ''' so a pair matches whatever order it was given in.
    ''' </summary>
    Public pt1 As Integer
    Public pt2 As Integer
    Public x As Double
    Public y As Double
    Public z As Double
    ''' <summary>
    ''' Squared planar distance from (x,y) to the constructor's (_x1,_y1), with no square root
    ''' taken; dx=3 and dy=4 store 25. Ordering is the same as for true distances.
    ''' </summary>
    Public distance As Double
    Public isVisible As Boolean
    Public side As Integer

    Public cutCode As String
    ''' <summary>
    ''' Seven right-aligned columns of 12 characters: the three integers, then distance, x, y and z
    ''' passed through myUtility.fPbFormat with width 12 and 4 as its last argument.
    ''' </summary>
    Public Function makestring() As String

        Dim sb As New System.Text.StringBuilder
        sb.Append(triNum.ToString.PadLeft(12))
        sb.Append(pt1.ToString.PadLeft(12))
        sb.Append(pt2.ToString.PadLeft(12))
        sb.Append(myUtility.fPbFormat(distance, 12, 4))
        sb.Append(myUtility.fPbFormat(x, 12, 4))
        sb.Append(myUtility.fPbFormat(y, 12, 4))
        sb.Append(myUtility.fPbFormat(z, 12, 4))
        Return sb.ToString

    End Function
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim other As clsTriLineInter0

        ' A Nothing argument makes this instance compare as smaller, so Nothing sorts after every
        ' point.
        If (obj Is Nothing) Then Return -1
        other = CType(obj, clsTriLineInter0)
        If (distance < other.distance) Then
            Return -1
        ElseIf (distance = other.distance) Then
            Return 0
        Else
            Return 1
        End If

    End Function
    Public Sub New(_triNum As Integer, _pt1 As Integer, _pt2 As Integer, _x As Double, _y As Double, _z As Double, _x1 As Double, _y1 As Double, visibleFlag As Boolean, addCode As String)
        triNum = _triNum
        isVisible = visibleFlag
        If _pt1 < _pt2 Then
            pt1 = _pt1
            pt2 = _pt2
        Else
            pt1 = _pt2
            pt2 = _pt1
        End If
        x = _x
        y = _y
        z = _z

        Dim dx As Double = _x1 - x
        Dim dy As Double = _y1 - y
        distance = dx * dx + dy * dy

        cutCode = addCode

    End Sub
End Class
Public Class clsTriLineInter1
    Public tempList As New List(Of clsTriLineInter0)

    Public interPoints As New List(Of clsTriLineInter0)


    ''' <summary>
    ''' Reads the last entry directly, so interPoints must not be empty.
    ''' </summary>
    Public Function LastPoint() As clsTriLineInter0
        Dim end1 As Integer = interPoints.Count - 1
        Return interPoints(end1)
    End Function
    ''' <summary>
    ''' Normalises the pair as the constructor does, so (7,3) finds an entry stored as (3,7).
    ''' Entries whose side is 0 never match. On a hit, the ByRef outputs receive that entry's
    ''' coordinates and True is returned; on a miss they are left untouched.
    ''' </summary>
    Public Function searchInterList(_pt1 As Integer, _pt2 As Integer, ByRef xv As Double, ByRef yv As Double, ByRef zv As Double) As Boolean

        Dim pt1, pt2 As Integer
        If _pt1 < _pt2 Then
            pt1 = _pt1
            pt2 = _pt2
        Else
            pt1 = _pt2
            pt2 = _pt1
        End If
        For i As Integer = 0 To interPoints.Count - 1

            With interPoints(i)
                If .side = 0 Then Continue For

                If pt1 = .pt1 And pt2 = .pt2 Then
                    xv = .x
                    yv = .y
                    zv = .z
                    Return True
                End If

            End With
        Next
        Return False
    End Function
    ''' <summary>
    ''' Takes the interPoint with the largest squared distance (the first one on ties, because the
    ''' test is strict) and passes its x,y, the bearing and 0.0001 to myUtility.sPBBandD, which
    ''' fills the ByRef test point.
    ''' </summary>
    Public Sub computePt(bearing As Double, ByRef testptx As Double, ByRef testpty As Double)

        Dim maxDist As Double = -1

        Dim farpt As clsTriLineInter0 = Nothing
        For Each pt As clsTriLineInter0 In interPoints

            If pt.distance > maxDist Then
                maxDist = pt.distance
                farpt = pt
            End If

        Next
        myUtility.sPBBandD(farpt.x, farpt.y, bearing, 0.0001, testptx, testpty)

    End Sub
    ''' <summary>
    ''' Needs at least one point already in tempList. A point within 0.0005 of the last buffered
    ''' point in both x and y is dropped as a repeat.
    ''' </summary>
    Public Sub addLastPt(lastPt As clsTriLineInter0)
        Dim l As Integer = tempList.Count - 1

        If Math.Abs(lastPt.x - tempList(l).x) < 0.0005 Then
            If Math.Abs(lastPt.y - tempList(l).y) < 0.0005 Then Exit Sub
        End If

        tempList.Add(lastPt)
    End Sub
    ''' <summary>
    ''' Planar distance from (x2,y2) to the last buffered point; returns 0 while the buffer holds
    ''' one point or fewer.
    ''' </summary>
    Public Function lineLengthToEnd(x2 As Double, y2 As Double) As Double

        If tempList.Count <= 1 Then Return 0
        Dim l As Integer = tempList.Count - 1
        Dim dis As Double = myUtility.distance(x2, y2, tempList(l).x, tempList(l).y)
        Return dis

    End Function
    ''' <summary>
    ''' Reduces the buffer to at most two points appended to interPoints, nearest first. With
    ''' distances 4, 1 and 9 it appends the 1 and then the 9. Ties keep the earliest index, so if
    ''' all distances are equal, index 0 is appended twice. tempList is set to Nothing afterwards,
    ''' so addLastPt and lineLengthToEnd must be called before this.
    ''' </summary>
    Public Sub sortList()
        If tempList.Count = 1 Then
            interPoints.Add(tempList(0))
        ElseIf tempList.Count = 2 Then
            If tempList(0).distance < tempList(1).distance Then
                interPoints.AddRange(tempList)
            Else
                interPoints.Add(tempList(1))
                interPoints.Add(tempList(0))
            End If
        Else

            Dim minDistance As Double = tempList(0).distance
            Dim maxdistance As Double = minDistance
            Dim mindistancePoint As Integer = 0
            Dim maxdistancePoint As Integer = 0
            For i As Integer = 1 To tempList.Count - 1

                If tempList(i).distance < minDistance Then
                    minDistance = tempList(i).distance
                    mindistancePoint = i
                End If
                If tempList(i).distance > maxdistance Then
                    maxdistance = tempList(i).distance
                    maxdistancePoint = i
                End If
            Next
            interPoints.Add(tempList(mindistancePoint))
            interPoints.Add(tempList(maxdistancePoint))

        End If
        tempList = Nothing
    End Sub
    ''' <summary>
    ''' Planar distance between the first two interPoints, or 0 when there are fewer than two.
    ''' </summary>
    Public Function segmentLength() As Double
        If interPoints.Count < 2 Then
            Return 0
        Else
            Return myUtility.distance(interPoints(0).x, interPoints(0).y, interPoints(1).x, interPoints(1).y)
        End If
    End Function

End Class
Public Class clsRoadTrimItem
    Public outerprofileName As String
    Public outerprofilealignmentNum As Integer
    Public outerprofileroadNum As Integer
    Public startCh As Double
    Public endCh As Double
    Public currentAlignNo As Integer

End Class

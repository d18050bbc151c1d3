''' <summary>
''' Joins contour pieces, each a list of triangle crossings, into longer contour lines.
''' clsContourLine1 is one crossing, clsContourLine2 a chain of crossings, clsContourLine4 the
''' chains meeting at one point number, and clsContourLine3 owns them all. Call buildSeachList
''' first: it numbers the chains, moves those with both end numbers 0 to finished, and indexes the
''' rest by each nonzero end. joinup then takes each unused chain, extends it forward through unused
''' chains sharing its end number, reverses it and extends the other way. The used flag lets each
''' chain join at most once.
''' </summary>
Public Class clsContourLine0
    Public side As Integer
    Public pt As Integer
    Public x As Double
    Public y As Double
    Public ptType As contLineEnds
    Public linePt1 As Integer
    Public linePt2 As Integer
    Public Sub New()

    End Sub
End Class
Public Class clsContourLine1
    Public endCondition As contLineEnds
    Public triangleNumber As Integer
    Public startPt As clsContourLine0
    Public endpt As clsContourLine0
    Public nextTriangle As Integer
    Public Sub New()
        startPt = New clsContourLine0
        endpt = New clsContourLine0
    End Sub
    Public Sub reversePoints()
        Dim temp As clsContourLine0
        temp = startPt
        startPt = endpt
        endpt = temp
        ' The end condition follows the point that is now the end.
        endCondition = endpt.ptType
    End Sub
End Class
Public Class clsContourLine2
    Public counter As Integer
    Public lineList As List(Of clsContourLine1)
    Public used As Boolean
    Public reversed As Boolean
    ''' <summary>
    ''' True only for a non-empty chain whose first crossing lies in the given triangle.
    ''' </summary>
    Public Function lineListBackToStart(ByVal triangle As Integer) As Boolean
        If lineList.Count = 0 Then
            Return False
        End If
        If lineList(0).triangleNumber = triangle Then
            Return True
        End If
        Return False
    End Function
    Public Function lastEntry(ByRef entry As clsContourLine1) As Boolean
        If lineList.Count = 0 Then
            Return False
        End If
        entry = lineList(lineList.Count - 1)
        Return True
    End Function
    Public Sub New()
        lineList = New List(Of clsContourLine1)
    End Sub
    ''' <summary>
    ''' Sets reversed in every case, but keeps the order when the first crossing starts at a
    ''' noMoreData end; otherwise the list is reversed and each crossing's points are swapped.
    ''' </summary>
    Public Sub totalReverse()
        Dim aline As clsContourLine1
        reversed = True
        If lineList.Count > 0 Then
            If lineList(0).startPt.ptType = contLineEnds.noMoreData Then
                Exit Sub
            End If
        End If

        lineList.Reverse()
        For Each aline In lineList
            aline.reversePoints()
        Next
    End Sub
    ''' <summary>
    ''' endPoint and startPt read the point numbers at the chain's two ends, and both need a
    ''' non-empty list.
    ''' </summary>
    Public Function endPoint() As Integer
        Return lineList(lineList.Count - 1).endpt.pt
    End Function
    Public Function startPt() As Integer
        Return lineList(0).startPt.pt
    End Function
    ''' <summary>
    ''' The point objects are stored by reference, so later changes to them show in the chain.
    ''' </summary>
    Public Sub addLine(ByVal triangle As Integer, ByVal point1 As clsContourLine0, ByVal point2 As clsContourLine0)
        Dim newLine As clsContourLine1
        newLine = New clsContourLine1
        newLine.triangleNumber = triangle
        newLine.startPt = point1
        newLine.endpt = point2
        lineList.Add(newLine)
    End Sub
End Class
Public Class clsContourLine3
    Public allContours As List(Of clsContourLine2)
    ''' <summary>
    ''' Keyed by point number; a chain whose two ends share a number is listed twice under it.
    ''' </summary>
    Private pointList As Dictionary(Of Integer, clsContourLine4)
    ''' <summary>
    ''' Gets the chains that need no joining and each chain that joinup starts from; chains absorbed
    ''' into another are not added.
    ''' </summary>
    Private finished As List(Of clsContourLine2)
    Private segments As List(Of clsContourLine2)
    Private lastSegmentNumber As Integer
    Public Sub New()
        allContours = New List(Of clsContourLine2)
        pointList = New Dictionary(Of Integer, clsContourLine4)
    End Sub
    Public Sub buildSeachList()
        Dim counter As Integer = -1
        Dim pointNumber As Integer
        Dim cont As clsContourLine2
        Dim pt As clsContourLine4
        pointList = New Dictionary(Of Integer, clsContourLine4)
        finished = New List(Of clsContourLine2)
        segments = New List(Of clsContourLine2)
        'segments contains all the contour segments including those
        'needing no joining at all
        For Each cont In allContours
            counter = counter + 1
            cont.counter = counter
            ' Both ends 0 means there is no shared point to join at.
            If cont.startPt = 0 And cont.endPoint = 0 Then
                finished.Add(cont)
            Else
                If cont.endPoint <> 0 Then
                    pointNumber = cont.endPoint
                    If pointList.ContainsKey(pointNumber) = True Then
                        pt = pointList(pointNumber)
                        pt.ptLineList.Add(cont)
                    Else
                        pt = New clsContourLine4
                        pt.pointNumber = pointNumber
                        pt.ptLineList.Add(cont)
                        pointList.Add(pointNumber, pt)
                    End If
                End If
                If cont.startPt <> 0 Then
                    pointNumber = cont.startPt
                    If pointList.ContainsKey(pointNumber) = True Then
                        pt = pointList(pointNumber)
                        pt.ptLineList.Add(cont)
                    Else
                        pt = New clsContourLine4
                        pt.pointNumber = pointNumber
                        pt.ptLineList.Add(cont)
                        pointList.Add(pointNumber, pt)
                    End If
                End If
                segments.Add(cont)
            End If
        Next
    End Sub
    Public Sub joinup()
        Dim completed As Boolean = False
        Dim aSegment As clsContourLine2 = Nothing
        Dim searchSegment As clsContourLine2 = Nothing
        Dim pointNumber As Integer
        Dim pt As clsContourLine4
        lastSegmentNumber = -1
        ' Each pass starts a new line from the next unused segment; segments absorbed into it are
        ' marked used, so getNextSegment skips them later.
        While getNextSegment(aSegment) = True
            finished.Add(aSegment)
            'search down one end first
            completed = False
            While completed = False
                pointNumber = aSegment.endPoint
                If pointNumber = 0 Then
                    'no more traceing can be done end of contour line
                    Exit While
                End If
                ' buildSeachList indexed every nonzero end number; the loop ends when no unused
                ' chain remains at the current end.
                If pointList.ContainsKey(pointNumber) Then
                    pt = pointList(pointNumber)
                    If pt.returnCorrectSegment(searchSegment) = True Then
                        ' returnCorrectSegment has called totalReverse on the chain when its end
                        ' number matched this point, so its crossings continue from there.
                        aSegment.lineList.AddRange(searchSegment.lineList)
                    Else
                        completed = True
                    End If
                End If
            End While
            ' A start of 0 means tracing cannot continue from the start; otherwise the chain is
            ' reversed so its old start becomes the end, and the same extension repeats.
            If aSegment.startPt = 0 Then
            Else
                'search down the other end
                completed = False
                aSegment.totalReverse()
                While completed = False
                    pointNumber = aSegment.endPoint
                    If pointNumber = 0 Then
                        'no more traceing can be done end of contour line
                        Exit While
                    End If
                    If pointList.ContainsKey(pointNumber) Then
                        pt = pointList(pointNumber)
                        If pt.returnCorrectSegment(searchSegment) = True Then
                            aSegment.lineList.AddRange(searchSegment.lineList)
                        Else
                            completed = True
                        End If
                    End If
                End While

            End If
        End While
    End Sub
    Public Function getNextSegment(ByRef aSegment As clsContourLine2) As Boolean
        Dim count As Integer
        'get next segment does not farther than neccessary
        'increments lastsegmentnumber if something found
        For count = lastSegmentNumber + 1 To segments.Count - 1
            If segments(count).used = False Then
                lastSegmentNumber = count
                segments(count).used = True
                aSegment = segments(count)
                Return True
            End If
        Next
        aSegment = Nothing
        Return False
    End Function
End Class
Public Class clsContourLine4
    Public pointNumber As Integer
    Public ptLineList As List(Of clsContourLine2)
    Public Sub New()
        ptLineList = New List(Of clsContourLine2)
    End Sub
    ''' <summary>
    ''' Returns the first unused chain at this point and marks it used. If its end number is this
    ''' point it is reversed first; otherwise it is returned as is.
    ''' </summary>
    Public Function returnCorrectSegment(ByRef segment As clsContourLine2) As Boolean
        For Each cont In ptLineList
            If cont.used = False Then
                segment = cont
                segment.used = True
                If segment.endPoint = pointNumber Then
                    segment.totalReverse()
                End If
                Return True
            End If
        Next
        segment = Nothing
        Return False
    End Function


End Class

''' <summary>
''' Builds a closed polygon from a flat coordinate array and then answers point-containment queries
''' against it. addPoints must run first: it fills the 1-based points array (index 0 unused), drops
''' near-duplicate vertices, closes the ring, records the bounding box, and computes area, the CCW
''' flag and the edge list. InBounds gives a cheap rejection using that bounding box, and InPoly
''' uses it before running a weighted crossing count over the edges. CompareTo orders boundaries by
''' area, so sorting a list puts the smallest first.
''' </summary>
Public Class clsDTMBoundary0
    Implements IComparable

    Public lines() As brivaRix.IGeometricObject
    Public number As Integer
    Public bdyType As String
    Public area As Double
    Public isInsideAreaNumber As Integer
    Public points() As brivaRix.clsPointBdy
    Public isVisible As Boolean
    Public actualPoints As List(Of Integer)
    Public CCW As Boolean
    Private xmax As Double
    Private ymax As Double
    Private xmin As Double
    Private ymin As Double

    Sub New()
        ReDim Me.lines(0)
    End Sub

    ''' <summary>
    ''' Each vertex takes three array slots and only the first two are read; a vertex closer than
    ''' 0.002 to the last kept one is dropped, and the bounding box grows only from kept vertices.
    ''' </summary>
    Public Sub addPoints(ByVal bdyCoord() As Double)
        Dim posCount As Integer = 0

        posCount = 0
        'get rid of last point here and orientate the boundary to check if in range

        ReDim Me.points((UBound(bdyCoord) + 4) / 2)
        Dim tstPoint As New brivaRix.clsPointBdy(bdyCoord(0), bdyCoord(1))
        posCount = posCount + 1
        Me.points(posCount) = tstPoint
        Me.xmin = tstPoint.X
        Me.xmax = Me.xmin
        Me.ymin = tstPoint.Y
        Me.ymax = Me.ymin
        Dim i As Integer

        ' With 3n values the loop visits vertices 1 to n-1, because vertex 0 was already stored as
        ' tstPoint.
        For i = 3 To UBound(bdyCoord) - 2 Step 3
            Dim p2 As New brivaRix.clsPointBdy(bdyCoord(i), bdyCoord(i + 1))
            If Me.distance(tstPoint, p2) > 0.002 Then
                posCount = posCount + 1
                Me.points(posCount) = p2
                tstPoint = p2
                If p2.X > Me.xmax Then
                    Me.xmax = p2.X
                End If
                If p2.X < Me.xmin Then
                    Me.xmin = p2.X
                End If
                If p2.Y > Me.ymax Then
                    Me.ymax = p2.Y
                End If
                If p2.Y < Me.ymin Then
                    Me.ymin = p2.Y
                End If
            End If
        Next i
        ' If the last kept vertex is more than 0.002 from the first, the closing copy of point 1
        ' is appended; otherwise that last vertex is overwritten by the copy, so input that is
        ' already closed gets no duplicate end point.
        If Me.distance(Me.points(1), Me.points(posCount)) > 0.002 Then posCount = posCount + 1
        Me.points(posCount) = New brivaRix.clsPointBdy(Me.points(1).X, Me.points(1).Y)
        ReDim Preserve Me.points(posCount)
        'Check point ordering
        Me.area = 0
        For i = 1 To posCount - 1
            ' Summing (x2-x1)(y1+y2) over the edges gives twice the enclosed area with a sign set
            ' by vertex order: for the square (0,0),(1,0),(1,1),(0,1) in that order the sum is -2,
            ' so CCW is False and area becomes 1.
            Me.area = Me.area + (Me.points(i + 1).X - Me.points(i).X) * (Me.points(i).Y + Me.points(i + 1).Y)
        Next
        If Me.area < 0 Then Me.CCW = False Else Me.CCW = True
        Me.area = Math.Abs(Me.area * 0.5)
        'Make lines
        Dim aLine As brivaRix.clsLine
        ' lines is also 1-based: lines(i) joins points(i) to points(i+1), which gives one edge per
        ' consecutive pair including the closing edge.
        ReDim Me.lines(posCount - 1)
        For i = 1 To posCount - 1
            aLine = New brivaRix.clsLine(Me.points(i), Me.points(i + 1))
            Me.lines(i) = aLine
        Next i
    End Sub

    Private Function distance(ByVal p1 As brivaRix.clsPointBdy, ByVal p2 As brivaRix.clsPointBdy) As Double
        Dim x1 As Double
        Dim y1 As Double
        x1 = p2.X - p1.X
        y1 = p2.Y - p1.Y
        distance = x1 * x1 + y1 * y1
        If distance > 0 Then distance = Math.Sqrt(distance)
    End Function

    ''' <summary>
    ''' Returns True when the point lies inside the bounding box grown by tolerance on every side;
    ''' the ByRef arguments are not changed.
    ''' </summary>
    Public Function InBounds(ByRef x As Double, ByRef y As Double, Optional ByRef tolerance As Double = 0) As Boolean
        InBounds = False
        If x > Me.xmax + tolerance Then Exit Function
        If x < Me.xmin - tolerance Then Exit Function
        If y > Me.ymax + tolerance Then Exit Function
        If y < Me.ymin - tolerance Then Exit Function
        InBounds = True
    End Function

    ''' <summary>
    ''' Points on an edge or on a horizontal edge count as inside. Otherwise a rightward ray is
    ''' tested: a proper crossing adds 2 and a crossing through a vertex adds +1 or -1 depending on
    ''' the edge's direction, so that two edges meeting at a vertex together make one full crossing.
    ''' </summary>
    Public Function InPoly(ByRef x As Double, ByRef y As Double) As Boolean
        Dim j As Integer, result As Double
        Dim crossings As Integer
        Dim newside As Integer
        InPoly = False
        If Not Me.InBounds(x, y) Then
            InPoly = False
            Exit Function
        End If
        InPoly = True
        crossings = 0
        For j = 2 To UBound(Me.points)
            'test edge 1-2 vertically
            newside = 0
            ' A negative product means y lies strictly outside the edge's vertical span, so the
            ' edge cannot cross the ray; this also diverts horizontal edges off y, which keeps the
            ' later division by (y2-y1) away from zero.
            result = (Me.points(j - 1).Y - y) * (y - Me.points(j).Y)
            Select Case Math.Sign(result)
                Case -1
                    GoTo NextEdge
                Case 0
                    'coincides with vertex- check whether vertices "enclose" the ray
                    result = (Me.points(j - 1).Y - Me.points(j).Y)
                    Select Case Math.Sign(result)
                        Case -1
                            newside = newside - 1
                        Case 0
                            'horizontal edge - check whether the point lies on it
                            result = (Me.points(j - 1).X - x) * (x - Me.points(j).X)
                            Select Case Math.Sign(result)
                                Case -1
                                    GoTo NextEdge
                                Case 0, 1
                                    GoTo InsidePolygon 'this point is on the edge
                            End Select
                            newside = newside - 3
                        Case 1
                            newside = newside - 3
                    End Select
            End Select
            'confirmed proper intersection
            newside = newside + 2
            ' Gives the x where the edge meets the horizontal line through the point, minus x;
            ' only intersections to the right count, and an exact zero means the point is on the
            ' edge.
            result = ((y - Me.points(j - 1).Y) * (Me.points(j).X - Me.points(j - 1).X) / (Me.points(j).Y - Me.points(j - 1).Y) + Me.points(j - 1).X) - x
            Select Case Math.Sign(result)
                Case -1
                    GoTo NextEdge
                Case 0
                    GoTo InsidePolygon 'exactly on the edge
                Case 1
            End Select
            crossings = crossings + newside
NextEdge:
        Next

        ' A total that is a multiple of 4 means an even number of full crossings, so the point is
        ' outside; one proper crossing gives 2, which means inside.
        If (Fix(crossings / 4) * 4) = crossings Then
            InPoly = False
        Else
            InPoly = True
        End If
' Jumping here keeps the True set before the loop.
InsidePolygon:
    End Function

    ''' <summary>
    ''' Sorts by ascending area; Nothing sorts after this instance, and a non-boundary argument
    ''' makes DirectCast throw.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        End If
        Dim tstBdy As clsDTMBoundary0 = DirectCast(obj, clsDTMBoundary0)
        If Me.area < tstBdy.area Then
            Return -1
        ElseIf Me.area = tstBdy.area Then
            Return 0
        Else
            Return 1
        End If
    End Function
End Class

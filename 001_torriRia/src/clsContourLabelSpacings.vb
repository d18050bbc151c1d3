''' <summary>
''' Collects label spots at every multiple of spacing along a line that is fed in one segment at a
''' time. Each spot holds its interpolated x and y, the bearing of its segment and its cumulative
''' distance.
''' </summary>
Public Class clsContourLabelSpacings0
    Public x As Double
    Public y As Double
    Public bearing As Double
    Public distance As Double
End Class
Public Class clsContourLabelSpacings1
    Public spots As List(Of clsContourLabelSpacings0) = New List(Of clsContourLabelSpacings0)
    ''' <summary>
    ''' Skips distances under 0.001, and any distance within 0.001 of the previous spot, so a
    ''' multiple that falls on the end shared by two segments is stored once.
    ''' </summary>
    Private Sub addItem(ByVal newItem As clsContourLabelSpacings0)
        'will not add a zero length ite or an identical
        'consecutive item
        If newItem.distance < 0.001 Then
            Exit Sub
        End If
        If spots.Count = 0 Then
            spots.Add(newItem)
            Exit Sub
        End If
        Dim lastPos As Integer = spots.Count - 1
        If Math.Abs(newItem.distance - spots(lastPos).distance) < 0.001 Then
            Exit Sub
        End If

        spots.Add(newItem)
    End Sub
    Public Sub newLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal startingLength As Double, ByVal newLen As Double, ByVal spacing As Double)
        Dim x As clsContourLabelSpacings0
        Dim endLen As Double
        Dim bearing As Double
        Dim distAlong As Double
        endLen = startingLength + newLen
        bearing = myUtility.calcbearing(x1, y1, x2, y2)
        ' Starts at the multiple at or below startingLength and steps until it passes the segment
        ' end, so spacing must be positive; e.g. start 250, length 120 and spacing 100 try 200 and
        ' 300, then stop at 400.
        distAlong = (Math.Floor(startingLength / spacing) * spacing)
        While True
            If inBetweenWithTolerance(distAlong, startingLength, endLen, 0.001) Then
                x = New clsContourLabelSpacings0
                x.bearing = bearing
                x.distance = distAlong
                myUtility.RoadPtsInterpolate(startingLength, x1, endLen, x2, distAlong, x.x)
                myUtility.RoadPtsInterpolate(startingLength, y1, endLen, y2, distAlong, x.y)
                addItem(x)
            End If
            distAlong = distAlong + spacing
            If distAlong > endLen Then
                Exit While
            End If
        End While
    End Sub
End Class

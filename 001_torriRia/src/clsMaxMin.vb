''' <summary>
''' Accumulates a bounding box whose extremes start at ±1e30 sentinels; each check or calcMaxMin
''' call widens them toward the points given. One overload also tracks a chainage range and an
''' integer position range. isOverLap tests two boxes against each other, noData reports whether any
''' x has been seen, and fixoff pads the result.
''' </summary>
Public Class clsMaxMin

    Public xmin As Double
    Public ymin As Double
    Public xmax As Double
    Public ymax As Double
    Public minChain As Double
    Public maxChain As Double
    Public minPos As Integer
    Public maxPos As Integer
    Public xadded As Boolean
    Public yadded As Boolean

    Private Sub Class_Initialize_Renamed()

        ' The sentinels lie beyond any real coordinate, so the first point sets both the min and
        ' the max.
        xmin = 1.0E+30
        ymin = 1.0E+30
        xmax = -xmin
        ymax = -ymin
        minChain = 1.0E+30
        maxChain = -minChain
        minPos = 3200000
        maxPos = -3200000
        xadded = False
        yadded = False
    End Sub

    Public Function printleft() As String
        ' Four decimals and no forced leading digit, so 0.5 prints as .5000.
        Return "Left " & Format(xmin, "############.0000") & "  " & Format(ymin, "############.0000")
    End Function
    Public Function printRight() As String
        Return "Right " & Format(xmax, "############.0000") & "  " & Format(ymax, "############.0000")
    End Function
    Public Sub New()
        Class_Initialize_Renamed()

    End Sub
    ''' <summary>
    ''' Covers both ends of the line, but only x and y; chainage and position are left untouched.
    ''' </summary>
    Public Sub calcMaxMin(aline As clsAutocadLine)
        xmax = max(xmax, aline.x1)
        xmax = max(xmax, aline.x2)
        xmin = min(xmin, aline.x1)
        xmin = min(xmin, aline.x2)
        ymax = max(ymax, aline.y1)
        ymax = max(ymax, aline.y2)
        ymin = min(ymin, aline.y1)
        ymin = min(ymin, aline.y2)
    End Sub

    ''' <summary>
    ''' The arguments are ByRef but only read.
    ''' </summary>
    Public Sub calcMaxMin(ByRef x1 As Double, ByRef y1 As Double, ByRef chainage As Double, ByRef position As Integer)
        xmax = max(x1, xmax)
        xmin = min(x1, xmin)
        ymax = max(y1, ymax)
        ymin = min(y1, ymin)
        minChain = min(minChain, chainage)
        maxChain = max(maxChain, chainage)
        If position < minPos Then minPos = position
        If position > maxPos Then maxPos = position
    End Sub

    Private Function max(ByRef v1 As Double, ByRef v2 As Double) As Double
        If v1 > v2 Then
            Return v1
        Else
            Return v2
        End If
    End Function
    Private Function min(ByRef v1 As Double, ByRef v2 As Double) As Double
        If v1 < v2 Then
            Return v1
        Else
            Return v2
        End If
    End Function
    ''' <summary>
    ''' Rejects only when the other box lies wholly past one side, so boxes that merely touch at an
    ''' edge count as overlapping.
    ''' </summary>
    Public Function isOverLap(ByRef otherBox As clsMaxMin) As Boolean
        isOverLap = False
        If otherBox.xmin > xmax Then Exit Function
        If otherBox.ymin > ymax Then Exit Function
        If otherBox.xmax < xmin Then Exit Function
        If otherBox.ymax < ymin Then Exit Function
        isOverLap = True
    End Function

    Public Sub checky(pt As clsXYPoint)
        checky(pt.y)
    End Sub

    Public Sub checkX(x As Double)
        xmin = Math.Min(xmin, x)
        xmax = Math.Max(xmax, x)
    End Sub
    Public Sub checky(y As Double)
        ymin = Math.Min(ymin, y)
        ymax = Math.Max(ymax, y)
    End Sub
    Public Sub checkxy(x As Double, y As Double)
        checkX(x)
        checky(y)
    End Sub
    Public Sub checkxy(pt As devDept.Geometry.Point3D)
        checkX(pt.X)
        checky(pt.Y)
    End Sub
    Public Sub checkxy(pt As clsXYPoint)
        checkX(pt.x)
        checky(pt.y)
    End Sub

    Public Function noData() As Boolean
        ' Only xmin is tested, so a box widened solely through checky still reports no data.
        If xmin > 1.0E+29 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Grows the box by offset on every side. On an empty box a small offset leaves xmin above
    ''' 1e29, so noData still holds.
    ''' </summary>
    Public Sub fixoff(offset As Double)
        xmin -= offset
        ymin -= offset
        xmax += offset
        ymax += offset
    End Sub

End Class

' Holds one line of a vehicle outline from (x1, y1) to (x2, y2), with a text form for storage.
' createSegments splits the line into sample points at fixed fractions along its length.
' updateSegments then records where each sample lands for each placed copy of the line, with x as
' chainage and y as level. After sortSegments, returnMinimumLevelAtChainage gives the lowest level
' any sample reached at a chainage.
Option Compare Text

Imports rallavioAssemblyOne

Public Class clsVehicleShape0
    Implements IComparable
    Public x1, y1, x2, y2 As Double
    Public segmentLength As Double = 0.1
    Public segments As List(Of clsVehicleSegment) = Nothing
    ''' <summary>
    ''' Uses the invariant culture so that the decimal point round-trips through Val in breakString.
    ''' </summary>
    Public Function makeString() As String

        Dim txt As String = ""
        Dim ic As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        txt = x1.ToString(ic) & "|" & y1.ToString(ic) & "|" & x2.ToString(ic) & "|" & y2.ToString(ic)
        Return txt
    End Function
    Public Sub createSegments()
        Dim vehicleLength As Double = myUtility.distance(x1, y1, x2, y2)
        Dim numberOfSegments As Integer = Math.Ceiling(vehicleLength / segmentLength)
        If numberOfSegments = 0 Then numberOfSegments = 1
        segments = New List(Of clsVehicleSegment)
        segments.Capacity = numberOfSegments + 1
        Dim vs As clsVehicleSegment
        For index = 1 To numberOfSegments + 1
            vs = New clsVehicleSegment
            vs.fraction = CDbl(index - 1) / CDbl(numberOfSegments)
            segments.Add(vs)
        Next
    End Sub
    Public Sub sortSegments()
        For Each seg In segments
            seg.sortChainages()
        Next
    End Sub
    ''' <summary>
    ''' Returns 1.0E+30 when no sample covers the chainage. Queries should rise in chainage, because
    ''' each segment searches forward from its last match.
    ''' </summary>
    Public Function returnMinimumLevelAtChainage(chainage As Double) As Double
        Dim min As Double = 1.0E+30
        Dim level As Double
        For Each seg In segments

            level = seg.interpolateLevel(chainage)
            min = Math.Min(level, min)

        Next
        Return min
    End Function
    ''' <summary>
    ''' Only the end points of rotLn are read. The samples go into this line's own segments list,
    ''' which createSegments must have built.
    ''' </summary>
    Public Sub updateSegments(rotLn As clsVehicleShape0)
        Dim dx As Double = rotLn.x2 - rotLn.x1
        Dim dy As Double = rotLn.y2 - rotLn.y1
        Dim x, y As Double
        For Each seg As clsVehicleSegment In segments
            '
            ' this gives us the x,y of where we are along this vsp between the two ends
            '
            x = rotLn.x1 + seg.fraction * dx
            y = rotLn.y1 + seg.fraction * dy
            seg.addNewPt(x, y)
        Next
    End Sub

    Public Sub breakString(data As String)

        Dim parts() As String = Split(data, "|")
        x1 = Val(parts(0))
        y1 = Val(parts(1))
        x2 = Val(parts(2))
        y2 = Val(parts(3))

    End Sub
    ''' <summary>
    ''' Writes a translated copy of the end points into newLine and leaves its segments and
    ''' segmentLength unchanged.
    ''' </summary>
    Public Sub deepClone(ByVal newLine As clsVehicleShape0, ByVal xmove As Double, ByVal ymove As Double)
        newLine.x1 = x1 + xmove
        newLine.y1 = y1 + ymove
        newLine.x2 = x2 + xmove
        newLine.y2 = y2 + ymove
    End Sub
    ''' <summary>
    ''' Swaps the ends so that x1 &lt;= x2, keeping each y with its x.
    ''' </summary>
    Public Sub makeLeftToRight()
        If x1 <= x2 Then Exit Sub
        swapDouble(x1, x2)
        swapDouble(y1, y2)
    End Sub

    ''' <summary>
    ''' Orders by x1 only.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherVS As clsVehicleShape0 = obj
        If Me.x1 < otherVS.x1 Then
            Return -1
        ElseIf Me.x1 = otherVS.x1 Then
            Return 0
        Else
            Return 1
        End If
    End Function


End Class

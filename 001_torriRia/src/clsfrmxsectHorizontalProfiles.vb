''' <summary>
''' One horizontal curve of a road for profile labelling: its IP number and its start and end.
''' </summary>
Public Class clsfrmxsectHorizontalProfiles1
    Public curveNo As Integer
    Public startCh As New clsChainagePt
    Public endCh As New clsChainagePt
End Class

''' <summary>
''' The horizontal curves of a road that lie within a chainage range.
''' </summary>
Public Class clsfrmxsectHorizontalProfiles2
    Public horizontals As New List(Of clsfrmxsectHorizontalProfiles1)

    ''' <summary>
    ''' Lists each IP of the road's alignment with a curve (radius above 0) that overlaps
    ''' startCh..endCh, by IP number.
    ''' </summary>
    Public Sub createHorizListForRange(ByVal startCh As Double, ByVal endCh As Double, ByVal roadName As String)
        horizontals.Clear()
        Dim al As clsMyAlignment = myalign.GetAlignment(roadName, True)
        If al Is Nothing Then Exit Sub
        For ip As Integer = 1 To al.ipCount
            Dim s As Double = -1.0E+30, e As Double = -1.0E+30, r As Double = 0, kind As String = ""
            al.returnArcSegment(ip, s, e, r, kind)
            If r <= 0 OrElse e < startCh OrElse s > endCh Then Continue For
            Dim h As New clsfrmxsectHorizontalProfiles1
            h.curveNo = ip
            h.startCh.chainage = s
            h.endCh.chainage = e
            horizontals.Add(h)
        Next
    End Sub
End Class

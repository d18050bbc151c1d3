''' <summary>
''' Classifies a segment from its end radii. If both exceed 9999999 in magnitude it is straight; if
''' they differ by under 0.01 it is a matching arc; otherwise it is a mismatch. Both radii must be
''' set before addstatus runs, and simplifyLines relies on status.
''' </summary>
Public Class clsJoinLinesSegment
    Public pt1 As New clsJoinLines0
    Public pt2 As New clsJoinLines0
    Public status As lineSegmentArcStatus
    Public Sub addstatus()
        If System.Math.Abs(pt1.radius) > 9999999 Then
            If System.Math.Abs(pt2.radius) > 9999999 Then
                Me.status = lineSegmentArcStatus.linesegment1
                Exit Sub
            End If
        End If
        If System.Math.Abs(pt1.radius - pt2.radius) < 0.01 Then
            Me.status = lineSegmentArcStatus.RadiusMatches2
        Else
            Me.status = lineSegmentArcStatus.radiusMismatch3
        End If
    End Sub
End Class

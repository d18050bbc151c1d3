' Collects chainage and level samples for one point of a vehicle and interpolates a level between
' them. addNewPt notes whether points arrived out of chainage order, and sortChainages sorts only
' in that case and resets the search start. interpolateLevel scans forward from the last matching
' interval, and 1.0E+30 marks a chainage with no level.
Imports rallavioAssemblyOne

Public Class clsVehicleSegmentPoint
    Implements IComparable
    Public chainage, level As Double
    ''' <summary>
    ''' Orders by chainage only, so a sort puts points in ascending chainage, and equal chainages
    ''' compare as 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherVSP As clsVehicleSegmentPoint = obj
        If Me.chainage < otherVSP.chainage Then
            Return -1
        ElseIf Me.chainage = otherVSP.chainage Then
            Return 0
        Else
            Return 1
        End If
    End Function
End Class

Public Class clsVehicleSegment
    Public fraction As Double
    Private lastPositionForInterpolation As Integer
    Private needsSorting As Boolean
    Public allChainages As List(Of clsVehicleSegmentPoint)
    Public Sub New()
        lastchainage = -1.0E+30
        needsSorting = False
        fraction = 0
        allChainages = New List(Of clsVehicleSegmentPoint)
    End Sub
    ''' <summary>
    ''' Returns 1.0E+30 when there are no points or the chainage lies outside the first-to-last
    ''' range. The search starts at the interval last matched, so queries must come in ascending
    ''' chainage after each sortChainages. A chainage below that interval returns 1.0E+30, and with
    ''' only one point the loop does not run.
    ''' </summary>
    Public Function interpolateLevel(chainage As Double) As Double
        If allChainages.Count <= 0 Then Return 1.0E+30
        If chainage < allChainages(0).chainage Then Return 1.0E+30
        If chainage > allChainages(allChainages.Count - 1).chainage Then Return 1.0E+30
        Dim level As Double = 1.0E+30
        For index = lastPositionForInterpolation To allChainages.Count - 2
            If inBetweenWithTolerance(chainage, allChainages(index).chainage, allChainages(index + 1).chainage, 0.001) Then
                myUtility.RoadPtsInterpolate(allChainages(index).chainage, allChainages(index).level, allChainages(index + 1).chainage, allChainages(index + 1).level, chainage, level)
                lastPositionForInterpolation = index
                Return level
            End If
        Next
        Return level
    End Function
    Dim lastchainage As Double
    ''' <summary>
    ''' lastchainage starts at -1.0E+30, so the first point never sets needsSorting.
    ''' </summary>
    Public Sub addNewPt(chain As Double, level As Double)
        If needsSorting = False Then
            If chain < lastchainage Then
                needsSorting = True
            End If
        End If
        lastchainage = chain
        Dim newPT As New clsVehicleSegmentPoint With {.chainage = chain, .level = level}
        allChainages.Add(newPT)
    End Sub

    Public Sub sortChainages()
        lastPositionForInterpolation = 0
        If needsSorting = False Then Exit Sub
        allChainages.Sort()
        needsSorting = False
    End Sub
End Class

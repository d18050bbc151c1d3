''' <summary>
''' Keeps chainage ranges along a road and answers whether a chainage falls in any of them.
''' checkOrder swaps the ends of a range so that start is never above end. clsRoadChanges1 collects
''' ranges, skipping near duplicates, and tests membership with a 0.001 tolerance.
''' </summary>
Public Class clsRoadChanges
    Public startChainage As Double
    Public endChainage As Double

    Public Sub checkOrder()
        If startChainage > endChainage Then
            swapDouble(startChainage, endChainage)
        End If
    End Sub
End Class

Public Class clsRoadChanges1
    Public changeList As List(Of clsRoadChanges)

    Public Sub New(ByVal something As Integer) ' something to make constructor different i.e. default value
        Dim temp As clsRoadChanges
        changeList = New List(Of clsRoadChanges)
        temp = New clsRoadChanges
        ' The Integer constructor seeds one range from -1E30 to 1E30, so inRange is true for any
        ' realistic chainage. The plain constructor starts empty, so inRange is false until a
        ' range is added.
        temp.startChainage = -10 ^ 30
        temp.endChainage = 10 ^ 30
        changeList.Add(temp)
    End Sub
    Public Sub New()
        changeList = New List(Of clsRoadChanges)
    End Sub
    Public Sub addChange(ByVal change As clsRoadChanges)
        change.checkOrder()
        For Each alreadyin In changeList
            ' A range counts as a duplicate only when both ends are within 0.001 of an existing
            ' range, so 10.0005 to 20 is dropped after 10 to 20.
            If Math.Abs(change.startChainage - alreadyin.startChainage) < 0.001 Then
                If Math.Abs(change.endChainage - alreadyin.endChainage) < 0.001 Then
                    Exit Sub
                End If
            End If
        Next
        changeList.Add(change)

    End Sub
    Public Sub dump(ByVal output As List(Of String))
        For Each itm In changeList
            output.Add(itm.startChainage & "  " & itm.endChainage)
        Next
    End Sub
    Public Function inRange(ByVal chainage As Double) As Boolean
        Dim a As Double
        a = 0.001
        For Each itm In changeList
            If inBetweenWithTolerance(chainage, itm.startChainage, itm.endChainage, a) Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function count() As Integer
        Return changeList.Count
    End Function
End Class

''' <summary>
''' Groups the clsSpeedTable0 tables that share one speed, and orders listings by that speed.
''' nearestMaxSuper needs itemList sorted ascending by maxSuper. It clamps requests beyond either
''' end, and otherwise returns the table whose maxSuper matches the request or is the next larger.
''' </summary>
Public Class SpeedListing
    Implements IComparable
    Public speed As Integer
    Public itemList As New List(Of clsSpeedTable0)
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1

        Dim otherThing As SpeedListing = CType(obj, SpeedListing)
        Return Me.speed.CompareTo(otherThing.speed)
    End Function
    Public Function nearestMaxSuper(superVal As Double) As clsSpeedTable0
        Dim backCount As Integer
        If superVal <= itemList(0).maxSuper Then Return itemList(0)
        backCount = itemList.Count - 1
        If superVal + 0.0001 >= itemList(backCount).maxSuper Then Return itemList(backCount)

        ' Walking down from the top, the first table below the request means the one just above it
        ' is the answer. Example: maxSuper 4, 6, 8 and a request of 5 return the table with 6.
        For cc = backCount To 0 Step -1
            If Math.Abs(itemList(cc).maxSuper - superVal) < 0.0001 Then
                Return itemList(cc)  'exact match
            End If
            If itemList(cc).maxSuper < superVal Then
                If cc = backCount Then    'This shoudl never happen
                    Return itemList(cc)
                Else
                    Return itemList(cc + 1)
                End If
            End If
        Next

        Return Nothing 'should never get here.
    End Function

    Public Sub sortValues()
        For Each item In itemList
            item.values.Sort()
            item.values.Reverse()
            Debug.Print("here")
        Next
    End Sub
End Class

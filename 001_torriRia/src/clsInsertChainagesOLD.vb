''' <summary>
''' Keeps clsSection2 objects keyed by chainage rounded to four decimals and supports a
''' mark-and-sweep update. setInuseFlag clears every flag, addItem flags existing or new entries,
''' and deleteItems removes whatever stayed unflagged.
''' </summary>
Public Class clsInsertChainagesOLD

    Public chainList As New Dictionary(Of String, clsSection2)

    Public Function key(chainage As Double) As String
        ' Chainages equal to four decimals share a key, e.g. 12.34561 and 12.34564 both give
        ' 12.3456.
        key = Format(chainage, "#######0.0000")
    End Function

    Public Sub setInuseFlag()

        For Each cl In chainList
            cl.Value.isInUse = False
        Next

    End Sub


    Public Function addItem(chainage As clsSection2) As chainageListAddDelete

        Dim k As String = key(chainage.gch.chainage)

        If chainList.ContainsKey(k) Then
            ' On a duplicate key the stored object stays in the list and is flagged. The passed
            ' object is also flagged, not stored.
            chainList(k).isInUse = True
            chainage.isInUse = True
            Return chainageListAddDelete.noChanges
        End If

        chainage.isInUse = True
        chainList.Add(k, chainage)
        Return chainageListAddDelete.itemsAdded

    End Function

    ''' <summary>
    ''' Returns noChanges when every entry is flagged, otherwise itemsDeleted; keys are gathered
    ''' first because the dictionary cannot be altered while it is being enumerated.
    ''' </summary>
    Public Function deleteItems() As chainageListAddDelete

        Dim deleteList As New List(Of String)
        Dim k As KeyValuePair(Of String, clsSection2)

        For Each cl In chainList
            k = cl
            If cl.Value.isInUse = False Then
                deleteList.Add(cl.Key)
            End If
        Next

        If deleteList.Count = 0 Then
            Return chainageListAddDelete.noChanges
        End If

        For Each it In deleteList
            chainList.Remove(it)
        Next

        Return chainageListAddDelete.itemsDeleted

    End Function

    Public Sub returnSortedList(ByRef sortList As List(Of clsSection2))

        ' Replaces the caller's list; the order comes from clsSection2's own comparison.
        sortList = New List(Of clsSection2)

        For Each cl In chainList
            sortList.Add(cl.Value)
        Next

        sortList.Sort()

    End Sub

End Class

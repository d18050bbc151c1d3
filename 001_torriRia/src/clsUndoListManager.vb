''' <summary>
''' Keeps a linear undo history of clsLabelUndelete groups, with undoMarker pointing at the latest
''' change still applied. undo steps the marker back and redo steps it forward.
''' </summary>
Public Class clsUndoListManager
    Public changedList As List(Of clsLabelUndelete)
    Public undoMarker As Integer

    Public Sub New()

        changedList = New List(Of clsLabelUndelete)()
    End Sub
    ''' <summary>
    ''' Empty groups are ignored. Entries past the marker are dropped first: with 3 entries and
    ''' marker 0, indexes 2 and 1 go, and the new group becomes index 1.
    ''' </summary>
    Public Sub addToUndoList(ByVal changes As clsLabelUndelete)
        If changes.undeletes.Count = 0 Then Exit Sub
        If changedList.Count > 0 Then
            For i As Integer = changedList.Count - 1 To undoMarker + 1 Step -1
                changedList.RemoveAt(i)
            Next
        End If
        changedList.Add(changes)
        undoMarker = changedList.Count - 1

    End Sub
    Public Function undo() As clsLabelUndelete
        If changedList.Count > 0 Then
            If undoMarker >= 0 Then
                undo = changedList(undoMarker)
                undoMarker = undoMarker - 1
                Return undo
            End If
        End If
        Return Nothing
    End Function
    Public Function redo() As clsLabelUndelete
        ' The marker is incremented before the check. If it passes the end, it is clamped back to
        ' the last index and Nothing is returned.
        undoMarker += 1
        If undoMarker <= changedList.Count - 1 Then
            redo = changedList(undoMarker)
            Return redo
        Else
            undoMarker = changedList.Count - 1
        End If
        Return Nothing
    End Function

End Class

' Keeps a set of deleted label keys. The set is loaded once, on first use, from
' Labelling\Deleted\Deleted.txt under the base folder, and saved by writeout. fixkey cuts each key
' at "\G#@" and keeps only its first three "|" fields. filldictDelete groups the parsed records
' into buckets, using the number in each record's _ObjectPlanListID8 text. deleteDraw removes the
' matching entities from the entity cache and then refreshes the drawing.
Option Compare Text
Public Class clsLabelsDeleteDictList
    Public thelist As New List(Of clsDictionaryDraw)
    Public bucketNum As Integer
End Class
Public Class clsLabelsDeleteDictionary

    Public delete As New HashSet(Of String)

    ''' <summary>
    ''' Set to True before the file check, so readin runs at most once per instance. writeout does
    ''' nothing until a read has happened, so a set that was never loaded cannot overwrite the file.
    ''' </summary>
    Private dataRead As Boolean = False
    Public dictDelete As New Dictionary(Of Integer, clsLabelsDeleteDictList)

    Public deleteDrawFlag As deleteDrawFlags

    Public Sub filldictDelete()
        dictDelete.Clear()
        readin()

        For Each item In delete
            Dim newitem As New clsDictionaryDraw(DictionaryDraw.noType)

            newitem.breakDeleteString(item)
            If Trim(newitem._ObjectPlanListID8.text) = "" Then Continue For
            ' A non-numeric ID gives bucket 0, because Val returns 0.
            Dim bucketNum As Integer = Val(newitem._ObjectPlanListID8.text)
            Dim lList As clsLabelsDeleteDictList
            If dictDelete.ContainsKey(bucketNum) Then
                lList = dictDelete(bucketNum)
            Else
                lList = New clsLabelsDeleteDictList
                lList.bucketNum = bucketNum
                dictDelete.Add(bucketNum, lList)
            End If
            lList.thelist.Add(newitem)

        Next
    End Sub
    Public Function returnDeleted(ByVal bucketNum As Integer) As List(Of clsDictionaryDraw)
        Return Nothing
    End Function
    Public Function isKey(ByVal key As String) As Boolean
        readin()
        key = fixkey(key)
        If delete.Contains(key) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub addkey(ByVal key As String)

        readin()
        key = fixkey(key)
        If delete.Contains(key) = False Then
            delete.Add(key)
        End If

    End Sub

    ''' <summary>
    ''' Does not call readin, so readin can use it while loading without calling itself again.
    ''' </summary>
    Public Sub addkeyfromread(ByVal key As String)
        key = fixkey(key)
        If delete.Contains(key) = False Then
            delete.Add(key)
        End If
    End Sub
    Public Sub removeKey(ByVal prefix As String, ByVal groupid As String, ByVal key As String)
        key = prefix & "|" & groupid.ToString & "|" & key & "|"
        removeKey(key)
    End Sub
    Public Sub removeKey(ByVal key As String)

        readin()
        key = fixkey(key)


        If delete.Contains(key) = True Then
            delete.Remove(key)
        End If

    End Sub

    Public Function fixkey(ByVal key As String) As String

        ' Example: "R|3|CH100\G#@xyz" becomes "R|3|CH100", which then becomes "R|3|CH100|". A part
        ' before the marker with fewer than three fields throws.
        If InStr(key, "\G#@", CompareMethod.Text) = 0 Then
            Return key
        End If

        Dim mystri() As String
        mystri = Strings.Split(key, "\G#@")
        mystri = Strings.Split(mystri(0), "|")
        Return mystri(0) & "|" & mystri(1) & "|" & mystri(2) & "|"

    End Function

    Public Sub writeout()
        If dataRead = False Then Exit Sub


        Dim mylist As New List(Of String)
        For Each item In delete
            mylist.Add(item)
        Next

        IO.File.WriteAllLines(filename, mylist.ToArray)

    End Sub
    Public Sub readin()
        If dataRead Then Exit Sub

        dataRead = True

        If PBFileExists(filename) = False Then Exit Sub


        ' Replaces the set only when the file exists.
        delete = New HashSet(Of String)

        Dim contents As String() = IO.File.ReadAllLines(filename)


        For Each line In contents
            If Trim(line) <> "" Then
                addkeyfromread(line)

            End If
        Next
    End Sub

    Public Function filename() As String
        Dim fname As String


        fname = pbFixed(zdat.filePaths.baseFolder) & "Labelling\Deleted\"
        My.Computer.FileSystem.CreateDirectory(fname)
        fname = fname & "Deleted.txt"
        Return fname

    End Function
    ''' <summary>
    ''' Builds the key in the same trailing-"|" form that fixkey produces, but does not normalise it
    ''' the way isKey does.
    ''' </summary>
    Public Function hasKey(ByVal prefix As String, ByVal groupid As String, ByVal key As String) As Boolean
        If dataRead = False Then readin()
        If delete.Count = 0 Then Return False

        key = prefix & "|" & groupid.ToString & "|" & key & "|"
        If delete.Contains(key) Then Return True Else Return False

    End Function

    Public Function hasKey(ByVal key As String) As Boolean
        If dataRead = False Then readin()
        If delete.Count = 0 Then Return False

        If delete.Contains(key) Then Return True Else Return False

    End Function

    Public Sub deleteDraw(ByVal thecache As clsAutocadEntities)

        Dim killList As New Dictionary(Of String, clsAutocadARDApplication)

        ' Each key's matches overwrite zdat.alreadyPlottedGlobal. killList removes duplicate
        ' entity keys across all deleted keys, so deleteKey is called once.
        For Each kvpdictdelete In delete
            zdat.alreadyPlottedGlobal = thecache.matchKeyListAlignAnnotate(kvpdictdelete)

            For Each item In zdat.alreadyPlottedGlobal
                If killList.ContainsKey(item.Key) = False Then
                    killList.Add(item.Key, CType(item.Value, clsAutocadARDApplication))

                End If
            Next
        Next


        thecache.deleteKey(killList)

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub

End Class

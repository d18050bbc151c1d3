' Keeps drawing edits for each road profile as key/value text pairs and writes each profile's set
' to its own file in a DrawingEdits folder under the data folder. clsStoreDrawingEdits1 holds one
' clsStoreDrawingEdits0 per "road|profile" key; its addData loads the stored files once through
' readData before inserting, and its saveData asks each set to write itself. A set's file holds a
' header line road|profile|chainage|type followed by alternating key and value lines, and readdata
' parses them in that order. A set writes only when its dataAdded flag is raised; addData and
' deletekey raise it, and a write clears it.
Option Compare Text
Public Class clsStoreDrawingEdits0
    ''' <summary>
    ''' Maps an edit key to its text; each key has one entry, because addData replaces any existing
    ''' entry.
    ''' </summary>
    Dim editData As New Dictionary(Of String, String)

    ''' <summary>
    ''' Starts True for sets built with the parameterless constructor, which readData creates and
    ''' then fills from disk.
    ''' </summary>
    Dim dataAdded As Boolean

    Dim roadnum As Integer
    Dim profilenum As Integer
    Dim chainage As Double
    Dim datatype As plotEngineType

    Public Sub New()
        dataAdded = True
    End Sub

    Public Sub New(_roadnum As Integer, _profilenum As Integer, _chainage As Double, _dataType As plotEngineType)
        roadnum = _roadnum
        profilenum = _profilenum
        chainage = _chainage
        datatype = _dataType
    End Sub

    ''' <summary>
    ''' Replaces any existing value for groupKey, so the key holds only its latest text, and marks
    ''' the set for saving.
    ''' </summary>
    Public Sub addData(groupKey As String, data As String)
        If editData.ContainsKey(groupKey) Then editData.Remove(groupKey)
        editData.Add(groupKey, data)
        dataAdded = True
    End Sub
    ''' <summary>
    ''' Returns an empty string for an unknown key, which callers cannot tell apart from a key
    ''' stored with empty text.
    ''' </summary>
    Public Function returnData(groupkey As String) As String
        If editData.ContainsKey(groupkey) Then
            returnData = editData(groupkey)
        Else
            returnData = ""
        End If
    End Function

    Public Sub saveData()
        ' The flag is cleared before the file name is checked, so a set whose type has no file
        ' name is not retried on later calls.
        If Not dataAdded Then Exit Sub
        dataAdded = False
        Dim tFileName As String = filename()
        If Trim(tFileName) = "" Then Exit Sub
        Dim tData As New List(Of String)
        Dim tString As String
        Dim tr0 As Dictionary(Of String, String).Enumerator
        ' G17 writes the chainage as round-trippable text, and the enum is written as its number;
        ' e.g. road 3, profile 2, chainage 125.5 gives "3|2|125.5|" followed by the type number.
        tString = roadnum & "|" & profilenum & "|" & chainage.ToString("G17") & "|" & datatype
        tData.Add(tString)
        ' Each entry becomes two lines, key then value, so readdata can take the lines after the
        ' header in pairs.
        tr0 = editData.GetEnumerator
        While tr0.MoveNext
            tData.Add(tr0.Current.Key)
            tData.Add(tr0.Current.Value)
        End While
        IO.File.WriteAllLines(tFileName, tData.ToArray)

    End Sub

    Public Function filename() As String
        ' Any type other than a road profile returns an empty name, and saveData then writes
        ' nothing.
        Select Case datatype 'don't need to handle strings and strip0 as nothing stored
            Case plotEngineType.roadprofile
                filename = pbFixed(zdat.filePaths.datafolder) & "DrawingEdits\"
                ' e.g. road 3, profile 2 gives DrawingEdits\Profile-3-2 with no extension;
                ' readData splits this name on "-" to rebuild the key.
                filename = filename & "Profile-" & roadnum & "-" & profilenum
            Case Else
                filename = ""
        End Select
    End Function
    Public Sub readdata(storedFileName As String)
        ' Expects the layout that saveData writes: header fields split on "|", then pairs of key
        ' and value lines.
        Dim tAllData() As String = IO.File.ReadAllLines(storedFileName)
        Dim tstore() As String = Split(tAllData(0), "|")
        roadnum = Val(tstore(0))
        profilenum = Val(tstore(1))
        chainage = myUVal(tstore(2))
        ' The type is read back from its numeric text through Val.
        datatype = Val(tstore(3))
        Dim i As Integer = UBound(tAllData)
        ' Steps two lines at a time from the first line after the header; Dictionary.Add throws if
        ' this set already has the key.
        For j As Integer = 1 To i Step 2
            editData.Add(tAllData(j), tAllData(j + 1))
        Next
    End Sub
    Public Sub deletekey(key As String)
        If editData.ContainsKey(key) Then
            editData.Remove(key)
            dataAdded = True
        End If
    End Sub
    ''' <summary>
    ''' Removes each edit whose key, parsed by clsXDATAProfilePlot, has source BVC, EVC or D99 and
    ''' matches the group, curve, road, profile and page numbers parsed from entitykey; keys with
    ''' other sources are kept.
    ''' </summary>
    Public Sub deleteAll(entitykey As String)
        Dim tSearchItem As New clsXDATAProfilePlot
        tSearchItem.breakXDataString(entitykey)
        ' One parser instance is reused for each key in turn.
        Dim tb0 As New clsXDATAProfilePlot
        Dim tColl As New List(Of String)
        Dim tr0 As Dictionary(Of String, String).Enumerator

        tr0 = editData.GetEnumerator
        While tr0.MoveNext
            Dim tKeyValuePair As KeyValuePair(Of String, String) = tr0.Current
            tb0.breakXDataString(tKeyValuePair.Key)

            Select Case tb0.source
                Case "BVC", "EVC", "D99"
                    If tb0.groupID2 <> tSearchItem.groupID2 Then Continue While
                    If tb0.curveNumber <> tSearchItem.curveNumber Then Continue While
                    If tb0.roadID <> tSearchItem.roadID Then Continue While
                    If tb0.profileNumber <> tSearchItem.profileNumber Then Continue While
                    If tb0.pageNumber <> tSearchItem.pageNumber Then Continue While
                    ' Matches are collected first and removed after the loop, because removing
                    ' from a Dictionary while enumerating it invalidates the enumerator.
                    tColl.Add(tKeyValuePair.Key)
                Case Else
            End Select


        End While
        Dim ts0 As String

        For Each ts0 In tColl
            editData.Remove(ts0)
        Next
        ' Writes back only when at least one key was removed.
        If tColl.Count > 0 Then Me.saveData()
    End Sub
End Class
Public Class clsStoreDrawingEdits1
    ''' <summary>
    ''' Keyed "road|profile", the same form that addData builds from numbers and readData builds
    ''' from the file name parts.
    ''' </summary>
    Public masterlist As New Dictionary(Of String, clsStoreDrawingEdits0)
    ''' <summary>
    ''' Set on the first readData call, so the folder is scanned at most once per instance.
    ''' </summary>
    Private dataRead As Boolean = False
    ''' <summary>
    ''' Returns Nothing when no edits exist for that road and profile, so callers must check the
    ''' result.
    ''' </summary>
    Public Function returnEditsForRoadProfile(roadNumber As String, profileNumber As String) As clsStoreDrawingEdits0
        Dim tkey As String = roadNumber & "|" & profileNumber
        Dim tPlotData As clsStoreDrawingEdits0
        If masterlist.ContainsKey(tkey) Then
            tPlotData = masterlist(tkey)
            returnEditsForRoadProfile = tPlotData
        Else
            returnEditsForRoadProfile = Nothing
        End If
    End Function
    Public Function findProfiledata(roadNumber As String, profileNumber As String, textkey As String) As String
        If Trim(textkey) = "" Then Return ""
        Dim tPlotData As clsStoreDrawingEdits0
        Dim tkey As String = roadNumber & "|" & profileNumber
        If masterlist.ContainsKey(tkey) Then
            tPlotData = masterlist(tkey)
            Return tPlotData.returnData(textkey)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Builds the lookup key with clsfrmxsectDetailsFlipped from the road, profile and VC number,
    ''' then reads the stored text. Returns True only when the parsed flipFlag is 1; a missing entry
    ''' gives False.
    ''' </summary>
    Public Function vcDetailsFlipped(roadNumber As String, profileNumber As String, vcNumber As Integer) As Boolean
        Dim tsearch As New clsfrmxsectDetailsFlipped
        tsearch.roadID = roadNumber
        tsearch.profileID = profileNumber
        tsearch.vcIPNo = vcNumber
        Dim tkeyNeeded As String = tsearch.makestring
        Dim tdataNeeded As String = findProfiledata(roadNumber, profileNumber, tkeyNeeded)
        If Trim(tdataNeeded) = "" Then Return False
        tsearch.breakDataString(tdataNeeded)
        If tsearch.flipFlag = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub addData(plottype As plotEngineType, xdata As String, roadnumber As Integer, profilenumber As Integer, chainage As Double)
        If Not dataRead Then readData()
        Dim tPlotData As clsStoreDrawingEdits0
        Dim tstringset() As String
        Select Case plottype
            Case plotEngineType.roadprofile
                Dim tkey As String = roadnumber & "|" & profilenumber
                If Not masterlist.ContainsKey(tkey) Then ' dont worry about storing strings and strip0 as blank values not used
                    ' The chainage is recorded only when the set is created; later calls keep the
                    ' first value.
                    tPlotData = New clsStoreDrawingEdits0(roadnumber, profilenumber, chainage, plottype)
                    masterlist.Add(tkey, tPlotData)
                Else
                    tPlotData = masterlist.Item(tkey)
                End If
                ' Blank xdata still creates the set but adds nothing to it.
                If Trim(xdata) <> "" Then
                    tstringset = Split(xdata, "\G#@")
                    tPlotData.addData(tstringset(0), tstringset(1))
                End If
            Case Else

        End Select


    End Sub
    ''' <summary>
    ''' Each set decides whether to write through its own dataAdded flag.
    ''' </summary>
    Public Sub saveData()
        Dim tr0 As Dictionary(Of String, clsStoreDrawingEdits0).Enumerator
        tr0 = masterlist.GetEnumerator
        While tr0.MoveNext
            tr0.Current.Value.saveData()
        End While
    End Sub
    Public Sub New()


    End Sub
    Public Sub readData()
        If dataRead Then Exit Sub
        dataRead = True
        Dim tDir As String = pbFixed(zdat.filePaths.datafolder) & "DrawingEdits\"
        Dim troadnum, tprofilenum As Integer
        Dim tchainage As Double = 0#
        Dim twitready As clsStoreDrawingEdits0
        ' CreateDirectory does nothing if the folder already exists, so the scan below always has
        ' a folder to read.
        My.Computer.FileSystem.CreateDirectory(tDir)
        For Each tFile In My.Computer.FileSystem.GetFiles(tDir, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
            Dim tfilename As String = My.Computer.FileSystem.GetName(tFile)
            ' A name such as Profile-3-2 splits into Profile, 3 and 2; names whose first part is
            ' not PROFILE are ignored.
            Dim tsfilename() As String = Split(tfilename, "-")
            Select Case UCase(tsfilename(0))

                Case "PROFILE"
                    troadnum = Val(tsfilename(1))
                    tprofilenum = Val(tsfilename(2))

                    Dim tKey As String = tsfilename(1) & "|" & tsfilename(2)
                    If Not masterlist.ContainsKey(tKey) Then
                        twitready = New clsStoreDrawingEdits0()
                        masterlist.Add(tKey, twitready)
                    Else
                        twitready = masterlist(tKey)
                    End If
                    ' The set takes its road, profile, chainage and type from the file's header
                    ' line, not from the file name.
                    twitready.readdata(tFile)

            End Select
        Next
    End Sub
    Public Sub deleteKeysProfile(roadnum As Integer, profileNum As Integer, entityKey As String)
        ' A blank entity key, or a road and profile with no set, does nothing.
        If Trim(entityKey) = "" Then Exit Sub
        Dim tKey As String = roadnum & "|" & profileNum
        Dim twitall As clsStoreDrawingEdits0
        If masterlist.ContainsKey(tKey) Then
            twitall = masterlist(tKey)
            twitall.deleteAll(entityKey)
        Else
            Exit Sub
        End If
    End Sub




End Class

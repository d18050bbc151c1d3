' Holds cross-section chainages in chainDictionary, a sorted dictionary keyed by makeKey.
' Iteration therefore runs in chainage order, and chainages that round to the same four decimals
' share one entry. addInitialList has to run first, because it is the only place the dictionary is
' created. The add, remove, interpolate and update methods then merge sections in, joining source
' strings when a key already exists. returnList hands out a window of sections, led by a sentinel
' at index 0, in the form binarySearch expects.
Option Compare Text

Public Class clsSectionManager
    Dim chainDictionary As SortedDictionary(Of String, clsSection2)
    Dim newEntries As SortedDictionary(Of String, clsSection2)
    Dim finalList As List(Of clsSection2)
    Private Declare Function GetTickCount Lib "kernel32" () As Integer
    '....................................................
    Public Function returnOneChainage(key As String) As clsSection2
        ' The key must be built with makeKey. An unknown key gives Nothing rather than an
        ' exception.
        If chainDictionary.ContainsKey(key) Then
            Return chainDictionary(key)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads thelist from index 1, so index 0 is skipped. For each chainage whose key is not yet in
    ''' the dictionary, it appends a new section with that chainage and type. The dictionary itself
    ''' is not changed, so a chainage listed twice in thelist is added twice.
    ''' </summary>
    Public Sub RemoveDuplicates(ByVal updateList As List(Of clsSection2), thelist() As makeChainageListTYPE)
        '...........................................................
        Dim mykey As String
        Dim newsection As clsSection2
        For i As Integer = 1 To UBound(thelist)
            mykey = makeKey(thelist(i).chainage)
            If Not chainDictionary.ContainsKey(mykey) Then
                newsection = New clsSection2
                newsection.gch.chainage = thelist(i).chainage
                newsection.sectionType = thelist(i).sectionTYPE
                updateList.Add(newsection)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Grading items are keyed by chainage plus gradingItem, so several items at one chainage get
    ''' separate entries. remove, update and addExtraList build plain chainage keys and do not match
    ''' these entries.
    ''' </summary>
    Public Sub addGrading(chlist As List(Of clsSection2))
        'only adds new if not already there.  My have to change this
        If chlist.Count = 0 Then
            Exit Sub
        End If
        Dim key As String
        Dim checkItem As clsSection2
        Dim newsource As String
        For Each item As clsSection2 In chlist
            key = makeKey(item.gch.chainage) & item.gradingItem
            If chainDictionary.ContainsKey(key) Then
                checkItem = chainDictionary(key)
                newsource = item.source
                ' Contains is a substring test, so a source already inside the existing one (B
                ' inside AB, for example) is not appended again, and an empty source never is.
                If checkItem.source.Contains(newsource) Then
                Else
                    checkItem.source = checkItem.source & newsource
                End If
            Else
                chainDictionary.Add(key, item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the dictionary in chainage order, skipping sentinels at or below -1.0E+29. Between
    ''' each consecutive pair, makeExtraChainages supplies n chainages, which are read from
    ''' extras(1) to extras(n). The new meshRefinement sections are merged only after the loop,
    ''' because a SortedDictionary cannot be changed while it is being enumerated.
    ''' </summary>
    Public Sub interpolate(alignNum As Integer)
        '---------------------------------------------------------
        Dim previous As Double = -1.0E+30
        Dim n As Integer
        Dim extras(0 To 0) As Double
        Dim newlist As New List(Of clsSection2)
        Dim mysection As clsSection2
        Dim newSection As clsSection2
        Dim first As Boolean = True
        For Each item In chainDictionary
            If item.Value.gch.chainage > -1.0E+29 Then
                n = 0
                If previous > -1.0E+29 Then
                    'adds chainages between the previous chainage and the current chainage
                    makeExtraChainages(alignNum, previous, item.Value.gch.chainage, extras, n)
                    For i As Integer = 1 To n
                        newSection = New clsSection2
                        newSection.gch.chainage = extras(i)
                        newSection.sectionType = CrossSectionTypeEnum.meshRefinement
                        newSection.source = ""
                        newlist.Add(newSection)
                    Next
                End If
                previous = item.Value.gch.chainage
            End If
        Next
        addExtraList(newlist)
    End Sub

    Public Sub addExtraList(startUpList As List(Of clsSection2))
        'only adds new if not already there.  My have to change this
        If startUpList.Count = 0 Then
            Exit Sub
        End If
        Dim key As String
        Dim checkItem As clsSection2
        Dim newsource As String
        For Each item As clsSection2 In startUpList
            key = makeKey(item.gch.chainage)
            If chainDictionary.ContainsKey(key) Then
                checkItem = chainDictionary(key)
                newsource = item.source
                If checkItem.source.Contains(newsource) Then
                Else
                    checkItem.source = checkItem.source & newsource
                End If
            Else
                chainDictionary.Add(key, item)
            End If
        Next
    End Sub

    Public Sub remove(startUpList As List(Of clsSection2))
        If startUpList.Count = 0 Then
            Exit Sub
        End If
        Dim key As String
        For Each item As clsSection2 In startUpList
            key = makeKey(item.gch.chainage)
            If chainDictionary.ContainsKey(key) Then
                chainDictionary.Remove(key)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the dictionary with a new one, discarding its old contents. Chainages at or below
    ''' -100000 are skipped, and duplicate keys merge their sources.
    ''' </summary>
    Public Sub addInitialList(startUpList As List(Of clsSection2))
        chainDictionary = New SortedDictionary(Of String, clsSection2)
        Dim key As String
        Dim checkitem As clsSection2
        Dim newsource As String
        For Each item As clsSection2 In startUpList
            If item.gch.chainage > -100000.0 Then
                key = makeKey(item.gch.chainage)
                If chainDictionary.ContainsKey(key) Then
                    checkitem = chainDictionary(key)
                    newsource = item.source
                    If checkitem.source.Contains(newsource) Then
                    Else
                        checkitem.source = checkitem.source & newsource
                    End If
                Else
                    chainDictionary.Add(key, item)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds 1000000 and formats to nine integer digits and four decimals, so keys from -1000000
    ''' upward have a fixed width and sort as text in numeric order. Example: chainage 123.45 gives
    ''' 001000123.4500, and -50 gives 000999950.0000.
    ''' </summary>
    Public Shared Function makeKey(ch As Double) As String
        '...................................................
        Return Format((1000000.0# + ch), "000000000.0000")
    End Function

    ''' <summary>
    ''' Replaces the chainages tagged with ID by those in updateCh and hands back, through updateCh,
    ''' the chainages that were new. Example with ID X and ignoreNoDesign set: the dictionary holds
    ''' 20 with source AX and 40 with source X, and updateCh holds 20 and 30. Then 20 is marked in
    ''' use and kept. 40 loses X, is left blank and is removed. 30 is added and returned after the
    ''' sentinel.
    ''' </summary>
    Public Function update(ID As String, ByRef updateCh As List(Of clsSection2), ignoreNoDesign As Boolean) As Boolean
        '...........................................................
        Dim start As Integer = GetTickCount
        '
        Dim newch As Double
        Dim keynewitem As String
        Dim currentSect As clsSection2
        '
        Dim removeList = New List(Of String)
        Dim newItemkeys = New List(Of String)
        '
        Dim newList As New Dictionary(Of String, clsSection2)
        ' Repeated chainages in updateCh are collapsed first, merging their sources, so newList
        ' holds one section per key.
        For Each item As clsSection2 In updateCh
            Dim key As String = makeKey(item.gch.chainage)
            If newList.ContainsKey(key) Then
                currentSect = newList(key)
                Dim newsource As String = item.source
                If currentSect.source.Contains(newsource) Then
                Else
                    currentSect.source = currentSect.source & newsource
                End If
            Else
                newList.Add(key, item)
            End If
        Next
        '.................................
        '# removes anything not in new section
        '.................................
        For Each item In chainDictionary
            item.Value.inUse = False
        Next
        '
        For Each item In newList
            If chainDictionary.ContainsKey(item.Key) Then
                currentSect = chainDictionary(item.Key)
                currentSect.inUse = True
                If currentSect.source = "B" Then
                    'do nothing, leave section as is.
                    '   This can happen as the location and found points from the design file are used as chainages when grading.
                Else
                    currentSect.sectionType = item.Value.sectionType
                End If
                ' Under Option Compare Text, InStr ignores case, while the Contains calls do not.
                If InStr(currentSect.source, ID) = 0 Then
                    currentSect.source = currentSect.source & ID
                End If
                removeList.Add(item.Key)
            Else
            End If
        Next
        '.................................
        '# this bit removes this id from all sections and if the section is not in use
        '    (and was not chednged above) removes it from the list
        For Each item In removeList
            newList.Remove(item)
        Next
        '
        newItemkeys = New List(Of String)
        '
        For Each item In chainDictionary
            ' Only sections carrying ID that were not matched above lose it. A section whose
            ' source is then blank is removed.
            If InStr(item.Value.source, ID) > 0 Then
                If Not item.Value.inUse Then
                    item.Value.source = Replace(item.Value.source, ID, "")
                    If Trim(item.Value.source) = "" Then
                        newItemkeys.Add(item.Key)
                    End If
                End If
            End If
        Next
        '
        For Each item In newItemkeys
            chainDictionary.Remove(item)
        Next
        '..................................  removes chainages if	 data not present for a design or existing list when feedback considerd from new files.
        newItemkeys = New List(Of String)
        For Each item In chainDictionary
            ' Unless ignoreNoDesign is set, sections lacking existing or design points are moved
            ' into newList so they return to the caller, and they are added back to the dictionary
            ' below. Their keys cannot clash with newList, because newList holds only keys absent
            ' from the dictionary.
            If item.Value.existing.ptCount = 0 Or item.Value.design.ptCount = 0 Then
                If ignoreNoDesign Then
                Else
                    newList.Add(item.Key, item.Value)
                    newItemkeys.Add(item.Key)
                End If
            End If
        Next
        '
        For Each item In newItemkeys
            chainDictionary.Remove(item)
        Next
        '.................................
        For Each item In newList
            newch = item.Value.gch.chainage
            keynewitem = item.Key
            If chainDictionary.ContainsKey(keynewitem) Then
                'this occurs when chainage entered twice on a grading file but this not match the existing file chainages 
                'therefore not key found.
            Else
                chainDictionary.Add(keynewitem, item.Value)
            End If
        Next
        '
        updateCh = New List(Of clsSection2)
        ' updateCh is ByRef, so the caller receives the new list: a sentinel at -1.0E+30 at index
        ' 0, then the newList sections in the plain Dictionary's order, which is not sorted by
        ' key.
        currentSect = New clsSection2
        currentSect.gch.chainage = -1.0E+30 'ensures takes first chainage
        updateCh.Add(currentSect)
        '
        For Each item In newList
            updateCh.Add(item.Value)
        Next
        Return update
        '
    End Function
    Private Sub fillTempList(ID As String)
        '.................................
    End Sub
    Public Sub listData()
        Dim i As Integer
        Dim newitem As clsSection2
        For Each item As KeyValuePair(Of String, clsSection2) In chainDictionary
        Next
    End Sub

    ''' <summary>
    ''' Starts with a sentinel at -1.0E+13 at index 0, then adds, in chainage order, each section
    ''' that inBetweenWithTolerance places between the myalign start and endingStation. A range
    ''' whose ends differ by more than 0.01 can only narrow that window. For example, a window of 0
    ''' to 500 with a range of 100 to 300 becomes 100 to 300, while a range of 250 to 250 leaves 0
    ''' to 500.
    ''' </summary>
    Public Function returnList(alignNum As Integer, chRangeStart As Double, chRangeEnd As Double) As List(Of clsSection2)
        '.................................
        '....................
        Dim extras(0 To 0) As Double
        Dim newlist As New List(Of clsSection2)
        Dim newsection As New clsSection2
        newsection.gch.chainage = -10000000000000.0#
        newlist.Add(newsection)
        Dim first As Boolean = True
        Dim previous As Double
        Dim currentChainage As Double = myalign(alignNum)
        Dim endaligmchainage As Double = myalign.endingStation(alignNum)
        If Math.Abs(chRangeStart - chRangeEnd) > 0.01 Then
            If currentChainage < chRangeStart Then
                currentChainage = chRangeStart
            End If
            If endaligmchainage > chRangeEnd Then
                endaligmchainage = chRangeEnd
            End If
        End If

        For Each item As KeyValuePair(Of String, clsSection2) In chainDictionary
            If first Then
                first = False
            Else
            End If
            If inBetweenWithTolerance(item.Value.gch.chainage, currentChainage, endaligmchainage, 0.001) Then
                newlist.Add(item.Value)
                previous = item.Value.gch.chainage
            End If
        Next
        Return newlist
    End Function
    Public Sub listNewItems()
    End Sub
    '............
    Public Function binarySearch(value As Double, chList As List(Of clsSection2), ByRef position As Integer) As binaryResult
        '............
        Dim lb As Integer = 1
        Dim ub As Integer = chList.Count - 1
        Dim guess As Integer
        '
        If value <= chList(lb).gch.chainage + 0.001 Then
            position = 1 : Return binaryResult.beforeStart
        End If
        '
        If value >= chList(ub).gch.chainage - 0.001 Then
            position = ub : Return binaryResult.afterEnd
        End If
        '
        Do
            ' CInt rounds a half to even rather than truncating, so 2.5 gives 2 and 3.5 gives 4.
            ' Example with chainages 10, 20, 30, 40 at indices 1 to 4 and a value of 25: the
            ' guesses are 2, 4 and 3, leaving lb at 3 and ub at 2, so position becomes 2 (chainage
            ' 20).
            guess = CInt((lb + ub) / 2)
            If Math.Abs(chList(guess).gch.chainage - value) < 0.001 Then
                position = guess : Return binaryResult.found
            End If
            If chList(guess).gch.chainage < value Then
                lb = guess + 1
            Else
                ub = guess - 1
            End If
            If lb > ub Then
                position = lb - 1 : Return binaryResult.previousValue
            End If
        Loop
    End Function
    '
End Class

''' <summary>
''' Keeps clsOptimise0 entries in a SortedDictionary keyed by makeKey, so they stay in chainage
''' order. Entries are saved to or loaded from "&lt;alName&gt;.optimise.txt" in the data folder, one
''' line each. To match the current sections, call setChainageFlagFalse, then checkChainage for each
''' section, then removeNonCurrentChainages. Skipping the first step keeps stale entries.
''' </summary>
Public Class clsOptimise1
    Public desDat As New Generic.SortedDictionary(Of String, clsOptimise0)
    ''' <summary>
    ''' Linear scan that returns the first match in chainage order. When nothing matches, chainage
    ''' is left untouched.
    ''' </summary>
    Public Function findChainageByRowNumber(ByVal rowNum As Integer, ByRef chainage As Double) As Boolean
        For Each kv As KeyValuePair(Of String, clsOptimise0) In desDat
            If (kv.Value.rowNumber = rowNum) Then
                chainage = kv.Value.chainage
                findChainageByRowNumber = True
                Exit Function
            End If
        Next
        findChainageByRowNumber = False
    End Function
    ''' <summary>
    ''' Must produce the same text as clsOptimise0.makeKey, or findEntry will miss entries that were
    ''' stored under that key.
    ''' </summary>
    Public Function makeKey(ByVal chainage As Double) As String
        makeKey = Format(1000.0# + chainage, "000000000.0000")
    End Function
    Public Function findEntry(ByVal chainage As Double) As clsOptimise0
        Dim key As String = makeKey(chainage)
        If (desDat.ContainsKey(key)) Then
            findEntry = desDat.Item(key)
        Else
            findEntry = Nothing
        End If
    End Function
    ''' <summary>
    ''' An existing entry is only flagged current, keeping its templates, position and roadSection.
    ''' A new entry gets "(Design)" for both templates and batters.
    ''' </summary>
    Public Sub checkChainage(ByVal theSection As torriRia.clsSection2, ByVal position As Integer)
        Dim entry As New clsOptimise0
        Dim ch As Double = theSection.gch.chainage
        entry.chainage = ch
        entry.position = position
        Dim key As String = entry.makeKey
        If (desDat.ContainsKey(key)) Then
            desDat.Item(key).currentChainage = True
        Else
            entry.leftTemplate = "(Design)"
            entry.rightTemplate = "(Design)"
            entry.leftBatter = "(Design)"
            entry.rightBatter = "(Design)"
            entry.currentChainage = True
            entry.roadSection = theSection
            desDat.Add(key, entry)
        End If
    End Sub
    Public Sub removeNonCurrentChainages()

        Dim badEntries As New Generic.List(Of String)
        ' Keys are collected first because removing from a SortedDictionary while enumerating it
        ' throws.
        For Each kv As KeyValuePair(Of String, clsOptimise0) In desDat
            If (Not kv.Value.currentChainage) Then badEntries.Add(kv.Key)
        Next
        For Each key As String In badEntries
            desDat.Remove(key)
        Next
    End Sub
    Public Sub addEntry(ByVal entry As clsOptimise0)
        Dim key As String = entry.makeKey
        ' An entry with the same key is replaced, so in readFromFile the last line for a chainage
        ' wins.
        If (desDat.ContainsKey(key)) Then desDat.Remove(key)
        desDat.Add(key, entry)
    End Sub
    Public Sub writeToFile(alName As String)
        Dim alist As New Generic.List(Of String)
        For Each kv As KeyValuePair(Of String, clsOptimise0) In desDat
            alist.Add(kv.Value.makeARDString)
        Next
        Dim dfile As String = pbFixed(zdat.filePaths.datafolder) & alName & ".optimise.txt"
        System.IO.File.WriteAllLines(dfile, alist.ToArray)

    End Sub
    Public Sub readFromFile(alName As String)
        ' desDat is replaced before the file check, so a missing file leaves it empty. Loaded
        ' entries start with currentChainage False and no roadSection.
        desDat = New Generic.SortedDictionary(Of String, clsOptimise0)
        Dim dfile As String = pbFixed(zdat.filePaths.datafolder) & alName & ".optimise.txt"
        If (Not PBFileExists(dfile)) Then Exit Sub
        Dim lineArray() As String = System.IO.File.ReadAllLines(dfile)
        Dim entry As clsOptimise0
        For Each line As String In lineArray
            entry = New clsOptimise0 : entry.breakString(line)
            Me.addEntry(entry)
        Next
    End Sub
    Public Sub setChainageFlagFalse()
        For Each kv As KeyValuePair(Of String, clsOptimise0) In desDat
            kv.Value.currentChainage = False
        Next
    End Sub
End Class

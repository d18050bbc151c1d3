' Maps code pairs to zone names and keeps a numeric value per zone, alongside a table of codes
' with plot flags. clsCodePairZone1 loads code|zone lines into clsCodePairZone0 records.
' makeZoneDictionary then builds one clsCodePairZone2 per distinct zone, shared between a
' dictionary and a zone-sorted list, and zeroValues resets their values. clsCodePairZone99 keeps a
' copy of such a list against a chainage. clsCodePlotItem1 reads and writes code|flag lines and
' answers whether a code is flagged, and clsColcombo collects distinct strings per column.
Option Compare Text

Imports Teigha.DatabaseServices

Public Class clsCodePairZone0

    Public codePair As String
    Public Zone As String
    Sub New()

    End Sub
    Public Function makestring() As String

        Return codePair & "|" & Zone

    End Function

    Sub breakString(data As String)
        Dim aa() As String
        aa = Split(data, "|")
        On Error Resume Next
        ' Both fields are trimmed and upper-cased. A line without | leaves Zone unset, because On
        ' Error Resume Next skips the failing aa(1) read.
        codePair = Trim(UCase(aa(0)))
        Zone = UCase(Trim(aa(1)))

    End Sub

End Class

Public Class clsCodePairZone2
    Implements IComparable

    Public zone As String
    Public value As Double
    Public valueByDist As Double

    Sub New()

    End Sub
    ''' <summary>
    ''' Equal zones return 0. Under Option Compare Text the comparison
    ''' ignores case.
    ''' </summary>
    Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherZone = CType(obj, clsCodePairZone2)
        If Me.zone < otherZone.zone Then Return -1
        If Me.zone = otherZone.zone Then Return 0
        Return 1
    End Function


End Class


Public Class clsCodePairZone99
    Public chainage As Double
    Public zoneList As List(Of clsCodePairZone2)

    ''' <summary>
    ''' Builds new objects, so later changes to the source zones do not alter this copy. Only zone
    ''' and value are carried over, and valueByDist stays at 0.
    ''' </summary>
    Public Sub cloneTheList(somelist As List(Of clsCodePairZone2))
        zoneList = New List(Of clsCodePairZone2)
        Dim newItem As clsCodePairZone2
        For Each itm In somelist
            newItem = New clsCodePairZone2
            newItem.zone = itm.zone
            newItem.value = itm.value
            zoneList.Add(newItem)
        Next
    End Sub

End Class

Public Class clsCodePairZone1
    Public codezones As New Dictionary(Of String, clsCodePairZone0)
    Public outfname As String

    Public zoneDictionary As Dictionary(Of String, clsCodePairZone2)
    Public zoneList As List(Of clsCodePairZone2)

    Public Sub New(ByVal filename As String)

        outfname = filename
        Call readZoning(filename)

    End Sub
    ''' <summary>
    ''' Must run before zeroValues, which walks zoneDictionary. Blank zones are skipped, and code
    ''' pairs that share a zone produce one entry. The list holds the same objects as the
    ''' dictionary, so a value set through either one shows in both.
    ''' </summary>
    Public Sub makeZoneDictionary()

        Dim zone As String

        zoneDictionary = New Dictionary(Of String, clsCodePairZone2)
        For Each itm In codezones
            zone = Trim(UCase(itm.Value.Zone))
            If zone = "" Then GoTo skipz
            If Not zoneDictionary.ContainsKey(zone) Then
                Dim az = New clsCodePairZone2
                az.zone = zone
                zoneDictionary.Add(zone, az)
            End If
skipz:
        Next
        zoneList = New List(Of clsCodePairZone2)
        For Each itm In zoneDictionary
            zoneList.Add(itm.Value)
        Next
        zoneList.Sort()
    End Sub
    Public Sub readZoning(ByVal filename As String)
        ' ReadAllLines throws when the file is missing, so the constructor needs an existing file.
        Dim lines() As String = IO.File.ReadAllLines(filename)
        codezones = New Dictionary(Of String, clsCodePairZone0)
        Dim c As clsCodePairZone0
        Dim ms As String
        For Each l In lines
            ms = Trim(l)
            If Mid(ms, 1, 1) = "#" Or ms = "" Then GoTo skipi

            c = New clsCodePairZone0
            c.breakString(ms)

            ' If a code pair appears twice, the first line is kept and later ones are ignored.
            If Not codezones.ContainsKey(c.codePair) Then
                codezones.Add(c.codePair, c)
            End If
skipi:
        Next
    End Sub
    Public Sub saveCodeZoning()
        Dim thelist As New List(Of String)
        For Each itm As KeyValuePair(Of String, clsCodePairZone0) In codezones
            thelist.Add(itm.Value.makestring)
        Next
        ' Rewrites the file from the dictionary, so comment and blank lines are not kept.
        IO.File.WriteAllLines(outfname, thelist.ToArray)
    End Sub

    Public Sub zeroValues()
        Dim az As clsCodePairZone2
        For Each itm In zoneDictionary
            az = itm.Value
            az.value = 0
        Next

    End Sub
End Class

Public Class clsCodePlotItem0
    Implements IComparable

    Public code As String
    Public plotFLag As String

    Public Function makeSTring() As String
        Return code & "|" & plotFLag
    End Function
    Sub breakString(ByVal data As String)

        Dim a() As String
        ' Reading a(1) needs a | in the line; without one, the index raises an exception to the
        ' caller.
        a = Split(data, "|")
        code = a(0)
        plotFLag = a(1)

    End Sub
    Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim otherClass = CType(obj, clsCodePlotItem0)
        If Me.code < otherClass.code Then Return -1
        If Me.code = otherClass.code Then Return 0
        Return 1
    End Function

End Class

Public Class clsCodePlotItem1
    Public codes As New Dictionary(Of String, clsCodePlotItem0)

    Private fname As String

    Sub readData()
        Dim lines() As String
        If Not PBFileExists(fname) Then Exit Sub

        lines = IO.File.ReadAllLines(fname)
        Dim anitem As clsCodePlotItem0
        Dim keytxt As String
        For Each l In lines
            anitem = New clsCodePlotItem0
            anitem.breakString(l)
            keytxt = anitem.code
            ' Codes are keyed exactly as read, and a repeated code in the file makes
            ' Dictionary.Add throw.
            codes.Add(keytxt, anitem)
        Next

    End Sub
    ''' <summary>
    ''' Upper-cases the code before using it as a key. For a code that already exists, only the
    ''' stored item's plot flag is updated, so the passed item is added only when the code is new.
    ''' </summary>
    Sub addItem(ByVal item As clsCodePlotItem0)
        item.code = UCase(item.code)
        Dim key As String = item.code
        If codes.ContainsKey(key) Then
            Dim cell As clsCodePlotItem0
            cell = codes.Item(key)
            cell.plotFLag = item.plotFLag
        Else
            codes.Add(key, item)
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases the code and cuts it at the first *, and for datum codes also at the first -;
    ''' for example, ab-2*x with isDatum becomes AB. The result is True only when the stored flag is
    ''' exactly 1, and unknown codes give False.
    ''' </summary>
    Function checkSetting(code As String, isDatum As Boolean) As Boolean
        code = UCase(code)

        Dim aa() As String
        aa = Split(code, "*")
        code = aa(0)

        If isDatum Then
            aa = Split(code, "-")
            code = aa(0)
        End If

        If codes.ContainsKey(code) Then
            Dim an As clsCodePlotItem0
            an = codes(code)
            If an.plotFLag = "1" Then
                checkSetting = True
            Else
                checkSetting = False
            End If
        Else
            checkSetting = False
        End If
    End Function
    Sub saveData()
        Dim store As List(Of String) = New List(Of String)
        For Each acode In codes
            store.Add(acode.Value.makeSTring)
        Next
        IO.File.WriteAllLines(fname, store.ToArray)

    End Sub

    Sub New()

        fname = zdat.filePaths.datafolder & "ARD_Road_PlotCodes.txt"

    End Sub
End Class


Public Class clsColcombo

    Private Structure StringArrTYPE
        Dim sData() As String
    End Structure

    ''' <summary>
    ''' Has twenty-one columns, indexes 0 to 20. Each array starts with one slot, slot 0 is never
    ''' filled, and items are stored from index 1.
    ''' </summary>
    Private data(20) As StringArrTYPE

    Public Sub New()
        Dim a As Integer
        For a = 0 To 20
            ReDim data(a).sData(0)
        Next
    End Sub

    ''' <summary>
    ''' If newItem matches an entry in the column regardless of case, the stored spelling is
    ''' returned; otherwise newItem is appended and returned unchanged.
    ''' </summary>
    Public Function addItem(column As Integer, newItem As String) As String

        Dim i As Integer
        Dim UCaseItem As String

        For i = 1 To UBound(data(column).sData)
            UCaseItem = UCase(data(column).sData(i))
            If UCaseItem = UCase(newItem) Then
                Return data(column).sData(i)
            End If
        Next
        i = UBound(data(column).sData) + 1
        ReDim Preserve data(column).sData(i)
        data(column).sData(i) = newItem
        Return newItem
    End Function

    ''' <summary>
    ''' Sorts the column in place, copies the non-blank entries into a new array from index 0 and
    ''' adds a trailing empty string. For example, stored entries b, A and a blank give A, b and an
    ''' empty string, because Option Compare Text makes the sort ignore case.
    ''' </summary>
    Public Function returnArray(column As Integer) As String()
        pbSortString(data(column).sData, UBound(data(column).sData), 1)
        Dim i As Integer
        Dim x(UBound(data(column).sData)) As String
        Dim j As Integer = -1
        For i = 1 To UBound(data(column).sData)
            If Trim(data(column).sData(i)) <> "" Then
                j = j + 1
                x(j) = data(column).sData(i)

            End If

        Next
        j = j + 1
        x(j) = ""
        ReDim Preserve x(j)
        Return x.Clone

    End Function

    ''' <summary>
    ''' Gap-halving sort: each pass compares elements limit apart, and switch records the last swap
    ''' so the next pass can stop earlier. Passes repeat at one gap until none swaps, then limit is
    ''' halved.
    ''' </summary>
    Private Sub pbSortString(ByRef SortArray() As String, MaxRow As Integer, Optional minRow As Integer = 1)
        Dim i As Integer
        Dim x As String
        Dim limit As Integer
        Dim switch As Integer
        Dim lastRow As Integer
        limit = (MaxRow - minRow + 1) \ 2
        While limit > 0
            lastRow = MaxRow - limit
            Do
                switch = 0
                For i = minRow To lastRow
                    If SortArray(i) > SortArray(i + limit) Then
                        x = SortArray(i)
                        SortArray(i) = SortArray(i + limit)
                        SortArray(i + limit) = x
                        switch = i
                    End If
                Next i
                lastRow = switch - limit
            Loop While switch
            limit \= 2
        End While
    End Sub

End Class

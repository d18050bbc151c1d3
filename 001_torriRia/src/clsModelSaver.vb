' Keeps named lists of strings in memory and saves them to a text file whose path is set through
' fileName. The file is loaded on first need: each lookup, store, list or delete method calls
' readInData once, and writeOutData writes the table back only after that load has run. Set
' fileName before the first such call, because the load is never repeated. Lookups match names
' after trimming and upper-casing, and arrays are used from index 1 with slot 0 left empty.
' Interface-typed lists are stored as their makeStr1 strings and rebuilt through
' modelManClassFactory when read.
Option Compare Text

Imports RoadsDrainsCommunicator
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsModelSaver
    ''' <summary>
    ''' One named entry; data holds its strings at indexes 1 to UBound, and element 0 is unused.
    ''' </summary>
    Private Structure saveTYPE
        Dim name As String
        Dim data() As String
    End Structure

    ''' <summary>
    ''' Starts with only the empty slot 0, so UBound equals the number of entries and 0 means the
    ''' table is empty.
    ''' </summary>
    Private savedData() As saveTYPE
    ''' <summary>
    ''' Set as soon as readInData starts, even when no file is found, so the file is read at most
    ''' once per instance. It also lets writeOutData tell whether the table was ever loaded.
    ''' </summary>
    Private dataRead As Boolean
    Private theFIleName As String

    ''' <summary>
    ''' Sets up an empty table and does not touch the file; loading waits until a method needs the
    ''' data.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim savedData(0)
        dataRead = False
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Fills dataOut with objects rebuilt from the named entry's strings, at indexes 1 to n. When
    ''' no name matches, dataOut is a single empty slot with UBound 0. A slot stays Nothing when the
    ''' factory gives Nothing for its string, so callers must check each element.
    ''' </summary>
    Public Sub returnData(ByRef name As String, ByRef dataOut() As RoadsDrainsCommunicator.ITrimming)

        Dim count, i As Integer
        Dim theItem As RoadsDrainsCommunicator.ITrimming
        Dim tStr As String

        If dataRead = False Then Call readInData()

        ReDim dataOut(0)

        For count = 1 To UBound(savedData)
            If Trim(UCase(name)) = Trim(UCase(savedData(count).name)) Then
                ReDim dataOut(UBound(savedData(count).data))
                For i = 1 To UBound(dataOut)
                    tStr = savedData(count).data(i)
                    ' theItem is filled through the factory's ByRef argument.
                    modelManClassFactory(tStr, theItem)
                    If Not theItem Is Nothing Then dataOut(i) = theItem
                Next i
                Exit For
            End If
        Next count
    End Sub

    ''' <summary>
    ''' String overload: copies the named entry's strings unchanged, and gives a one-slot array when
    ''' the name is absent.
    ''' </summary>
    Public Sub returnData(ByRef name As String, ByRef dataOut() As String)

        Dim count, i As Integer
        Dim tStr As String

        If dataRead = False Then Call readInData()

        ReDim dataOut(0)

        For count = 1 To UBound(savedData)
            If Trim(UCase(name)) = Trim(UCase(savedData(count).name)) Then
                ReDim dataOut(UBound(savedData(count).data))
                For i = 1 To UBound(dataOut)
                    tStr = savedData(count).data(i)
                    dataOut(i) = tStr
                Next i
                Exit For
            End If
        Next count
    End Sub

    Public Function classFactory(ByVal name As String) As RoadsDrainsCommunicator.ITrimming
        Select Case name
            Case "abcd"
        End Select

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the 1-based list index, or 0 when the name is absent. Both names are trimmed
    ''' here.
    ''' </summary>
    Public Function checkForName(ByRef name As String) As Integer
        Dim count As Integer

        ' The load happens here as well, so writeItemIntoCombo and returnPipeData can index
        ' savedData directly with the result.
        If dataRead = False Then Call readInData()

        For count = 1 To UBound(savedData)
            If Trim(UCase(name)) = Trim(UCase(savedData(count).name)) Then
                Return count
            End If
        Next count
        Return 0
    End Function

    ''' <summary>
    ''' Stores dataIn under name, replacing that entry's strings, or appends a new entry when the
    ''' name is absent. Each item is saved as its makeStr1 string, read from index 1, and slot 0 of
    ''' dataIn is ignored. Example: a new name with a dataIn UBound of 3, added to a table of 2
    ''' entries, becomes entry 3 holding data(1..3).
    ''' </summary>
    Public Sub passInData(ByRef name As String, ByRef dataIn() As RoadsDrainsCommunicator.ITrimming)

        Dim nameNumber As Integer
        Dim dataNumber As Integer
        Dim i As Integer

        If dataRead = False Then Call readInData()

        i = 0
        nameNumber = 0
        For dataNumber = 1 To UBound(savedData)
            If Trim(UCase(name)) = Trim(UCase(savedData(dataNumber).name)) Then
                nameNumber = dataNumber
                Exit For
            End If
        Next dataNumber

        If nameNumber = 0 Then
            ' New entries go at the end, and the stored name keeps the caller's spelling and
            ' spacing.
            nameNumber = UBound(savedData) + 1
            ReDim Preserve savedData(nameNumber)
            ReDim savedData(nameNumber).data(0)
            savedData(nameNumber).name = name
        End If

        ' The old strings are discarded, so the new list replaces the stored one rather than
        ' merging with it.
        ReDim savedData(nameNumber).data(UBound(dataIn))
        i = 0
        For dataNumber = 1 To UBound(dataIn)
            i = i + 1
            savedData(nameNumber).data(i) = dataIn(i).makeStr1
        Next dataNumber
    End Sub

    ''' <summary>
    ''' String overload with the same name matching and replacement rules.
    ''' </summary>
    Public Sub passInData(ByRef name As String, ByRef dataIn() As String)

        Dim nameNumber As Integer
        Dim dataNumber As Integer
        Dim i As Integer

        If dataRead = False Then Call readInData()

        i = 0
        nameNumber = 0
        For dataNumber = 1 To UBound(savedData)
            If Trim(UCase(name)) = Trim(UCase(savedData(dataNumber).name)) Then
                nameNumber = dataNumber
                Exit For
            End If
        Next dataNumber

        If nameNumber = 0 Then
            nameNumber = UBound(savedData) + 1
            ReDim Preserve savedData(nameNumber)
            ReDim savedData(nameNumber).data(0)
            savedData(nameNumber).name = name
        End If

        ReDim savedData(nameNumber).data(UBound(dataIn))
        i = 0
        For dataNumber = 1 To UBound(dataIn)
            i = i + 1
            savedData(nameNumber).data(i) = dataIn(i)
        Next dataNumber
    End Sub

    ''' <summary>
    ''' Reads the layout that writeOutData writes: an entry count, then for each entry its name, a
    ''' string count and that many strings, each taken with fileGetASC. dataRead is set first, so a
    ''' missing file or unset path leaves the empty table in place and is not retried.
    ''' </summary>
    Private Sub readInData()
        Dim fileRead As clsMyFileRead
        Dim saveVersion As Integer
        Dim dataNumber, saveCount, numberOfDatas As Integer

        dataRead = True
        If Not PBFileExists(theFIleName) Then Exit Sub
        If Trim(theFIleName) = "" Then Exit Sub

        fileRead = New clsMyFileRead(theFIleName)

        Call fileGetASC(fileRead, saveVersion)

        ' Replaces the table with one sized by the count read from the file.
        ReDim savedData(saveVersion)

        For saveCount = 1 To saveVersion
            Call fileGetASC(fileRead, savedData(saveCount).name)
            Call fileGetASC(fileRead, numberOfDatas)
            ReDim savedData(saveCount).data(numberOfDatas)
            For dataNumber = 1 To numberOfDatas
                Call fileGetASC(fileRead, savedData(saveCount).data(dataNumber))
            Next dataNumber
        Next saveCount
    End Sub

    ''' <summary>
    ''' Converts the table to lines with filePutASC, in the layout readInData expects, and
    ''' overwrites the file in one call. It does nothing if the table was never loaded, so an
    ''' instance that was never used cannot replace an existing file with an empty table.
    ''' </summary>
    Public Sub writeOutData()
        Dim saveCount, dataNumber As Integer

        If dataRead = False Then Exit Sub
        Dim writer As New List(Of String)

        Call filePutASC(writer, UBound(savedData))

        For saveCount = 1 To UBound(savedData)
            Call filePutASC(writer, savedData(saveCount).name)
            Call filePutASC(writer, UBound(savedData(saveCount).data))
            For dataNumber = 1 To UBound(savedData(saveCount).data)
                Call filePutASC(writer, savedData(saveCount).data(dataNumber))
            Next dataNumber
        Next saveCount
        System.IO.File.WriteAllLines(theFIleName, writer.ToArray)
    End Sub

    ''' <summary>
    ''' Path used by both loading and saving.
    ''' </summary>
    Public WriteOnly Property fileName() As String
        Set(ByVal value As String)
            theFIleName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns every entry name in data(1..n), passed through PBSortStringArray over indexes 1 to
    ''' n; an empty table gives a one-slot array.
    ''' </summary>
    Public Sub returnList(ByRef data() As String)
        Dim count As Integer

        If dataRead = False Then Call readInData()

        ReDim data(UBound(savedData))
        For count = 1 To UBound(data)
            data(count) = savedData(count).name
        Next count
        Call PBSortStringArray(data, UBound(data), 1)
    End Sub

    ''' <summary>
    ''' Refills combo with the non-blank entry names and shows listData(1) as its text. An empty
    ''' table leaves the combo cleared.
    ''' </summary>
    Public Sub writeIntoCombo(ByRef combo As System.Windows.Forms.ComboBox)
        Dim listData() As String

        Call returnList(listData)

        combo.Items.Clear()
        If UBound(listData) < 1 Then Exit Sub

        For i As Integer = 1 To UBound(listData)
            If Trim(listData(i)) <> "" Then
                Call combo.Items.Add(listData(i))
            End If
        Next i

        ' The first name is shown even if it is blank, because the blank filter applies only to
        ' the items.
        combo.Text = listData(1)
    End Sub
    ''' <summary>
    ''' Fills combo with one entry's strings; an unknown name only clears it.
    ''' </summary>
    Public Sub writeItemIntoCombo(ByRef listName As String, ByRef combo As System.Windows.Forms.ComboBox)
        Dim index As Integer
        Dim sortedData() As String

        index = checkForName(listName)
        If index = 0 Then
            combo.Items.Clear()
            Exit Sub
        End If

        ' The copy is sorted so that the stored entry keeps its order.
        sortedData = VB6.CopyArray(savedData(index).data)
        Call PBSortStringArray(sortedData, UBound(sortedData), 1)

        combo.Items.Clear()
        If UBound(sortedData) < 1 Then Exit Sub

        For i As Integer = 1 To UBound(sortedData)
            Call combo.Items.Add(sortedData(i))
        Next i

        combo.Text = sortedData(1)
    End Sub

    ''' <summary>
    ''' Builds one field "|    |" followed by each of the entry's strings and a pipe. For example,
    ''' strings that come back from the sort as a, b give "|    |a|b|". An unknown name yields the
    ''' prefix alone.
    ''' </summary>
    Public Sub returnPipeData(ByRef listName As String, ByRef listT As String)
        Dim index As Integer
        Dim sortedData() As String

        index = checkForName(listName)
        If index = 0 Then
            listT = "|    |"
            Exit Sub
        End If

        sortedData = VB6.CopyArray(savedData(index).data)
        Call PBSortStringArray(sortedData, UBound(sortedData), 1)

        listT = "|    |"
        For i As Integer = 1 To UBound(sortedData)
            listT = listT & sortedData(i) & "|"
        Next i
    End Sub


    ''' <summary>
    ''' Joins the entry names with a pipe after each, so names A and B give "A|B|". An empty table
    ''' gives "".
    ''' </summary>
    Public Sub returnHeadsAsPipe(ByRef tStr As String)
        Dim listData() As String

        Call returnList(listData)
        tStr = ""
        If UBound(listData) < 1 Then Exit Sub

        For i As Integer = 1 To UBound(listData)
            tStr = tStr & listData(i) & "|"
        Next i

    End Sub

    ''' <summary>
    ''' Removes every entry whose name matches ignoring case, without trimming, and returns True. It
    ''' returns False and changes nothing when the table holds one entry or none. True is returned
    ''' even when no name matched.
    ''' </summary>
    Public Function delete(ByRef name As String) As Boolean
        Dim count, newCount As Integer
        Dim tArray() As saveTYPE

        If dataRead = False Then Call readInData()

        If UBound(savedData) <= 1 Then Return False
        ReDim tArray(UBound(savedData))

        For count = 1 To UBound(savedData)
            If UCase(name) <> UCase(savedData(count).name) Then
                newCount = newCount + 1
                tArray(newCount) = savedData(count)
            End If
        Next count

        ' Shrinks the copy to the number of entries kept before it replaces the table.
        ReDim Preserve tArray(newCount)
        savedData = VB6.CopyArray(tArray)
        Return True
    End Function
End Class

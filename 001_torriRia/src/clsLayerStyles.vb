' Keeps named lists of strings in a text file whose path comes through fileName. The file is read
' once, on the first call that needs the data, and writeOutData saves the whole table back in the
' same count-prefixed layout. Entries sit in savedData from index 1, with slot 0 unused, and each
' entry's lines also start at 1. Lines tagged LAYERSTYLE have their two display-order fields
' passed through cboTsLayerStyle.subsText after loading and subsNumber before saving, so memory
' and disk hold different forms. The other methods fill ComboBoxes and pipe-separated strings from
' the names or from one list.
Option Compare Text
Option Strict On
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports torriRia.modStandardRoutines
Imports torriRia.stringConstants
Public Class clsLayerStyles
    ''' <summary>
    ''' Slot 0 is never used, so UBound is also the number of entries.
    ''' </summary>
    Private savedData() As saveTYPE
    ''' <summary>
    ''' Set on the first load attempt, even when no file exists; writeOutData does nothing until it
    ''' is set.
    ''' </summary>
    Private dataRead As Boolean

    Private theFIleName As String
    Private Structure saveTYPE
        Dim name As String
        Dim data() As String
    End Structure

    Private Sub Class_Initialize_Renamed()
        ReDim savedData(0)
        dataRead = False
    End Sub

    Public Sub New()
        MyBase.New()

        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Matches the name ignoring case and outer spaces. If nothing matches, dataOut is left as a
    ''' single empty slot with UBound 0.
    ''' </summary>
    Public Sub returnData(ByRef name As String, ByRef dataOut() As String)

        If dataRead = False Then Call readInData()
        ReDim dataOut(0)
        Dim i As Integer
        For i = 1 To UBound(savedData)
            If Trim(UCase(name)) = Trim(UCase(savedData(i).name)) Then
                dataOut = CType(VB6.CopyArray(savedData(i).data), String())
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the entry index, or 0 when nothing matches, because the function then falls through
    ''' with the Integer default. Only the argument is trimmed; the stored name is compared as it
    ''' is.
    ''' </summary>
    Public Function checkForName(ByRef name As String) As Integer

        If dataRead = False Then Call readInData()

        Dim i As Integer
        For i = 1 To UBound(savedData)
            If Trim(UCase(name)) = UCase(savedData(i).name) Then
                Return i
            End If
        Next

    End Function

    ''' <summary>
    ''' Replaces the lines of a matching entry or appends a new one; for example, with three entries
    ''' an unknown name goes to index 4. The name is stored as passed, untrimmed.
    ''' </summary>
    Public Sub passInData(ByRef name As String, ByRef dataIn() As String)

        If dataRead = False Then Call readInData()

        Dim i As Integer
        Dim save As Integer = 0
        For i = 1 To UBound(savedData)
            If Trim(UCase(name)) = Trim(UCase(savedData(i).name)) Then
                save = i
                Exit For
            End If
        Next
        If save = 0 Then
            save = UBound(savedData) + 1
            ReDim Preserve savedData(save)
            ReDim savedData(save).data(0)
            savedData(save).name = name
        End If
        savedData(save).data = CType(VB6.CopyArray(dataIn), String())

    End Sub

    ''' <summary>
    ''' The file holds an entry count, then for each entry its name, its line count and that many
    ''' lines; slot 0 of each data array stays empty.
    ''' </summary>
    Private Sub readInData()

        ' Set before the checks so a missing or unnamed file is not looked for again.
        dataRead = True

        If PBFileExists(theFIleName) = False Then Return
        If Trim(theFIleName) = vbNullString Then Return

        Dim inFile As New clsMyFileRead
        Call inFile.open(theFIleName)

        Dim i, j, number As Integer
        Dim dataPoint As Integer
        Call fileGetASC(inFile, number)


        ReDim savedData(number)

        Dim tempData As New saveTYPE

        For i = 1 To number
            Call fileGetASC(inFile, tempData.name)
            Call fileGetASC(inFile, dataPoint)
            ' ReDim allocates a fresh array on each pass, so reusing tempData does not make
            ' entries share lines.
            ReDim tempData.data(dataPoint)

            For j = 1 To dataPoint
                Call fileGetASC(inFile, tempData.data(j))
            Next
            Call subsText(tempData)
            savedData(i) = tempData
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds each LAYERSTYLE line in place with converted display-order fields. Blank lines,
    ''' including the empty slot 0, and lines with other tags are left alone.
    ''' </summary>
    Private Sub subsText(ByRef temp As saveTYPE)

        Dim i As Integer
        Dim words As New clsStringIdentifier
        Dim item As clsDefaultsLayerStyleItem
        For i = 0 To UBound(temp.data)
            If Trim(temp.data(i)) <> vbNullString Then
                words.splitString(temp.data(i))
                Select Case words.stringID
                    Case "LAYERSTYLE"
                        item = New clsDefaultsLayerStyleItem
                        Call item.breakString(temp.data(i))
                        item.cboDIsplayOrderOne = cboTsLayerStyle.subsText(item.cboDIsplayOrderOne)
                        item.cboDisplayOrderTwo = cboTsLayerStyle.subsText(item.cboDisplayOrderTwo)

                        temp.data(i) = item.makeARDString
                    Case Else

                End Select
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Same pass as subsText but with subsNumber; it is called only on copies while saving.
    ''' </summary>
    Private Sub subsNumber(ByRef temp As saveTYPE)

        Dim i As Integer
        Dim words As New clsStringIdentifier
        Dim item As clsDefaultsLayerStyleItem
        For i = 0 To UBound(temp.data)
            If Trim(temp.data(i)) <> vbNullString Then
                words.splitString(temp.data(i))
                Select Case words.stringID
                    Case "LAYERSTYLE"
                        item = New clsDefaultsLayerStyleItem
                        Call item.breakString(temp.data(i))
                        item.cboDIsplayOrderOne = cboTsLayerStyle.subsNumber(item.cboDIsplayOrderOne)
                        item.cboDisplayOrderTwo = cboTsLayerStyle.subsNumber(item.cboDisplayOrderTwo)

                        temp.data(i) = item.makeARDString
                    Case Else

                End Select
            End If
        Next i
    End Sub
    Public Sub writeOutData()

        ' Nothing is written until the data has been loaded, so a table that was never read cannot
        ' replace the file.
        If dataRead = False Then Return
        If Trim(theFIleName) = vbNullString Then Return

        Dim outData As New List(Of String)

        Dim i, j As Integer
        Dim temp As saveTYPE
        Call filePutASC(outData, UBound(savedData))
        For i = 1 To UBound(savedData)
            temp = savedData(i)
            ' After the structure copy, temp still points at the stored array, so the lines are
            ' copied first. Otherwise subsNumber would also rewrite the in-memory entry.
            temp.data = CType(VB6.CopyArray(savedData(i).data), String())
            Call subsNumber(temp)
            Call filePutASC(outData, temp.name)
            Call filePutASC(outData, UBound(temp.data))
            For j = 1 To UBound(temp.data)
                Call filePutASC(outData, temp.data(j))
            Next
        Next i

        IO.File.WriteAllLines(theFIleName, outData.ToArray)

    End Sub

    ''' <summary>
    ''' Must be set before the first call that loads data, because loading is tried only once.
    ''' </summary>
    Public WriteOnly Property fileName() As String
        Set(ByVal value As String)

            theFIleName = value

        End Set
    End Property

    ''' <summary>
    ''' Returns the names in slots 1 to n, sorted with PBSortStringArray, and leaves slot 0 empty.
    ''' </summary>
    Public Sub returnList(ByRef data() As String)

        If dataRead = False Then Call readInData()

        ReDim data(UBound(savedData))
        Dim i As Integer

        For i = 1 To UBound(data)
            data(i) = savedData(i).name
        Next i
        Call PBSortStringArray(data, UBound(data), 1)

    End Sub

    Sub writeIntoCombo(ByRef combo As ComboBox)
        Dim data() As String
        Call returnList(data)
        combo.Items.Clear()
        ' With no entries the combo is left cleared; otherwise the first sorted name becomes its
        ' text.
        If UBound(data) < 1 Then Return
        Dim i As Integer

        For i = 1 To UBound(data)
            If Trim(data(i)) <> vbNullString Then
                combo.Items.Add(data(i))
            End If
        Next i
        combo.Text = data(1)

    End Sub

    ''' <summary>
    ''' Sorts a copy of one list's lines so the stored order stays unchanged. An unknown name leaves
    ''' the combo empty.
    ''' </summary>
    Sub writeItemIntoCombo(ByRef listName As String, ByRef combo As ComboBox)

        Dim ind As Integer = Me.checkForName(listName)
        Dim i As Integer
        Dim tempData() As String = If(ind = 0, New String(0) {}, CType(VB6.CopyArray(savedData(ind).data), String()))
        Call PBSortStringArray(tempData, UBound(tempData), 1)

        combo.Items.Clear()
        If UBound(tempData) < 1 Then Return
        For i = 1 To UBound(tempData)
            combo.Items.Add(tempData(i))
        Next i

        combo.Text = tempData(1)

    End Sub
    ''' <summary>
    ''' Starts with a four-space item; for example, lines B and A give "|    |A|B|", and an unknown
    ''' name gives "|    |".
    ''' </summary>
    Sub returnPipeData(ByRef listName As String, ByRef listT As String)

        Dim ind As Integer = Me.checkForName(listName)
        Dim i As Integer
        Dim tempData() As String = If(ind = 0, New String(0) {}, CType(VB6.CopyArray(savedData(ind).data), String()))
        Call PBSortStringArray(tempData, UBound(tempData), 1)

        listT = "|    |"
        For i = 1 To UBound(tempData)
            listT = listT & tempData(i) & "|"
        Next i


    End Sub
    ''' <summary>
    ''' For example, names B and A give "A|B|"; the result is empty when there are no entries.
    ''' </summary>
    Sub returnHeadsAsPipe(ByRef tStr As String)

        Dim data() As String
        Call returnList(data)
        tStr = vbNullString

        If UBound(data) < 1 Then Return
        Dim i As Integer

        For i = 1 To UBound(data)
            tStr = tStr & data(i) & "|"
        Next i

    End Sub
    ''' <summary>
    ''' Drops every entry whose name matches ignoring case; for example, A, B, C minus B leaves A, C
    ''' with UBound 2. It returns True even when nothing matched, and it does not load the file
    ''' itself.
    ''' </summary>
    Function delete(ByRef name As String) As Boolean

        ' A table with one entry or none is left unchanged.
        If UBound(savedData) <= 1 Then Return False

        Dim temp() As saveTYPE
        ReDim temp(UBound(savedData))
        Dim i, j As Integer
        For i = 1 To UBound(savedData)
            If UCase(name) <> UCase(savedData(i).name) Then
                j = j + 1
                temp(j) = savedData(i)
            End If
        Next i
        ReDim Preserve temp(j)
        savedData = CType(VB6.CopyArray(temp), saveTYPE())

        Return True

    End Function

End Class

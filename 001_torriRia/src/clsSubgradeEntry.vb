' Provides the types for subgrade layer lookup tables, a per-road list of selected file names, and
' per-label subgrade entries written as pipe-separated lines. clsSubgradeEntry2.readFile builds
' groups keyed by layer count. Each group holds slope ranges, and each range holds layer settings.
' lookupSlope returns the first range that matches a layer count and a slope. clsSubGradeFiles
' keeps its list in step with column 0 of a DataGridView. With Option Compare Text, string
' equality here, such as the setting test in the merge, ignores case.
Option Compare Text
Public Class clsSubgradeEntry0
    Public layerNumber As Integer
    Public setting As String
    Public value As Double
    Public Sub New()

    End Sub
End Class
Public Class clsSubgradeEntry1MaxNumList
    ''' <summary>
    ''' lastLayerNum is the layer count that lookupSlope compares with numberOfLayers.
    ''' </summary>
    Public lastLayerNum As Integer
    Public layerList As List(Of clsSubgradeEntry1)
    Public Sub New()
        layerList = New List(Of clsSubgradeEntry1)
    End Sub
End Class
Public Class clsSubGradeFiles
    Public fileNameList As List(Of String)
    Private filename As String
    Public Sub New(roadName As String)
        fileNameList = New List(Of String)
        ' There is no separator or extension after the road name, so road "R1" gives
        ' "SubGrList-R1subgrFileSel".
        filename = pbFixed(zdat.filePaths.datafolder) & "SubGrList-" & roadName & "subgrFileSel"
        readData()
    End Sub

    Public Sub readData()
        fileNameList = New List(Of String)
        If PBFileExists(filename) Then
            Dim dataArray() As String = System.IO.File.ReadAllLines(filename)
            ' Lines are added exactly as read, including blank ones. readFromFlex drops blanks.
            fileNameList.AddRange(dataArray)
        End If
    End Sub

    Public Sub writeDataToFile()
        ' The whole file is overwritten with the current list.
        System.IO.File.WriteAllLines(filename, fileNameList.ToArray)
    End Sub

    Public Sub writeToFlex(flexgrid As DataGridView)
        Dim counter As Integer = -1
        clearFlex(flexgrid, False)
        For Each item In fileNameList
            counter = counter + 1
            ' A row is added whenever the grid has no row beyond the current one, so the grid
            ' always keeps at least one spare row. For example, 3 items need 4 rows.
            If counter + 2 > flexgrid.Rows.Count Then
                flexgrid.Rows.Add()
            End If
            flexgrid.Rows.Item(counter).Cells(0).Value = item
        Next item
    End Sub
    Public Sub readFromFlex(flexGrid As DataGridView)
        fileNameList = New List(Of String)
        For n = 0 To flexGrid.Rows.Count - 1
            ' Empty cells and whitespace-only cells are skipped, and kept values are trimmed.
            If Trim(flexGrid.Rows.Item(n).Cells(0).Value) <> "" Then
                fileNameList.Add(Trim(flexGrid.Rows.Item(n).Cells(0).Value))
            End If
        Next n
    End Sub

    Public Sub addItem(ByVal itemmm As String, flexGrid As DataGridView)
        ' The grid is read back first so edits already typed into it survive the rewrite.
        readFromFlex(flexGrid)
        fileNameList.Add(itemmm)

        writeToFlex(flexGrid)

    End Sub

End Class

Public Class clsSubgradeEntry1
    Public slope1 As Double
    Public slope2 As Double
    Public lookUpList As List(Of clsSubgradeEntry0)

    Public Sub New()
        lookUpList = New List(Of clsSubgradeEntry0)
    End Sub

    Public Sub swapSlopes()
        ' Orders the pair so that slope1 holds the lower value.
        If slope1 > slope2 Then swapDouble(slope1, slope2)

    End Sub

End Class

Public Class clsSubgradeEntryLabels3
    Public startchainage As Double
    Public endChainage As Double
    Public label1 As String
    Public label2 As String
    Public chainageNo As Integer

    Public layerNumber As Integer
    Public setting As String
    Public value As Double

    Public Sub New()

    End Sub

    Function makeKey() As String
        ' The key is uppercased, trimmed labels plus the layer number. For example, labels " a "
        ' and "b" with layer 2 give "A-B-2".
        makeKey = Trim(UCase(label1)) & "-" & Trim(UCase(label2)) & "-" & layerNumber.ToString
    End Function

    Public Function makeString() As String
        ' breakString reads this layout back by index: 1 and 2 are the chainages, 3 and 4 the
        ' labels, then layer, setting and value. The spaces around each "|" are removed by Trim or
        ' ignored by Val.
        makeString = "SUBGR-1" & "   |   " & startchainage.ToString & "   |   " & endChainage.ToString & "   |   " & label1 & "   |   " & label2 & "   |   " & layerNumber.ToString & "   |   " & setting & "   |   " & value.ToString
    End Function

    Public Function makeStringWiden() As String
        makeStringWiden = "Widen" & "   |   " & startchainage.ToString & "   |   " & endChainage.ToString
    End Function

    Public Sub breakString(data As String)
        ' There is no Try here, so a line with fewer than eight pieces raises an exception.
        Dim bits() As String = Split(data, "|")
        startchainage = Val(bits(1))
        endChainage = Val(bits(2))
        label1 = Trim(bits(3))
        label2 = Trim(bits(4))
        layerNumber = Val(bits(5))
        setting = Trim(bits(6))
        value = Val(bits(7))


    End Sub

    Function fid() As String
        fid = "SUBGR-1"
    End Function
End Class

Public Class clsSubgradeEntryMerge4
    Public mergeSubGrList As List(Of clsSubgradeEntryLabels3)
    Public Sub New()
        mergeSubGrList = New List(Of clsSubgradeEntryLabels3)
    End Sub

    ''' <summary>
    ''' An entry is merged into the last one when its chainageNo follows directly, its setting
    ''' matches and its value is within 0.001. Labels and layerNumber are not compared. For example,
    ''' last entry 5 "D" 0.3 and new entry 6 "d" 0.3004 with start 120 become one entry ending at
    ''' 120 with chainageNo 6.
    ''' </summary>
    Public Sub addEntryToList(ByVal entry As clsSubgradeEntryLabels3)
        If mergeSubGrList.Count = 0 Then
            mergeSubGrList.Add(entry)
        Else
            Dim Last As clsSubgradeEntryLabels3 = mergeSubGrList.Item(mergeSubGrList.Count - 1)
            If entry.chainageNo - Last.chainageNo = 1 And entry.setting = Last.setting And Math.Abs(entry.value - Last.value) < 0.001 Then
                Last.endChainage = entry.startchainage
                Last.chainageNo = entry.chainageNo
            Else
                mergeSubGrList.Add(entry)
            End If
        End If
    End Sub

End Class
Public Class clsSubgradeEntry2
    Public lookupList As List(Of clsSubgradeEntry1MaxNumList)
    Public Sub New()
        lookupList = New List(Of clsSubgradeEntry1MaxNumList)
    End Sub

    ''' <summary>
    ''' A "%" line starts a new slope range from fields 1 and 2. A "&lt;LAY" line starts a new group
    ''' for the layer count in field 1. Any other line is a layer, setting and value entry added to
    ''' the current range. Content before the first "&lt;LAY" goes into objects that are never added
    ''' to lookupList. If parsing fails, the partly filled entry is still added.
    ''' </summary>
    Public Sub readFile(filename As String)
        lookupList = New List(Of clsSubgradeEntry1MaxNumList)
        Dim allData() As String = System.IO.File.ReadAllLines(filename)
        Dim data As String
        Dim newEntry1 As New clsSubgradeEntry1
        Dim newEntry0 As New clsSubgradeEntry0
        Dim newList As New clsSubgradeEntry1MaxNumList
        For Each line In allData
            data = line
            If StringHasData(data) Then
                data = UCase(data)
                If Mid(data, 1, 1) = "%" Then
                    Dim bits() As String = Split(data, ",")
                    Try
                        newEntry1 = New clsSubgradeEntry1
                        newEntry1.slope1 = Val(bits(1))
                        newEntry1.slope2 = Val(bits(2))
                        newEntry1.swapSlopes()
                    Catch ex As Exception
                    End Try
                    newList.layerList.Add(newEntry1)
                ElseIf Mid(data, 1, 4) = "<LAY" Then
                    newList = New clsSubgradeEntry1MaxNumList
                    Dim bits() As String = Split(data, ",")
                    newList.lastLayerNum = Val(bits(1))
                    Me.lookupList.Add(newList)
                Else
                    Dim bits() As String = Split(data, ",")
                    newEntry0 = New clsSubgradeEntry0
                    Try
                        newEntry0.layerNumber = Val(bits(0))
                        newEntry0.setting = Trim(bits(1))
                        newEntry0.value = Val(bits(2))

                    Catch ex As Exception
                    End Try
                    newEntry1.lookUpList.Add(newEntry0)
                End If
            End If

        Next line

    End Sub
    ''' <summary>
    ''' Only groups whose lastLayerNum equals numberOfLayers are searched. The first range
    ''' containing the slope, within 0.001, is appended to dataLine. With no match, the result is
    ''' True only if the caller's dataLine already held items.
    ''' </summary>
    Public Function lookupSlope(numberOfLayers As Integer, slope As Double, ByRef dataLine As List(Of clsSubgradeEntry1)) As Boolean
        For Each group As clsSubgradeEntry1MaxNumList In Me.lookupList
            If group.lastLayerNum = numberOfLayers Then
                For Each data As clsSubgradeEntry1 In group.layerList
                    If inBetweenWithTolerance(slope, data.slope1, data.slope2, 0.001) Then
                        dataLine.Add(data)
                        Return True
                    End If

                Next
            End If
        Next group
        If dataLine.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function


End Class

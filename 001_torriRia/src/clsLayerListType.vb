' Keeps a 1-based array of layer records (name, red, green, blue, transparency, line type), which
' is loaded from and saved to a text file at the path given by setPath. Element 0 is never used,
' so UBound(labels) is the number of layers. readInLayers and writeOutLayers share one field
' order, and dataHasBeenRead stops a save before the list has been loaded or supplied. Layers are
' matched by name without regard to case, and missing layers get white, 255 transparency and a
' Continuous line type.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class clsLayerListType
    Private labels() As LayerListType
    Private dataHasBeenRead As Boolean
    Private mPath As String
    Private Sub Class_Initialize_Renamed()
        labels = New LayerListType(0) {}
        dataHasBeenRead = False
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Appends the layers from list, then those from topList, that are not yet present, and gives
    ''' each one the default white colour and Continuous line type. The second pass checks against
    ''' the array as it stands after the first pass, so a name found in both lists is added once.
    ''' </summary>
    Public Sub merge(ByVal list As List(Of String), ByVal topList As List(Of String))
        Dim tempList As New List(Of String)
        For Each lay As String In list
            If Not layerExists(lay) Then tempList.Add(lay)
        Next
        Dim mmax As Integer = UBound(labels)
        ' ReDim Preserve grows the array by exactly the number of new names. For example, UBound 3
        ' with two new names gives UBound 5, and mmax steps to 4 and then 5.
        ReDim Preserve labels(mmax + tempList.Count)
        For Each lay As String In tempList
            mmax += 1
            labels(mmax).layer = lay
            labels(mmax).lineType = "Continuous"
            labels(mmax).green = 255
            labels(mmax).red = 255
            labels(mmax).blue = 255
            labels(mmax).transparent = 255
        Next

        tempList = New List(Of String)
        For Each lay As String In topList
            If Not layerExists(lay) Then tempList.Add(lay)
        Next
        mmax = UBound(labels)
        ReDim Preserve labels(mmax + tempList.Count)
        For Each lay As String In tempList
            mmax += 1
            labels(mmax).layer = lay
            labels(mmax).lineType = "Continuous"
            labels(mmax).green = 255
            labels(mmax).red = 255
            labels(mmax).blue = 255
            labels(mmax).transparent = 255
        Next

    End Sub
    ''' <summary>
    ''' Loads the file at once, and the in-memory list is replaced only when the file exists.
    ''' </summary>
    Public Sub setPath(ByRef path As String)
        mPath = path
        readInLayers()
    End Sub

    Public Sub fillCombo(ByRef cbo As DataGridViewComboBoxColumn)
        Dim count As Integer
        cbo.Items.Clear()
        For count = 1 To UBound(labels)
            cbo.Items.Add(labels(count).layer)
        Next
    End Sub
    Public Sub fillCombo(ByRef cbo As DataGridViewComboBoxCell)
        Dim count As Integer
        cbo.Items.Clear()
        For count = 1 To UBound(labels)
            cbo.Items.Add(labels(count).layer)
        Next
    End Sub
    Public Sub fillCombo(ByRef cbo As ComboBox)
        Dim count As Integer
        cbo.Items.Clear()
        For count = 1 To UBound(labels)
            cbo.Items.Add(labels(count).layer)
        Next
    End Sub
    ''' <summary>
    ''' Skipped until the list has been read or passed in, since otherwise the file would be
    ''' overwritten with a count of 0. The first line is the layer count, followed by six values per
    ''' layer in the order readInLayers expects.
    ''' </summary>
    Public Sub writeOutLayers()
        If Not dataHasBeenRead Then Exit Sub
        Dim path As String = mPath

        Dim lines As New List(Of String)

        Dim count As Integer
        filePutASC(lines, UBound(labels))
        For count = 1 To UBound(labels)
            With labels(count)
                Dim ss As stringTYPE
                ss.S = .layer
                filePutASC(lines, ss)
                filePutASC(lines, .red)
                filePutASC(lines, .green)
                filePutASC(lines, .blue)
                filePutASC(lines, .transparent)
                ss.S = .lineType
                filePutASC(lines, ss)
            End With

        Next

        System.IO.File.WriteAllLines(path, lines.ToArray)

    End Sub
    Public Sub readInLayers()
        Dim path As String = mPath
        Dim tempStr As New stringTYPE
        Dim count As Integer
        Dim mmax As Integer

        ' The list is marked as read before the existence check. A missing file therefore leaves
        ' the current list in place but still lets a later writeOutLayers create the file.
        dataHasBeenRead = True

        Dim file As New clsMyFileRead
        If Not PBFileExists(path) Then Exit Sub
        file.open(path)
        ' The stored count sizes the array, so the old list is discarded and entries 1 to that
        ' count are read.
        fileGetASC(file, mmax)
        ReDim labels(mmax)
        For count = 1 To UBound(labels)
            With labels(count)
                fileGetASC(file, tempStr)
                .layer = tempStr.S
                fileGetASC(file, .red)
                fileGetASC(file, .green)
                fileGetASC(file, .blue)
                fileGetASC(file, .transparent)
                fileGetASC(file, tempStr)
                .lineType = tempStr.S
            End With

        Next
    End Sub
    ''' <summary>
    ''' Reads the file on first use if nothing has been read or passed in yet.
    ''' </summary>
    Public Sub returnArray(ByRef data() As LayerListType)
        If Not dataHasBeenRead Then readInLayers()
        data = CopyArray(labels)
    End Sub
    ''' <summary>
    ''' Sorts the incoming layers by name from index 1 up, ignoring case, then marks the list as
    ''' loaded and saves it straight to the file.
    ''' </summary>
    Public Sub passInArray(ByRef data() As LayerListType)
        labels = CopyArray(data)
        sortLayers(labels, UBound(labels))
        dataHasBeenRead = True
        writeOutLayers()
    End Sub

    'shell type sort algorithm
    Private Sub sortLayers(ByRef SortArray() As LayerListType, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        Dim i As Integer
        Dim Switch As Integer
        Dim cTemp As LayerListType
        Dim offset As Integer
        Dim limit As Integer

        ' Worked case: MaxRow 5 gives offsets of 2 and then 1. With offset 2, a pass compares
        ' positions 1-3, 2-4 and 3-5. Each repeat stops comparing at the position of the last
        ' swap, and the offset halves once a pass makes no swap.
        offset = (MaxRow - minRow + 1) \ 2
        Do While offset > 0
            limit = MaxRow - offset
            Do
                Switch = 0
                For i = minRow To limit
                    If UCase(SortArray(i).layer) > UCase(SortArray(i + offset).layer) Then
                        cTemp = SortArray(i)
                        SortArray(i) = SortArray(i + offset)
                        SortArray(i + offset) = cTemp
                        Switch = i
                    End If
                Next
                limit = Switch - offset
            Loop While Switch
            offset = offset \ 2
        Loop
    End Sub
    Public Sub returnLayerList(ByRef LayerList() As String)
        ' The returned array has the same size as labels, and index 0 is left unassigned.
        ReDim LayerList(UBound(labels))
        Dim count As Integer
        For count = 1 To UBound(labels)
            LayerList(count) = labels(count).layer
        Next
    End Sub
    Public Sub findlayer(ByRef layerName As String, ByRef colour As myColourRec, ByRef lineType As String)
        Dim count As Integer
        For count = 1 To UBound(labels)
            If UCase(labels(count).layer) = UCase(layerName) Then
                colour.red = labels(count).red
                colour.blue = labels(count).blue
                colour.green = labels(count).green
                colour.transparent = labels(count).transparent
                lineType = labels(count).lineType
                Exit Sub
            End If
        Next
        'if the layer doesnt exist in the list then
        colour.red = 255
        colour.blue = 255
        colour.green = 255
        colour.transparent = 255
        lineType = "Continuous"
    End Sub

    Public Function layerExists(ByVal layername As String) As Boolean
        Dim count As Integer
        For count = 1 To UBound(labels)
            If UCase(labels(count).layer) = UCase(layername) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class

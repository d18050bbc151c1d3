''' <summary>
''' Keeps edited label items in a dictionary keyed by each item's keyStringForItems, loads them once
''' from an edit file and writes them back. readData parses each file line into a clsPlotItemEdit0
''' and groups lines that share a key into one clsPlotItemEdit1. editedData finds a group either
''' from a ready key or by rebuilding the key from its parts. saveData flattens every group back
''' into lines in the same file, and filename supplies that path.
''' </summary>
Public Class clsPlotItemEdit2

    Private dataRead As Boolean
    Public alledittext As Dictionary(Of String, clsPlotItemEdit1)

    Public Sub New()
        alledittext = New Dictionary(Of String, clsPlotItemEdit1)
        dataRead = False
    End Sub

    Public Function editedData(key As String) As clsPlotItemEdit1
        If alledittext.Count = 0 Then Return Nothing
        If alledittext.ContainsKey(key) Then
            Dim data As clsPlotItemEdit1 = alledittext.Item(key)
            Return data
        End If
        Return Nothing
    End Function

    Public Function editedData(prefix As String, groupid As String, key As String) As clsPlotItemEdit1
        If alledittext.Count = 0 Then Return Nothing
        ' This builds the same shape as keyStringForItems. For example, prefix " abc ", group "7"
        ' and key "K1" give "ABC|7|K1|".
        key = Trim(UCase(prefix)) & "|" & groupid.ToString & "|" & key & "|"
        If alledittext.ContainsKey(key) Then
            Dim data As clsPlotItemEdit1 = alledittext.Item(key)
            Return data
        End If
        Return Nothing

    End Function

    Public Sub saveData()
        Dim alllines As New List(Of String)

        For Each kvp As KeyValuePair(Of String, clsPlotItemEdit1) In alledittext
            For Each item In kvp.Value.allTextOneItem
                alllines.Add(item.makeString)
            Next
        Next
        System.IO.File.WriteAllLines(filename, alllines.ToArray)

    End Sub

    Public Sub readData()
        If dataRead Then Exit Sub
        ' The flag is set before the file check, so later calls do nothing, even if the file was
        ' missing or has changed since.
        dataRead = True
        alledittext.Clear()
        Dim fn As String = filename()
        If Not PBFileExists(fn) Then Exit Sub
        Dim alllines() As String = System.IO.File.ReadAllLines(fn)

        Dim data As clsPlotItemEdit0
        Dim allitems As clsPlotItemEdit1
        Dim keyString As String

        ' Each line must hold at least six "|"-separated fields, or breakString throws on it.
        For Each line In alllines
            data = New clsPlotItemEdit0
            data.breakString(line)
            keyString = data.keyStringForItems
            If alledittext.ContainsKey(keyString) Then
                allitems = alledittext.Item(keyString)
                allitems.allTextOneItem.Add(data)
            Else
                allitems = New clsPlotItemEdit1
                alledittext.Add(keyString, allitems)
                allitems.allTextOneItem.Add(data)
            End If
        Next
    End Sub

    Public Function filename() As String
        ' Creating the folders here lets saveData write even when they do not exist yet. Every
        ' call repeats the creation.
        Dim fn As String = pbFixed(zdat.filePaths.datafolder)
        fn &= "Labelling\"
        My.Computer.FileSystem.CreateDirectory(fn)
        fn &= "Deleted\"
        My.Computer.FileSystem.CreateDirectory(fn)
        fn &= "Edit1Items.edit"
        Return fn
    End Function
End Class

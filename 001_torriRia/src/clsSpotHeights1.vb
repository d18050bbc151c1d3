' Loads, edits, saves and converts to points the spot heights of one named surface. readdata reads
' the file that fileName derives from surfaceName: the first line is the surface name, and later
' lines tagged SPOTHT become clsSpotHeights0 entries. saveData writes the same layout back. The
' grid, move and delete methods work on the spotHts list by index, and createCoords rebuilds the
' private coordList from entries whose fID is SpotHt.
Option Compare Text
Option Explicit On
Public Class clsSpotHeights1
    Public surfaceName As String
    Public spotHts As New List(Of IDataStore)
    Private dataRead As Boolean
    Private coordList As List(Of coord)
    Public Sub readdata()
        Dim fn As String
        fn = fileName()
        ' surfaceName must be set before this call, because fileName depends on it. A missing file
        ' leaves spotHts and surfaceName untouched.
        If PBFileExists(fn) = False Then Exit Sub
        Dim t1() As String
        t1 = IO.File.ReadAllLines(fileName())
        Me.spotHts = New List(Of IDataStore)
        Dim i As Integer
        Dim c1 As String
        Dim brk As New clsStringIdentifier
        Dim id As String
        surfaceName = t1(0)
        For i = 1 To UBound(t1)
            c1 = t1(i)
            brk.splitString(c1, "|")
            id = brk.stringID
            ' Option Compare Text makes this tag match case-insensitive, and lines with other tags
            ' are skipped.
            Select Case id
                Case "SPOTHT"
                    Dim sh As New clsSpotHeights0
                    sh.breakString(c1)
                    Me.spotHts.Add(sh)
            End Select
        Next
    End Sub
    Public Sub writeToFlex(flex As DataGridView)
        clearFlex(flex, False)
        Dim i As Integer = -1
        For Each sh As IDataStore In Me.spotHts
            i += 1
            addrowtoflexIfNeeded(i, flex)
            flex.Rows(i).Cells(0).Value = sh.makeFormString
        Next
    End Sub
    Public Sub deleteEntry(ByVal rownum As Integer)
        Me.spotHts.RemoveAt(rownum)
    End Sub
    Public Sub moveUp(ByVal rowNum As Integer)
        ' Row 0 and indexes past the end are ignored. moveDown likewise does nothing for the last
        ' row.
        If rowNum = 0 Then Exit Sub
        If rowNum > Me.spotHts.Count - 1 Then Exit Sub
        SwapRow(rowNum, rowNum - 1)
    End Sub
    Public Sub moveDown(ByVal rowNum As Integer)
        If rowNum < Me.spotHts.Count - 1 Then
            SwapRow(rowNum, rowNum + 1)
        End If
    End Sub
    Private Sub SwapRow(ByVal pos1 As Integer, ByVal pos2 As Integer)
        Dim tmp As IDataStore
        tmp = Me.spotHts.Item(pos1)
        Me.spotHts.Item(pos1) = Me.spotHts.Item(pos2)
        Me.spotHts.Item(pos2) = tmp
    End Sub
    Public Sub saveData()
        Dim str1 As New List(Of String)
        str1.Add(surfaceName)
        For Each sh As IDataStore In Me.spotHts
            str1.Add(sh.makeARDString)
        Next
        IO.File.WriteAllLines(fileName(), str1.ToArray)
    End Sub
    ''' <summary>
    ''' Builds datafolder\dtm\&lt;surfaceName&gt;\SpotHts.txt and creates the surface folder on
    ''' every call, so readdata creates it even when no file exists.
    ''' </summary>
    Public Function fileName() As String
        Dim ret As String
        ret = zdat.filePaths.datafolder & "dtm\"
        ret = ret & Me.surfaceName
        My.Computer.FileSystem.CreateDirectory(ret)
        ret = ret & "\SpotHts.txt"
        Return ret
    End Function
    Public Sub createCoords()
        coordList = New List(Of coord)
        For Each sh As IDataStore In Me.spotHts
            Select Case sh.fID
                ' Under Option Compare Text this also matches an fID of SPOTHT. Entries of other
                ' types add no points.
                Case "SpotHt"
                    Dim tmp As clsSpotHeights0
                    tmp = sh
                    tmp.createcoords(coordList, surfaceName)
            End Select
        Next
    End Sub
End Class
Public Class coord
    ''' <summary>
    ''' Defines a coord for use in tins and other places
    ''' </summary>
    Public x, y, z As Double
    Public isbdy As Boolean
End Class

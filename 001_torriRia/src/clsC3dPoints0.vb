' Keeps one setout entry per road plus a shared settings object, saves and loads them as one text
' file in the data folder, copies them to and from a DataGridView, and sorts them by any grid
' column. The file holds the settings line first and then one line per entry, and readInData
' depends on that order. writeToFlex, readFromFlex and sort all use the same column layout: 0 road
' name, 1 order, 2 start number, 3 file group, 4 road type, 5 check box. With Option Compare Text,
' every string "=" here ignores case.
Option Compare Text
Imports System.Windows.Forms

Public Class clsc3dPointsSetout1
    Public settings As clsc3dPointsSetout0Settings
    Public setoutlist As New List(Of clsc3dPointsSetout0)


    ''' <summary>
    ''' Replaces the caller's list with a new list of the entries whose chkOn is "1". The entries
    ''' are the same objects held in setoutlist, so changes to them show up in both lists.
    ''' </summary>
    Public Sub returnSelectedList(ByRef thelist As List(Of clsc3dPointsSetout0))

        thelist = New List(Of clsc3dPointsSetout0)
        For Each p As clsc3dPointsSetout0 In Me.setoutlist
            If p.chkOn = "1" Then
                thelist.Add(p)
            End If
        Next

    End Sub
    Sub New()
        settings = New clsc3dPointsSetout0Settings()
    End Sub
    Public Sub saveDataToDisk()

        ' readInData reads back this same file name.
        Dim datafile As String = zdat.filePaths.datafolder & "c3dpts.settings"
        Dim datalist As New List(Of String)
        datalist.Add(settings.makeString)
        For Each cp As clsc3dPointsSetout0 In setoutlist
            datalist.Add(cp.makeString)
        Next
        ' WriteAllLines overwrites the whole file, so entries removed from setoutlist also
        ' disappear from disk.
        IO.File.WriteAllLines(datafile, datalist.ToArray)

    End Sub

    Public Sub readInData()
        Dim data() As String
        Dim datafile As String = zdat.filePaths.datafolder & "c3dpts.settings"
        ' With no file present, the current settings and list are left as they are.
        If PBFileExists(datafile) = False Then Exit Sub
        data = IO.File.ReadAllLines(datafile)
        settings.breakString(data(0))
        ' The list is rebuilt rather than merged, so entries loaded earlier are dropped; every
        ' line after the first becomes one entry.
        setoutlist = New List(Of clsc3dPointsSetout0)
        Dim cp As clsc3dPointsSetout0
        For i As Integer = 1 To UBound(data)
            cp = New clsc3dPointsSetout0
            cp.breakString(data(i))
            setoutlist.Add(cp)
        Next
    End Sub
    Public Sub addRoadName(ByVal roadName As String, ByVal roadType As String)

        ' A road name matches after trimming and ignoring case, so " Main rd" updates an existing
        ' "MAIN RD" entry instead of adding a second one. A match only has its roadType changed,
        ' and all its other fields are kept.
        Dim pRoadName As String = Trim(UCase(roadName))
        For Each p As clsc3dPointsSetout0 In setoutlist
            If pRoadName = Trim(UCase(p.roadName)) Then
                p.roadType = roadType
                Exit Sub
            End If
        Next
        Dim c3d As New clsc3dPointsSetout0
        c3d.roadName = roadName
        c3d.roadType = roadType
        setoutlist.Add(c3d)

    End Sub
    Public Sub writeToFlex(ByVal flex As DataGridView)

        Call clearFlex(flex, False)
        ' Starting at -1 means the first item is written to row 0.
        Dim row As Integer = -1
        For Each item As clsc3dPointsSetout0 In Me.setoutlist
            row = row + 1
            addrowtoflexIfNeeded(row, flex)
            With flex.Rows(row)
                .Cells(0).Value = item.roadName
                .Cells(1).Value = item.order
                .Cells(2).Value = item.startNo
                .Cells(3).Value = item.fileGroup
                .Cells(4).Value = item.roadType
                Try
                    ' Any chkOn value other than "1" shows as unchecked.
                    If item.chkOn = "1" Then
                        .Cells(5).Value = True
                    Else
                        .Cells(5).Value = False
                    End If
                Catch ex As Exception
                End Try
            End With
        Next

    End Sub
    Public Sub readFromFlex(ByVal flex As DataGridView)

        ' The grid is the source of truth, so the list is rebuilt from its rows and old entries
        ' that are not in the grid are lost.
        setoutlist = New List(Of clsc3dPointsSetout0)
        Dim p As clsc3dPointsSetout0
        With flex
            For row As Integer = 0 To .Rows.Count - 1
                ' Rows with a blank road name, such as the grid's empty new row, are skipped.
                If Trim(.Rows(row).Cells(0).Value) <> "" Then
                    p = New clsc3dPointsSetout0
                    p.roadName = Trim(.Rows(row).Cells(0).Value)
                    p.order = Trim(.Rows(row).Cells(1).Value)
                    p.startNo = Trim(.Rows(row).Cells(2).Value)
                    p.fileGroup = Trim(.Rows(row).Cells(3).Value)
                    p.roadType = Trim(.Rows(row).Cells(4).Value)
                    ' Defaults to checked. If CBool throws on the cell value, the exception is
                    ' swallowed and the entry stays "1".
                    p.chkOn = "1"
                    Try
                        If CBool(.Rows(row).Cells(5).Value) = True Then
                            p.chkOn = "1"
                        Else
                            p.chkOn = "0"
                        End If
                    Catch ex As Exception
                    End Try
                    setoutlist.Add(p)
                End If
            Next
        End With

    End Sub
    Public Sub sort(ByVal columnNo As Integer)

        ' Case numbers follow the grid columns. Any other number leaves the order unchanged.
        Select Case columnNo
            Case 0
                setoutlist.Sort(New clsSortByRoadName)
            Case 1
                setoutlist.Sort(New clsSortByOrder)
            Case 2
                setoutlist.Sort(New clsSortByStartNumber)
            Case 3
                setoutlist.Sort(New clsSortByFileGroup)
            Case 4
                setoutlist.Sort(New clsSortByRoadType)
            Case 5
                setoutlist.Sort(New clsSortByChkOn)
        End Select

    End Sub
    Public Sub setCheckBoxForObject(ByVal element As String, ByVal flag As Boolean)
        ' "ALL" is matched in any case. Any other element value sets only the entries whose
        ' roadType equals it, ignoring case.
        If UCase(element) = "ALL" Then
            For Each item As clsc3dPointsSetout0 In setoutlist
                If flag = True Then
                    item.chkOn = "1"
                Else
                    item.chkOn = "0"
                End If
            Next
        Else
            For Each item As clsc3dPointsSetout0 In setoutlist
                If item.roadType = element Then
                    If flag = True Then
                        item.chkOn = "1"
                    Else
                        item.chkOn = "0"
                    End If
                End If
            Next
        End If
    End Sub

End Class

Class clsSortByRoadName
    Implements IComparer(Of clsc3dPointsSetout0)
    Public Function Compare(o1 As clsc3dPointsSetout0, o2 As clsc3dPointsSetout0) As Integer Implements System.Collections.Generic.IComparer(Of clsc3dPointsSetout0).Compare

        ' Nothing entries sort after real ones. Every comparer below uses this same rule.
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1

        Return StrComp(o1.roadName, o2.roadName, CompareMethod.Text)

    End Function
End Class
Public Class clsSortByOrder
    Implements IComparer(Of clsc3dPointsSetout0)
    Public Function Compare(o1 As clsc3dPointsSetout0, o2 As clsc3dPointsSetout0) As Integer Implements System.Collections.Generic.IComparer(Of clsc3dPointsSetout0).Compare

        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1


        ' Blank orders sort after numbered ones. Val reads only the leading number, so "12a" and
        ' "12" compare equal at 12, and "9" comes before "10", unlike in a text sort.
        If Trim(o1.order) = "" And Trim(o2.order) = "" Then Return 0
        If Trim(o1.order) = "" Then Return 1
        If Trim(o2.order) = "" Then Return -1

        If Val(o1.order) < Val(o2.order) Then
            Return -1
        ElseIf Val(o1.order) > Val(o2.order) Then
            Return 1
        Else
            Return 0
        End If

    End Function
End Class
Class clsSortByStartNumber
    Implements IComparer(Of clsc3dPointsSetout0)
    Public Function Compare(o1 As clsc3dPointsSetout0, o2 As clsc3dPointsSetout0) As Integer Implements System.Collections.Generic.IComparer(Of clsc3dPointsSetout0).Compare

        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1


        ' Start numbers follow the same blank-last, leading-number rule as order.
        If Trim(o1.startNo) = "" And Trim(o2.startNo) = "" Then Return 0
        If Trim(o1.startNo) = "" Then Return 1
        If Trim(o2.startNo) = "" Then Return -1

        If Val(o1.startNo) < Val(o2.startNo) Then
            Return -1
        ElseIf Val(o1.startNo) > Val(o2.startNo) Then
            Return 1
        Else
            Return 0
        End If

    End Function
End Class
Class clsSortByFileGroup
    Implements IComparer(Of clsc3dPointsSetout0)
    Public Function Compare(o1 As clsc3dPointsSetout0, o2 As clsc3dPointsSetout0) As Integer Implements System.Collections.Generic.IComparer(Of clsc3dPointsSetout0).Compare

        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1


        ' Blank file groups sort last. Other file groups are compared as trimmed text, ignoring
        ' case.
        If Trim(o1.fileGroup) = "" And Trim(o2.fileGroup) = "" Then Return 0
        If Trim(o1.fileGroup) = "" Then Return 1
        If Trim(o2.fileGroup) = "" Then Return -1

        Return StrComp(UCase(Trim(o1.fileGroup)), UCase(Trim(o2.fileGroup)), CompareMethod.Text)

    End Function
End Class
Class clsSortByChkOn
    Implements IComparer(Of clsc3dPointsSetout0)
    Public Function Compare(o1 As clsc3dPointsSetout0, o2 As clsc3dPointsSetout0) As Integer Implements System.Collections.Generic.IComparer(Of clsc3dPointsSetout0).Compare

        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        ' The sign is negated so checked "1" entries come before unchecked "0" ones.
        Return -StrComp(o1.chkOn, o2.chkOn, CompareMethod.Text)

    End Function
End Class
Class clsSortByRoadType
    Implements IComparer(Of clsc3dPointsSetout0)
    Public Function Compare(o1 As clsc3dPointsSetout0, o2 As clsc3dPointsSetout0) As Integer Implements System.Collections.Generic.IComparer(Of clsc3dPointsSetout0).Compare

        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        ' Blank road types are not treated specially, so an empty string sorts before any named
        ' type.
        Return StrComp(UCase(Trim(o1.roadType)), UCase(Trim(o2.roadType)), CompareMethod.Text)

    End Function
End Class

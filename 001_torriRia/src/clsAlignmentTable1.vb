' Holds one named table made of item rows, element rows and a settings object, and moves it
' between two DataGridViews and a block of text lines. Reading from a grid rebuilds the matching
' list from scratch; writing clears the grid and adds rows as needed. addToOutput writes a start
' marker, the name and then the tagged sections. loadData reads them back with readName,
' readItems, readElements and readSettings, each of which scans for its own tag. With Option
' Compare Text, every = test on strings here ignores case.
Option Compare Text
Option Strict Off
Option Explicit On


Public Class clsAlignmentTable1
    Public itemList As New List(Of clsAlignmentTable0)
    Public elementList As New List(Of clsAlignmentElTable0)
    Public myTableIDName As String
    Public extraItems As New clsAlignmentTable99

    Public Sub readFromItemFlex(elementFlex As DataGridView)
        itemList = New List(Of clsAlignmentTable0)
        Dim newItem As clsAlignmentTable0

        For Each row As DataGridViewRow In elementFlex.Rows
            ' Rows whose first cell is blank or "-----" hold no data, so no object is created for
            ' them.
            If Trim(row.Cells(0).Value) = "" Then Continue For
            If Trim(row.Cells(0).Value) = "-----" Then Continue For
            newItem = New clsAlignmentTable0
            newItem.readFromRow(row)
            itemList.Add(newItem)
        Next row
    End Sub
    Public Sub writeToItemFlex(elementFlex As DataGridView)
        modStandardRoutines.clearFlex(elementFlex, False)
        Dim ii As Integer


        ii = 0
        For Each clsItem In itemList
            ' This keeps at least ii+2 rows in the grid before row ii is written. With one grid
            ' row and ii=0, 2>1 is true, so a row is added first.
            If ii + 2 > elementFlex.Rows.Count Then elementFlex.Rows.Add()
            clsItem.writeToRow(elementFlex.Rows(ii))
            ii = ii + 1
        Next clsItem
    End Sub

    Public Sub readFromElementFlex(elementFlex As DataGridView)
        elementList = New List(Of clsAlignmentElTable0)
        Dim newItem As clsAlignmentElTable0

        For Each row As DataGridViewRow In elementFlex.Rows
            If Trim(row.Cells(0).Value) = "" Then Continue For
            If Trim(row.Cells(0).Value) = "-----" Then Continue For
            newItem = New clsAlignmentElTable0
            newItem.readFromRow(row)
            elementList.Add(newItem)
        Next row
    End Sub
    Public Sub writeToElementFlex(elementFlex As DataGridView)
        modStandardRoutines.clearFlex(elementFlex, False)
        Dim ii As Integer


        ii = 0
        For Each clsItem In elementList
            If ii + 2 > elementFlex.Rows.Count Then elementFlex.Rows.Add()
            clsItem.writeToRow(elementFlex.Rows(ii))
            ii = ii + 1
        Next clsItem
    End Sub

    Public Sub addToOutput(list As List(Of String))
        ' The layout is marker, name, "<Items>" and its lines, "<Elements>" and its lines, then
        ' "<Settings>" and one line. The readers end a section at the next line starting with "<".
        list.Add("<#<")
        list.Add(myTableIDName)
        list.Add("<Items>")
        For Each entry In itemList
            list.Add(entry.makeString)
        Next entry
        list.Add("<Elements>")
        For Each entry In elementList
            list.Add(entry.makeString)
        Next entry
        list.Add("<Settings>")
        list.Add(extraItems.makeString)
    End Sub
    ''' <summary>
    ''' The name is read first. readItems and readElements append to the existing lists without
    ''' clearing them, so loading twice adds duplicates.
    ''' </summary>
    Public Sub loadData(list As List(Of String))
        readName(list)
        readItems(list)
        readElements(list)
        readSettings(list)
    End Sub
    Public Sub readName(list As List(Of String))
        myTableIDName = ""
        Try
            For iL As Integer = 0 To list.Count - 1
                If list(iL) = "<#<" Then
                    ' If the marker is the last line, iL+1 is out of range, and the catch below
                    ' sets the name to "Default".
                    myTableIDName = list(iL + 1)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            myTableIDName = "Default"
        End Try
        ' This also covers input that has no marker at all.
        If myTableIDName = "" Then myTableIDName = "Default"
    End Sub
    Public Sub readItems(list As List(Of String))
        Dim start As Integer = 0
        Dim newItem As clsAlignmentTable0

        For iL As Integer = 0 To list.Count - 1
            If list(iL) = "<Items>" Then
                start = iL
                Exit For
            End If
        Next iL
        ' A tag at index 0 is treated as not found. In text from addToOutput the marker always
        ' takes index 0.
        If start = 0 Then Exit Sub
        For il As Integer = start + 1 To list.Count - 1
            ' Mid returns the first character. Any line beginning with "<" ends the section, so
            ' item strings must not start with "<".
            If Mid(list(il), 1, 1) = "<" Then Exit Sub
            newItem = New clsAlignmentTable0
            newItem.breakString(list(il))
            itemList.Add(newItem)
        Next il
    End Sub
    Public Sub readSettings(list As List(Of String))
        Dim start As Integer = 0

        For iL As Integer = 0 To list.Count - 1
            If list(iL) = "<Settings>" Then
                start = iL
                Exit For
            End If
        Next iL
        If start = 0 Then Exit Sub
        ' Only the one line right after the tag is parsed, which is the line addToOutput writes
        ' there.
        extraItems.breakString(list(start + 1))
    End Sub
    Public Sub readElements(list As List(Of String))
        Dim start As Integer = 0
        Dim newItem As clsAlignmentElTable0

        For iL As Integer = 0 To list.Count - 1
            If list(iL) = "<Elements>" Then
                start = iL
                Exit For
            End If
        Next iL
        If start = 0 Then Exit Sub
        For il As Integer = start + 1 To list.Count - 1
            If Mid(list(il), 1, 1) = "<" Then Exit Sub
            newItem = New clsAlignmentElTable0
            newItem.breakString(list(il))
            elementList.Add(newItem)
        Next il
    End Sub

End Class

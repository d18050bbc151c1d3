' Holds the ordered points that lay out a sheet and moves them between a saved string and a
' DataGridView. makestring ends each point's record with "\#@", and breakString splits on that
' marker and rebuilds the list from scratch. The grid uses columns 0 to 6 for chainage, elevation,
' the three texts, style and ID. readfromflex keeps only rows with a nonzero ID. Points are found
' by ID for deletion, or by nearest chainage and elevation.
Option Compare Text
Option Strict On
Imports torriRia.modStandardRoutines
Public Class clsLayoutPoints1

    'a series of inserts defining the layout on a sheet
    'ie. the profile

    Public Pdata As List(Of clsLayoutPoints0) = New List(Of clsLayoutPoints0)

    Public Function makestring() As String
        Dim Psb As New Text.StringBuilder
        For Each j In Pdata
            Psb.Append(j.makestring)
            ' The marker follows every record, including the last, so splitting leaves a trailing
            ' empty piece.
            Psb.Append("\#@")
        Next
        Return Psb.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        Dim list() As String = Split(data, "\#@")
        Dim tobj As clsLayoutPoints0
        Pdata.Clear()
        For Each i As String In list
            ' Skips blank pieces, such as the one after the final marker.
            If Trim(i) <> "" Then
                tobj = New clsLayoutPoints0
                tobj.breakString(i)
                Pdata.Add(tobj)
            End If
        Next i
    End Sub

    Sub writeToFlex(ByVal flex As DataGridView)
        Dim line As Integer

        ' Remembers the selected row so it can be selected again after the rows are rebuilt; -1
        ' means nothing was selected.
        If flex.CurrentCell Is Nothing Then
            line = -1
        Else
            line = flex.CurrentCell.RowIndex
        End If
        flex.Rows.Clear()
        Dim j As Integer = -1
        For Each itm As clsLayoutPoints0 In Pdata
            j = j + 1
            Call addrowtoflexIfNeeded(j, flex)

            flex.Rows.Item(j).Cells(0).Value = Trim(myUtility.fPbFormat(itm.chainage, 10, 3))
            flex.Rows.Item(j).Cells(1).Value = Trim(myUtility.fPbFormat(itm.elevation, 10, 3))
            flex.Rows.Item(j).Cells(2).Value = itm.text1
            flex.Rows.Item(j).Cells(3).Value = itm.text2
            flex.Rows.Item(j).Cells(4).Value = itm.text3
            flex.Rows.Item(j).Cells(5).Value = itm.style
            flex.Rows(j).Cells(6).Value = itm.ID
        Next

        If line < 0 Then Exit Sub
        ' The remembered row may be gone when the list has shrunk; the exception is ignored and
        ' the selection is not restored.
        Try
            flex.CurrentCell = flex.Rows.Item(line).Cells(0)

        Catch ex As Exception

        End Try
    End Sub
    Sub readfromflex(ByVal flex As DataGridView)
        Pdata.Clear()
        Dim X As Integer
        Dim tobj As clsLayoutPoints0
        For X = 0 To flex.Rows.Count - 1

            ' Rows whose ID cell is blank or 0, such as an empty row, are dropped.
            If Val(flex.Rows.Item(X).Cells(6).Value) <> 0 Then
                tobj = New clsLayoutPoints0
                Pdata.Add(tobj)
                tobj.chainage = myUVal(CStr(flex.Rows.Item(X).Cells(0).Value))
                tobj.elevation = myUVal(CStr(flex.Rows.Item(X).Cells(1).Value))
                tobj.text1 = CStr(flex.Rows.Item(X).Cells(2).Value)
                tobj.text2 = CStr(flex.Rows.Item(X).Cells(3).Value)
                tobj.text3 = CStr(flex.Rows.Item(X).Cells(4).Value)
                tobj.style = CStr(flex.Rows.Item(X).Cells(5).Value)
                tobj.ID = CInt(Val(flex.Rows.Item(X).Cells(6).Value))
            End If
        Next X
    End Sub
    ''' <summary>
    ''' Removes the first point with that ID; an unknown ID changes nothing.
    ''' </summary>
    Sub delete(ByVal itemNo As Integer)

        Dim item As clsLayoutPoints0 = Me.findItem(itemNo)
        If item Is Nothing Then Return
        Pdata.Remove(item)

    End Sub
    Function findItem(ByVal itemNo As Integer) As clsLayoutPoints0

        For Each itm In Pdata
            If itm.ID = itemNo Then
                Return itm
            End If
        Next
        Return Nothing

    End Function
    ''' <summary>
    ''' Returns the list index of the closest point, not its ID, or -1 when the list is empty. On a
    ''' tie the earlier point is kept, because only a strictly smaller distance replaces the current
    ''' one.
    ''' </summary>
    Function findnearest(ByVal ch As Double, ByVal lev As Double) As Integer
        Dim dist As Double = 1.0E+30
        Dim d As Double
        Dim nearestpoint As Integer = -1
        For i As Integer = 0 To Pdata.Count - 1
            d = myUtility.distance(ch, lev, Pdata.Item(i).chainage, Pdata.Item(i).elevation)
            If d < dist Then
                dist = d
                nearestpoint = i
            End If
        Next
        Return nearestpoint
    End Function

End Class

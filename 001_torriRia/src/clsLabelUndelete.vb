' Groups label items that can be undeleted, shows them as read-only rows in a DataGridView,
' toggles their visibility and finds them by key or row. restore and restoreAll hand the chosen
' items back in a new clsLabelUndelete through redrawList, and clsUndoListManager keeps such
' groups as its history.
Option Compare Text
Public Class clsLabelUndelete

    Public undeletes As List(Of IlabelsUndelete)
    Public deleteHeading As String
    Public rowNum As Integer
    Public groupType As objectPlanLabels
    Public thecache As clsAutocadEntities
    Public vp As clsARDViewport
    Public drawnAs As deleteDrawMode
    Public Sub New()
        undeletes = New List(Of IlabelsUndelete)
    End Sub
    ''' <summary>
    ''' counter is ByRef and goes up once per item, so several groups can be written one after
    ''' another into the same grid. Afterwards the current cell moves to row 0, column 1, and any
    ''' exception from that move is ignored.
    ''' </summary>
    Public Sub writetoflex(ByRef counter As Integer, ByVal flex As System.Windows.Forms.DataGridView)

        For Each item As IlabelsUndelete In undeletes
            counter = counter + 1
            addrowtoflexIfNeeded(counter, flex)
            flex.Rows(counter).ReadOnly = True
            item.writetoflex(flex.Rows(counter))
        Next
        Try
            flex.CurrentCell = flex.Rows(0).Cells(1)
        Catch ex As Exception

        End Try

    End Sub
    Public Sub show(ByVal flag As Boolean)
        For Each item As IlabelsUndelete In undeletes
            item.setvisibility(flag)
        Next

    End Sub

    ''' <summary>
    ''' Returns the rownum of the first item whose labelKey matches, or -1. Option Compare Text
    ''' makes the match ignore case.
    ''' </summary>
    Public Function hasKey(ByVal key As String) As Integer
        For Each item As IlabelsUndelete In undeletes
            If key = item.labelKey Then Return item.rownum
        Next
        Return -1
    End Function
    Public Function hasRow(ByVal rownum As Integer) As Boolean
        For Each item As IlabelsUndelete In undeletes
            If item.hasRow(rownum) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' redrawList is replaced even when nothing matches. The loop stops at the first item that
    ''' undeletes the row, so redrawList holds at most one item.
    ''' </summary>
    Public Function restore(ByVal rownum As Integer, ByVal flex As System.Windows.Forms.DataGridView, ByRef redrawList As clsLabelUndelete) As Boolean
        redrawList = New clsLabelUndelete

        For Each item As IlabelsUndelete In undeletes
            If item.undelete(rownum) Then
                redrawList.undeletes.Add(item)
                Return True
            End If
        Next
        Return False

    End Function
    ''' <summary>
    ''' Copies every item into a new redrawList without calling undelete on any of them.
    ''' </summary>
    Public Sub restoreAll(ByVal flex As System.Windows.Forms.DataGridView, ByRef redrawList As clsLabelUndelete, colour As System.Drawing.Color)
        redrawList = New clsLabelUndelete
        For Each item As IlabelsUndelete In undeletes
            redrawList.undeletes.Add(item)
        Next

    End Sub
    Public Function getxy(ByVal rownum As Integer, ByRef pt As clsXYPoint) As Boolean
        For Each item As IlabelsUndelete In undeletes
            If item.getxy(rownum, pt) Then Return True
        Next
        Return False
    End Function

End Class

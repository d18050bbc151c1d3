Imports System.Collections.Generic
Imports devDept.Geometry

''' <summary>
''' Upper-cased road names whose alignments are highlighted. Names findAlignment cannot resolve are
''' skipped silently.
''' </summary>
Public Class clsTramTracks
    Private roadNamesList As List(Of String)
    Public spacing As Double = 5
    Public lWidth As Double = 5
    Public rWidth As Double = 5

    ''' <summary>
    ''' Redraws everything with chainage arguments 0, 0, whereas the single-road draw passes the
    ''' alignment's own start and end.
    ''' </summary>
    Public Sub drawTramTracks()
        'draw tramtracks for the current road list
        Dim n As Integer
        For Each roadName In roadNamesList
            n = myalign.findAlignment(roadName)
            If n > 0 Then myalign.HighLightDrawAlignment(n, 0, 0, Me.spacing, lWidth, rWidth, 2)
        Next
    End Sub

    Public Sub New()
        roadNamesList = New List(Of String)
    End Sub

    Public Sub removeTramTracks()
        'removes tramtracks for the current road list
        For Each roadName In roadNamesList
            removeTramTracks(roadName)
        Next
    End Sub
    ''' <summary>
    ''' Names are stored upper-cased, so Contains is an exact match and repeats are ignored.
    ''' </summary>
    Public Sub addNewRoad(ByVal roadName As String, ByVal drawIfNew As Boolean)
        'if not in roads list, then adds the road and if drawIfNew is true
        'draws the road
        roadName = UCase(roadName)
        If Me.roadNamesList.Contains(roadName) Then
            Exit Sub
        End If
        Me.roadNamesList.Add(roadName)
        If drawIfNew Then Me.drawTramTracks(roadName)
    End Sub

    Private Sub drawTramTracks(ByVal roadName As String)
        'draws the tramtracks for a road. must already be in the road list
        Dim max As Double
        Dim min As Double
        Dim n As Integer
        n = myalign.findAlignment(roadName)
        If n > 0 Then
            min = myalign(n)
            max = myalign.endingStation(n)
            myalign.HighLightDrawAlignment(n, min, max, Me.spacing, lWidth, rWidth, 2)
        End If
    End Sub
    ''' <summary>
    ''' Highlighting is removed before the name is dropped.
    ''' </summary>
    Public Sub deleteOneRoad(ByVal roadName As String)
        'deletes the tramtracks from the named road
        roadName = UCase(roadName)
        If Me.roadNamesList.Contains(roadName) Then
            Me.removeTramTracks(roadName)
            Me.roadNamesList.Remove(roadName)
        End If
    End Sub
    Public Sub addNewRoad(ByVal newList As List(Of String), ByVal drawIfNew As Boolean)
        'for each road in the list, adds a road to the tram track list and draws it
        For Each roadName In newList
            Me.addNewRoad(roadName, drawIfNew)
        Next
    End Sub

    ''' <summary>
    ''' The caller's list is upper-cased in place.
    ''' </summary>
    Public Sub makeNewList(ByVal newList As List(Of String), ByVal drawIfNew As Boolean)
        '----------------------------------------------
        'create a new list
        'remove old road values that are not in the new list
        Dim toDelete As New List(Of String)
        Dim aa As Integer
        For aa = 0 To newList.Count - 1
            newList(aa) = newList(aa).ToUpper
        Next
        ' Deletions are collected first, because removing from roadNamesList during this For Each
        ' would throw.
        For Each roadName In Me.roadNamesList
            If newList.Contains(roadName) Then
            Else
                'wants to delete it as the road name is not in the new list
                Me.removeTramTracks(roadName)
                toDelete.Add(roadName)
            End If
        Next
        'delete all roads that have to be removed
        For Each roadName In toDelete
            Me.roadNamesList.Remove(roadName)
        Next
        'now add all roads in the newlist

        For Each roadName In newList
            Me.addNewRoad(roadName, drawIfNew)
        Next
    End Sub

    Private Sub removeTramTracks(ByVal roadName As Object)
        'removes the tramtracks from the named road
        Dim n As Integer
        n = myalign.findAlignment(roadName)
        If n > 0 Then
            myalign.HighLightDrawAlignment_REMOVE(n)
        End If
    End Sub
End Class

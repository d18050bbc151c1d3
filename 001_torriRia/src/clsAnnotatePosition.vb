' Holds annotation state for a cross-section plot on top of the inherited location list. It keeps
' a list of entry objects, an annotateList, and the text of the last list. returnAnnotatePosition
' gives the first stored location, or -99 when no location is stored or annotateList is Nothing.
' The three reset routines differ in how much of this state they clear.
Imports System.Collections.Generic

Public Class clsAnnotatePosition
    Inherits clsXsectPlotDataHolder

    Public annotateEntry As List(Of clsFrmXsectPlotAnnotate19)
    Public annotateList As List(Of clsfrmXsectPlotXfall1) 'last one row per item
    Public lastannotatelist As String

    Public Overrides Sub initialise()
        Me.annotateEntry = New List(Of clsFrmXsectPlotAnnotate19)
        Me.location = New List(Of Integer)
        lastannotatelist = ""
        annotateList = Nothing
    End Sub

    Public Overrides Sub resetEveryThing()
        Me.location = New List(Of Integer)
        Me.annotateEntry = New List(Of clsFrmXsectPlotAnnotate19)
        Me.annotateList = Nothing
        lastannotatelist = ""
    End Sub

    ''' <summary>
    ''' Clears only the location and entry lists. annotateList and lastannotatelist keep their
    ''' values, unlike in resetEveryThing and initialise.
    ''' </summary>
    Public Overrides Sub resetClassInPutData()
        Me.location = New List(Of Integer)
        Me.annotateEntry = New List(Of clsFrmXsectPlotAnnotate19)
    End Sub

    Public Sub New()
        Call MyBase.New()
    End Sub

    Public Function returnAnnotatePosition() As Integer
        If location.Count = 0 Or annotateList Is Nothing Then
            returnAnnotatePosition = -99
        Else
            returnAnnotatePosition = location.Item(0)
        End If
    End Function

End Class

' Keeps cross-reference state for roads and drawings: which roads are associated with a road,
' which other profiles to watch for level changes, and the name of the active Bricscad drawing so
' that a switch of drawing can be detected. The road map and the drawing tracker carry their last
' result in fields between calls. The drawing tracker tells roadBridge to clean up when the
' drawing changes. Option Compare Text makes the string comparisons case-insensitive.
Option Compare Text


Public Class clsAssociaredRoad0
    Public roadID As Integer
    Public roadList As New List(Of Integer)
End Class

Public Class clsAssociaredRoadDict1
    Public listOfRoads As New Dictionary(Of Integer, clsAssociaredRoad0)

    Dim lastKey As Integer
    Public lastItem As clsAssociaredRoad0
    Public Sub addRoad(roadID As Integer, associatedRoadID As Integer)
        Dim roaditem As clsAssociaredRoad0
        ' Reuses the last item looked up when the same road is added again straight away, skipping
        ' the dictionary lookup.
        If roadID = lastKey Then
            roaditem = lastItem
        Else
            If listOfRoads.ContainsKey(roadID) Then
                roaditem = listOfRoads(roadID)
                lastItem = roaditem
                lastKey = roadID
            Else
                'new roadid
                'road requested
                roaditem = New clsAssociaredRoad0
                roaditem.roadID = roadID
                'add to collection of roads
                listOfRoads.Add(roadID, roaditem)
                lastItem = roaditem
                lastKey = roadID
            End If
        End If

        ' Duplicates are ignored. Links are one way: addRoad(1, 2) makes road 2 associated with
        ' road 1 but not road 1 with road 2.
        If roaditem.roadList.Contains(associatedRoadID) = False Then
            roaditem.roadList.Add(associatedRoadID)
        End If
    End Sub
    Public Function roadIsAssociated(roadID As Integer, associatedRoadID As Integer) As Boolean
        ' Road 0 is never associated with anything, and any other road counts as associated with
        ' itself even if it was never added.
        If roadID = 0 Then
            Return False
        End If
        If roadID = associatedRoadID Then
            Return True
        End If
        Dim roaditem As clsAssociaredRoad0

        If lastKey = roadID Then
            roaditem = lastItem
        Else
            If listOfRoads.ContainsKey(roadID) = False Then
                Return False
            End If
            'road requested
            lastKey = roadID
            roaditem = listOfRoads(roadID)
            lastItem = roaditem
        End If
        If roaditem.roadList.Contains(associatedRoadID) Then
            Return True
        End If
        Return False
    End Function

End Class

Public Class clsAssociatedProfile0
    Public profileName As String
    Public profileRoadNum As Integer
    Public profileChainage As Double
    Public currentLevel As Double
End Class
Public Class clsAssociatedProfileCollection1
    Public profileList As New List(Of clsAssociatedProfile0)


    ''' <summary>
    ''' Returns True at the first profile whose current level differs from the stored level by more
    ''' than 0.001, and stores the new level. Later profiles are not checked until the next call.
    ''' E.g. a stored 10.000 against a current 10.0005 counts as unchanged.
    ''' </summary>
    Public Function otherProfileUpdated() As Boolean
        Dim singleVertLine As Double

        For Each thing In profileList
            singleVertLine = roadBridge.returnRoadVCLevel(thing.profileRoadNum, thing.profileChainage)
            If Math.Abs(singleVertLine - thing.currentLevel) > 0.001 Then
                'one of the associated profiles has been updated
                thing.currentLevel = singleVertLine
                Return True
            End If
        Next
        Return False

    End Function

End Class

Public Class clsAutocadDrawingName
    Dim currentDrawing As String
    Dim lastDrawing As String

    Sub New()
        lastDrawing = currentDrawing
        currentDrawing = ""
    End Sub
    Sub New(setAName As String)
        lastDrawing = currentDrawing
        currentDrawing = setAName
    End Sub
    ''' <summary>
    ''' Reports nothing until clsACW says the drawing has been saved. A blank or ???*** name is
    ''' filled from the active document without counting as a change. After that, a different active
    ''' name is recorded, roadBridge cleans up its drawing data and True is returned.
    ''' </summary>
    Public Function drawingHasChanged() As Boolean
        If clsACW.drawingHasBeenSaved = False Then Return False

        If currentDrawing = "" Or currentDrawing = "???***" Then
            currentDrawing = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Name
            Return False
        End If
        If Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Name = currentDrawing Then
            Return False
        End If
        lastDrawing = currentDrawing
        currentDrawing = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Name
        'N.B. need to unload any roads as drawing has changed
        roadBridge.cleanUpDrawingE()
        Return True
    End Function
    ''' <summary>
    ''' Runs the same test without storing the name or cleaning up; the *$?* marker set by
    ''' clearDrawingName always counts as a change.
    ''' </summary>
    Public Function checkIfDrawingHasChanged() As Boolean
        If clsACW.drawingHasBeenSaved = False Then Return False

        If currentDrawing = "*$?*" Then
            Return True
        End If
        If currentDrawing = "" Then
            Return False
        End If
        If Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Name = currentDrawing Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' The marker is not a blank name, so the next drawingHasChanged also sees a change: it stores
    ''' the active name and cleans up.
    ''' </summary>
    Public Sub clearDrawingName()
        lastDrawing = currentDrawing
        currentDrawing = "*$?*"
    End Sub
    Public ReadOnly Property currentdwg As String
        Get
            Return currentDrawing
        End Get
    End Property
End Class

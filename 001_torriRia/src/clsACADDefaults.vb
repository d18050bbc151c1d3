''' <summary>
''' Saves the active drawing's current layer, colour, lineweight and linetype, then sets new
''' entities to by-layer colour, linetype and lineweight (-1). restore writes the saved values back,
''' optionally resets the current road, and reactivates the saved layer. store must run before
''' restore.
''' </summary>
Public Class clsACADDefaults
    Private oldColour As String
    Private oldLayer As String
    Private oldType As String
    Private oldWeight As Integer
    Private oldRoad As Integer
    Private LayoutCreateViewport As Boolean
    Private LayoutDisplayMargins As Boolean
    Private LayoutDisplayPaper As Boolean
    Private LayoutDisplayPaperShadow As Boolean

    Private acadPref As BricscadApp.AcadPreferencesDisplay
    Public Sub store()

        Dim b As BricscadApp.AcadDocument = acadDWG
        Dim bool As Integer

        oldLayer = b.ActiveLayer.Name
        oldColour = b.GetVariable("CECOLOR")
        oldWeight = b.GetVariable("CELWEIGHT")
        oldType = b.GetVariable("CELTYPE")

        bool = -1
        b.SetVariable("CELWEIGHT", bool)
        b.SetVariable("CECOLOR", "BYLAYER")
        b.SetVariable("CELTYPE", "BYLAYER")


    End Sub
    Public Sub setCurrentRoad(ByRef roadNo As Integer)

    End Sub
    Public Sub restore(ByRef restoreRoad As Boolean)
        Dim tl As BricscadDb.AcadLayer
       
        Dim b As BricscadApp.AcadDocument = acadDWG
        b.SetVariable("CELWEIGHT", oldWeight)
        b.SetVariable("CECOLOR", oldColour)
        b.SetVariable("CELTYPE", oldType)

        If restoreRoad Then
            ' A stored road number of zero is never applied.
            If oldRoad <> 0 Then
                r.CurrentRoadNumber = oldRoad
            End If
        End If
        myUtility.setMacro()

        ' Errors are trapped inline, so if the saved layer no longer exists the active layer stays
        ' as it is.
        On Error Resume Next
        tl = b.Layers.Item(oldLayer)

        If Err.Number <> 0 Then
            Err.Clear()
        Else
            b.ActiveLayer = tl
        End If
        On Error GoTo 0

    End Sub
End Class

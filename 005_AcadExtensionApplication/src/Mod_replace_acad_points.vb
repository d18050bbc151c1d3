Imports Bricscad.ApplicationServices
Imports BricscadDb
Imports BricscadApp

Friend Module Mod_replace_acad_points
    Public Sub replace_acad_points()
        'loops through all bricscad points 
        'extracts easting northing and elevation
        'inserts into database as a stringer point with layer attribute of rawdescription 
        Dim myCurrentPoint As BricscadDb.AcadPoint
        Dim curCoords As Object

        'sets up the selection set to select all points
        Dim nCnt As Integer
        Dim typeArray(0) As Short
        Dim valueArray(0) As Object
        Dim EntitiesArray(2) As Double
        Dim nstartint As Object
        typeArray(0) = 0 'an array of DXF groupcodes. "0" to filter for entity names
        valueArray(0) = "POINT" 'an array of associated filter values. "POINT" to filter for points
        SEQUENCEFROMNUM = 50000

        Try
            ' Clears any earlier "SSET" set first, so the Add below can reuse the name.
            app_select = App.ActiveDocument.SelectionSets.Item("SSET")
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch
        End Try

        app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        ' Selects every POINT in the drawing without asking the user to pick.
        app_select.Select(AcSelect.acSelectionSetAll, , , typeArray, valueArray)
        'Now loop through all points

        For nstartint = 0 To app_select.Count - 1

            myCurrentPoint = app_select.Item(nstartint)
            curCoords = myCurrentPoint.Coordinates
            'coordinates are expressed as a 3 element array in a variant, dont ask me why I know it looks odd to a VB programmer
            ' store in stringer point
            aecpoint.Number = 0
            aecpoint.Easting = curCoords(0)
            aecpoint.Northing = curCoords(1)
            aecpoint.True_elevation = curCoords(2)
            ' Elevation starts out equal to True_elevation.
            aecpoint.Elevation = aecpoint.True_elevation
            aecpoint.Rawdescription = myCurrentPoint.Layer

            stringer_addpoint(aecpoint)
        Next
        ' delete the points
        app_select.Erase()
        ' After the loop nstartint equals Count, e.g. 3 points give 3 and an empty drawing gives
        ' 0.
        MsgBox("Done. Replaced " & nstartint & " points")
    End Sub
End Module

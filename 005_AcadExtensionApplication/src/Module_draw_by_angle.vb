' Draws a traverse as a chain of model-space lines. The user picks a start point and a backsight
' point, then enters turn angles and distances, and each leg starts where the previous one ended.
' A turn of zero or less ends the loop, and any exception ends the command silently.
Imports BricscadDb
Imports BricscadApp
Imports Teigha.DatabaseServices
Imports Teigha.ApplicationServices

Imports Teigha
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.LayerManager
Imports Teigha.AdInternal

Module Module_draw_by_angle
    Sub draw_by_angle_sub()
        Try
            Dim LOCALLINE As BricscadDb.AcadLine
            Dim pt1 As Object
            Dim pt2 As Object
            Dim userangle As Double
            Dim Dist As Double
            Dim Currentangle As Double
            pt1 = App.ActiveDocument.Utility.GetPoint(, "Indicate Start Point of Traverse:")
            pt2 = App.ActiveDocument.Utility.GetPoint(pt1, "Indicate Back Sight Azimuth Point:")
            Currentangle = ANGLEFROMXAXIS(pt1, pt2)
            userangle = App.ActiveDocument.Utility.GetAngle(pt1, "Enter Turn Angle : ")
            Do While userangle > 0
                ' The turn is subtracted, so turns run clockwise from the backsight. For example,
                ' a backsight east (0) with a 90° turn gives -π/2, a leg heading south.
                Currentangle = Currentangle - userangle
                Dist = App.ActiveDocument.Utility.GetDistance(pt1, "Enter Distance : ")
                pt2 = polar(pt1, Currentangle, Dist)
                LOCALLINE = App.ActiveDocument.ModelSpace.AddLine(pt1, pt2)
                pt1 = pt2
                ' Adding π points the angle back along the new leg, which becomes the next
                ' backsight. In the example it becomes π/2, pointing north toward the previous
                ' point.
                Currentangle = Currentangle + Math.PI
                userangle = App.ActiveDocument.Utility.GetAngle(pt1, "Enter Turn Angle : ")
            Loop
        Catch
        End Try
    End Sub
End Module

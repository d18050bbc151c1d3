''' <summary>
''' Draws temporary white markers on the TalbeVel layer of the CAD drawing and deletes them again.
''' Each draw method first makes sure the layer exists, then adds two lines and a circle to model
''' space and keeps references to them in the fields. removeItems uses those references to delete
''' the entities before clearing the layer. A later draw replaces the references, so removeItems
''' deletes only the most recent set.
''' </summary>
Public Class clsTempMarker
    Dim aCircle As BricscadDb.AcadCircle
    Dim line1 As BricscadDb.AcadLine
    Dim line2 As BricscadDb.AcadLine

    Private Sub Class_Initialize_Renamed()
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Sub drawItems(ByRef startx As Double, ByRef startY As Double, ByRef interX As Double, ByRef interY As Double)
        Dim trace As New myColourRec
        Dim v As Object
        Dim x As Double
        Dim y As Double
        Dim radius As Double
        Dim blockSize As Double
        Dim c As String
        Dim i() As Double
        Dim j() As Double
        Dim thedwg As BricscadApp.AcadDocument

        thedwg = clsACW.acadDWG
        ' ReDim(2) gives three coordinates; the third, z, stays 0, so every entity lies in the
        ' plane z = 0.
        ReDim i(2)
        ReDim j(2)

        c = clsACW.getActiveLayerName()


        makeWhite(trace)
        Call zdat.myLayers.makeV5Layers("TalbeVel", trace, "Continuous")


        'draw a symbol at interx 
        radius = myUtility.distance(startx, startY, interX, interY)
        ' The marker centre comes from sPBBandD, starting at interX, interY, using the bearing
        ' between the two points and a default distance that replaces the first computed radius; x
        ' and y come back through its ByRef arguments.
        Dim theta As Double = myUtility.fGetBearRad(interX, interY, startx, startY)
        radius = zdat.myDefaults.defaultDub(15, 45)  'meters
        myUtility.sPBBandD(interX, interY, theta, radius, x, y)
        'insert a cross hair
        blockSize = zdat.myDefaults.defaultDub(5, 12)
        radius = zdat.myDefaults.defaultDub(7, 15)

        ' A plus-shaped cross of vertical and horizontal lines reaching radius either side of the
        ' centre, with a circle of radius blockSize around it.
        i(0) = x : i(1) = y + radius
        j(0) = x : j(1) = y - radius
        line1 = thedwg.ModelSpace.AddLine(i, j)
        line1.Layer = "TalbeVel"
        i(0) = x + radius : i(1) = y
        j(0) = x - radius : j(1) = y
        line2 = thedwg.ModelSpace.AddLine(i, j)
        line2.Layer = "TalbeVel"
        i(0) = x : i(1) = y
        aCircle = thedwg.ModelSpace.AddCircle(i, blockSize)

        ' Colour and layer are set again after creation, so all three entities end up white on
        ' TalbeVel.
        line1.color = BricscadDb.ACAD_COLOR.acWhite
        line1.Layer = "TalbeVel"
        line2.color = BricscadDb.ACAD_COLOR.acWhite
        line2.Layer = "TalbeVel"
        aCircle.color = BricscadDb.ACAD_COLOR.acWhite
        aCircle.Layer = "TalbeVel"
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub
    Sub drawXCircle(ByRef x As Double, ByRef y As Double, radius As Double)
        Dim trace As New myColourRec

        Dim c As String
        Dim i() As Double
        Dim j() As Double
        Dim thedwg As BricscadApp.AcadDocument

        thedwg = clsACW.acadDWG
        ReDim i(2)
        ReDim j(2)

        c = clsACW.getActiveLayerName()


        makeWhite(trace)
        Call zdat.myLayers.makeV5Layers("TalbeVel", trace, "Continuous")


        'insert a cross hair

        i(0) = x + radius * 2 : i(1) = y + radius * 2
        j(0) = x - radius * 2 : j(1) = y - radius * 2
        ' Two diagonals form an X through a box reaching twice the radius out on each side; radius
        ' 1 at (10, 10) gives lines (12, 12) to (8, 8) and (8, 12) to (12, 8), with a circle of
        ' radius 1 inside.
        line1 = thedwg.ModelSpace.AddLine(i, j)
        line1.Layer = "TalbeVel"
        i(0) = x - radius * 2 : i(1) = y + radius * 2
        j(0) = x + radius * 2 : j(1) = y - radius * 2
        line2 = thedwg.ModelSpace.AddLine(i, j)
        line2.Layer = "TalbeVel"
        i(0) = x : i(1) = y
        aCircle = thedwg.ModelSpace.AddCircle(i, radius)

        line1.color = BricscadDb.ACAD_COLOR.acWhite
        line1.Layer = "TalbeVel"
        line2.color = BricscadDb.ACAD_COLOR.acWhite
        line2.Layer = "TalbeVel"
        aCircle.color = BricscadDb.ACAD_COLOR.acWhite
        aCircle.Layer = "TalbeVel"
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub

    Sub removeItems()
        ' Lets this run when nothing was drawn or the entities are already gone: a failing Delete
        ' on a Nothing field is passed over and the layer is still cleared.
        On Error Resume Next
        aCircle.Delete()
        aCircle = Nothing
        line1.Delete()
        line1 = Nothing
        line2.Delete()
        line2 = Nothing

        deleteLayerBySelSet("TalbeVel")
    End Sub
End Class

Imports Teigha.DatabaseServices

Partial Public Class clsDrainNetwork1

    ''' <summary>
    ''' Redraws the pipes and then the pits, the network's nodes (redrawPipes does both), and
    ''' refreshes the drawing when update is True.
    ''' </summary>
    Public Sub drawNodesAndPipes(update As Boolean)
        redrawPipes()
        If update Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub

    ''' <summary>
    ''' Marks each pipe of pipeList with a line from 10% to 90% of the way from its downstream to
    ''' its upstream pit, on the cyan layer ARD-PipeHighlight, kept under "XPH|" and the network's
    ''' GUID. With highlight False the marks are removed. update refreshes the drawing.
    ''' </summary>
    Public Sub highlightBranches(pipeList As List(Of clsDrainPipes), highlight As Boolean, update As Boolean)
        Dim myobjects As New clsMyObjectCollection
        myobjects.updatePolyLines = True
        Dim layerName As String = "ARD-PipeHighlight"
        Dim col As modStructFromRoads.myColourRec
        makecyan(col)
        zdat.myLayers.createLayer(layerName, col, "Continuous", 0, False)
        If highlight AndAlso pipeList IsNot Nothing Then
            For Each pipe As clsDrainPipes In pipeList
                Dim polyline As New clsAutocadPolyLine
                polyline.polyLineLayer = layerName
                polyline.width = 1.0
                Dim x, y As Double
                Dim bearing As Double = myUtility.calcbearing(pipe.ds1Pit.x, pipe.ds1Pit.y, pipe.us2Pit.x, pipe.us2Pit.y)
                Dim length As Double = myUtility.distance(pipe.ds1Pit.x, pipe.ds1Pit.y, pipe.us2Pit.x, pipe.us2Pit.y)
                myUtility.sPBBandD(pipe.ds1Pit.x, pipe.ds1Pit.y, bearing, length * 0.1, x, y)
                polyline.addNextPoint(x, y)
                myUtility.sPBBandD(pipe.ds1Pit.x, pipe.ds1Pit.y, bearing, length * 0.9, x, y)
                polyline.addNextPoint(x, y)
                myobjects.polylines.Add(polyline)
            Next
        End If
        Dim lweight As LineWeight
        zdat.myCache.addEntities("XPH|" & networkGUID.text, False, lweight, myobjects)
        If update Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
End Class

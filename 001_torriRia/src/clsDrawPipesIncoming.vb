' Draws each incoming pipe as points from the shared sine/cosine table placed around its chainage,
' centred at the pipe's centreline level at the pit end named by the item, and reports the extent
' those pipes need. create stores the list and sets the identifier; it must run before draw or
' maxMin, which both iterate that list. draw appends all points to one magenta polyline entity
' that is created once and later given new vertices. Translation and scaling do nothing here, so
' the entity changes only when draw runs again.
Imports devDept.Eyeshot.Entities

Imports devDept.Geometry

Public Class clsDrawPipesIncoming
    Implements IDrawVGE
    Private drawingitems As List(Of clsVGEIncPipe)
    Private IDSTuff As New clsIDStuff
    Public linear As clsMyLinearPath
    Public Sub computeTranslationAndScaling(scaling As clsVGEScaling, ByRef transx As Double, ByRef transy As Double, ByRef sx As Double, ByRef sy As Double) Implements IDrawVGE.computeTranslationAndScaling

    End Sub

    ''' <summary>
    ''' The centre is the invert plus half the internal diameter, taken at the downstream end when
    ''' pitNum matches the downstream pit and at the upstream end otherwise; the radius is half the
    ''' total height. Example: invert 10.0, diameter 0.6 and height 0.8 give centre 10.3 and radius
    ''' 0.4.
    ''' </summary>
    Public Sub draw(picVertPlot As subEyeShot.myViewPort, scaling As clsVGEScaling) Implements IDrawVGE.draw
        Dim plotlist As List(Of Point3D) = New List(Of Point3D)
        Dim circlepoints As New List(Of BelneNia)
        Dim incomingline As List(Of BelneNia)
        Dim centreline As Double
        For Each item In drawingitems
            If item.pitNum = item.pipe.ds1Pit.globalPitID Then
                centreline = item.pipe.ds1PipeLevels.InvertLevel + item.pipe.actualPipe.internalDiameter3 * 0.5
            Else
                centreline = item.pipe.us2PipeLevels.InvertLevel + item.pipe.actualPipe.internalDiameter3 * 0.5
            End If
            circlepoints.Clear()
            createARC(item.chainage, centreline, item.pipe.actualPipe.totalHeight * 0.5, circlepoints)
            ' Consecutive table points are appended as start and end pairs.
            For t As Integer = 0 To circlepoints.Count - 2
                plotlist.Add(scaling.scaleToControl(circlepoints(t)))
                plotlist.Add(scaling.scaleToControl(circlepoints(t + 1)))
            Next
        Next
        Dim colour As Drawing.Color = Drawing.Color.Magenta
        If linear Is Nothing Then
            Dim temp As New LinearPath(plotlist.ToArray)
            linear = New clsMyLinearPath(temp)
            picVertPlot.Entities.Add(linear, 0, colour)
        Else

            linear.Vertices = plotlist.ToArray
        End If
    End Sub
    ''' <summary>
    ''' Appends entries 1 to numSinCos of drawingData.sinCosTable, each scaled by radius and offset
    ''' by the centre; entry 0 is not used.
    ''' </summary>
    Public Sub createARC(xcen As Double, ycen As Double, radius As Double, pts As List(Of BelneNia))
        Dim point1 As New BelneNia
        For t As Integer = 1 To drawingData.numSinCos
            point1.X = xcen + radius * drawingData.sinCosTable(t).X
            point1.Y = ycen + radius * drawingData.sinCosTable(t).Y
            pts.Add(point1)
        Next
    End Sub
    ReadOnly Property identifier As clsIDStuff Implements IDrawVGE.identifier
        Get
            Return IDSTuff
        End Get
    End Property

    ''' <summary>
    ''' The x extent is the chainage plus or minus half totalWIdth. The y extent uses the bottom and
    ''' top levels of the end chosen by pitNum, the same test draw uses. Without computeXmaxMin, an
    ''' item counts if its chainage is in range or its width span overlaps the range.
    ''' </summary>
    Public Sub maxMin(min As clsXYPoint, max As clsXYPoint, computeXmaxMin As Boolean) Implements IDrawVGE.maxMin
        Dim dataincluded As Boolean
        If computeXmaxMin Then
            For Each item In drawingitems
                min.x = Math.Min(min.x, item.chainage - item.pipe.actualPipe.totalWIdth * 0.5)
                max.x = Math.Max(max.x, item.chainage + item.pipe.actualPipe.totalWIdth * 0.5)
                If item.pitNum = item.pipe.ds1Pit.globalPitID Then
                    min.y = Math.Min(item.pipe.ds1PipeLevels.BottomLevel, min.y)
                    max.y = Math.Max(item.pipe.ds1PipeLevels.TopLevel, max.y)
                Else
                    min.y = Math.Min(item.pipe.us2PipeLevels.BottomLevel, min.y)
                    max.y = Math.Max(item.pipe.us2PipeLevels.TopLevel, max.y)
                End If
            Next
        Else ' need to look at only those pipes within x range
            For Each item In drawingitems
                dataincluded = False
                If inRange(item.chainage, min.x, max.x) Then
                    dataincluded = True
                Else
                    Dim upstreamch As Double = item.chainage - item.pipe.actualPipe.totalWIdth * 0.5
                    Dim downstreamch As Double = item.chainage + item.pipe.actualPipe.totalWIdth * 0.5
                    If overLap(upstreamch, downstreamch, min.x, max.x) Then dataincluded = True
                End If
                If dataincluded Then
                    If item.pitNum = item.pipe.ds1Pit.globalPitID Then
                        min.y = Math.Min(item.pipe.ds1PipeLevels.BottomLevel, min.y)
                        max.y = Math.Max(item.pipe.ds1PipeLevels.TopLevel, max.y)
                    Else
                        min.y = Math.Min(item.pipe.us2PipeLevels.BottomLevel, min.y)
                        max.y = Math.Max(item.pipe.us2PipeLevels.TopLevel, max.y)
                    End If
                End If
            Next
        End If
    End Sub

    Public Sub translate(x As Double, y As Double, sx As Double, sy As Double) Implements IDrawVGE.translate
        ' just do  nothing
    End Sub

    ''' <summary>
    ''' Keeps the caller's list by reference and tags the identifier as incoming pipes.
    ''' </summary>
    Public Sub create(inc As List(Of clsVGEIncPipe))
        drawingitems = inc
        IDSTuff.dataType = torriRia.modenumsVGE.VGEDrawingENTITY.incomingpipes
        IDSTuff.name = "IncomingPipes"
    End Sub


End Class

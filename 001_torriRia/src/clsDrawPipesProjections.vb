' Draws foreign pipes as outlines on a vertical section plot and reports the area they cover.
' create stores the pipe list and tags the identifier, and must run before draw or maxMin, which
' both walk that list. draw turns each pipe into a closed outline from its downstream and upstream
' bottom and top levels and scales the points to the control. It keeps them in one linear path
' that is added to the viewport once in red; later calls only replace its vertices.
Imports System.Drawing
Imports devDept.Eyeshot.Entities
Public Class clsDrawPipesProjections
    Implements IDrawVGE
    ''' <summary>
    ''' Shared by draw and maxMin; it holds the caller's list itself, so later changes to that list
    ''' show in the next draw.
    ''' </summary>
    Dim drawingitems As List(Of clsVGEForeigns)

    Dim IDSTuff As New clsIDStuff
    ''' <summary>
    ''' Set by the first draw and reused afterwards, so a redraw updates one entity instead of
    ''' adding another.
    ''' </summary>
    Public linear As clsMyLinearPath

    Public Sub computeTranslationAndScaling(scaling As clsVGEScaling, ByRef transx As Double, ByRef transy As Double, ByRef sx As Double, ByRef sy As Double) Implements IDrawVGE.computeTranslationAndScaling

    End Sub

    Public Sub draw(picVertPlot As subEyeShot.myViewPort, scaling As clsVGEScaling) Implements IDrawVGE.draw
        Dim lnSegs As New List(Of devDept.Geometry.Point3D)
        Dim AX As List(Of BelneNia)
        Dim pt As BelneNia

        Dim red As Color
        AX = New List(Of BelneNia)
        For Each pp As clsVGEForeigns In drawingitems
            AX.Clear()
            'd1
            pt.X = pp.dsChainage
            pt.Y = pp.pipe.ds1PipeLevels.BottomLevel
            AX.Add(pt)
            pt.Y = pp.pipe.ds1PipeLevels.TopLevel
            AX.Add(pt)

            'u2
            pt.X = pp.usChainage
            pt.Y = pp.pipe.us2PipeLevels.TopLevel
            AX.Add(pt)
            pt.Y = pp.pipe.us2PipeLevels.BottomLevel
            AX.Add(pt)
            'close
            AX.Add(AX(0))

            ' Each pair of neighbouring corners becomes two endpoints, so a pipe's 5 points
            ' (closing point included) add 8 vertices to lnSegs.
            For i As Integer = 0 To AX.Count - 2
                lnSegs.Add(scaling.scaleToControl(AX(i)))
                lnSegs.Add(scaling.scaleToControl(AX(i + 1)))
            Next
        Next

        red = Color.Red

        If linear Is Nothing Then
            Dim nlinear As New LinearPath(lnSegs.ToArray)
            linear = New clsMyLinearPath(nlinear)
            picVertPlot.Entities.Add(linear, 0, red)
        Else
            linear.Vertices = lnSegs.ToArray
        End If
    End Sub

    ''' <summary>
    ''' Appends numSinCos points around (xcen, ycen) from the shared sine/cosine table, starting at
    ''' index 1; for example radius 2 and a table entry (0, 1) give the point (xcen, ycen + 2).
    ''' </summary>
    Public Sub createARC(xcen As Double, ycen As Double, radius As Double, pts As List(Of BelneNia))
        Dim pt As BelneNia
        For i As Integer = 1 To drawingData.numSinCos
            pt.X = xcen + (radius * drawingData.sinCosTable(i).X)
            pt.Y = ycen + (radius * drawingData.sinCosTable(i).Y)
            pts.Add(pt)
        Next

    End Sub

    Public ReadOnly Property identifier As clsIDStuff Implements IDrawVGE.identifier
        Get
            Return IDSTuff
        End Get

    End Property

    Public Sub maxMin(min As clsXYPoint, max As clsXYPoint, computeXmaxMin As Boolean) Implements IDrawVGE.maxMin
        Dim status As Boolean
        Dim minx As Double
        Dim miny, maxx, maxy As Double
        ' min and max are updated in place, so the caller must seed them with values that any pipe
        ' will replace.
        If computeXmaxMin = True Then
            For Each d1 As clsVGEForeigns In drawingitems
                min.x = Math.Min(min.x, d1.dsChainage)
                max.x = Math.Max(max.x, d1.usChainage)

                min.y = Math.Min(d1.pipe.ds1PipeLevels.BottomLevel, min.y)
                max.y = Math.Max(d1.pipe.ds1PipeLevels.TopLevel, max.y)

                min.y = Math.Min(d1.pipe.us2PipeLevels.BottomLevel, min.y)
                max.y = Math.Max(d1.pipe.us2PipeLevels.TopLevel, max.y)

            Next
        Else
            ' Here the x window stays fixed: each pipe's invert line is clipped to it, and the
            ' levels written back into miny and maxy widen min.y, with totalHeight added to widen
            ' max.y.
            Dim clipper As New clsClip(min.x, max.x, True)
            Dim pt1 As Teigha.Geometry.Point2d
            Dim pt2 As Teigha.Geometry.Point2d
            minx = min.x
            maxx = max.x
            For Each d1 As clsVGEForeigns In drawingitems
                status = False
                pt1 = New Teigha.Geometry.Point2d(d1.dsChainage, d1.pipe.ds1PipeLevels.BottomLevel)
                pt2 = New Teigha.Geometry.Point2d(d1.usChainage, d1.pipe.us2PipeLevels.BottomLevel)
                If clipper.clip(pt1, pt2, minx, miny, maxx, maxy) Then
                    min.y = Math.Min(miny, min.y)
                    min.y = Math.Min(maxy, min.y)

                    max.y = Math.Max(miny + d1.pipe.actualPipe.totalHeight, max.y)
                    max.y = Math.Max(maxy + d1.pipe.actualPipe.totalHeight, max.y)
                End If
            Next

        End If
    End Sub

    Public Sub translate(x As Double, y As Double, sx As Double, sy As Double) Implements IDrawVGE.translate

    End Sub

    Public Sub create(inc As List(Of clsVGEForeigns))
        drawingitems = inc
        IDSTuff.dataType = modenumsVGE.VGEDrawingENTITY.foreignProjections
        IDSTuff.name = "Foreigns"
    End Sub

End Class

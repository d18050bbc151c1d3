' Holds the entities of one drawing object in separate typed lists, each paired with an update
' flag, plus an x and y offset that is applied when its lines are drawn. Most methods edit these
' lists in place: they measure vertical text against an insertion x, move or rename the leftmost
' and rightmost blocks, shift the object vertically, edit the last vertex of the first polyline,
' and turn mtext into centred text. The profile methods fold polyline extremes into a running
' value that the caller passes by reference, so several collections can share one result.
' checkLayers collects every layer name the entities use, unlocks and thaws any of those layers in
' the active Bricscad document, and records their earlier state in the caller's dictionary. The
' constructor creates every list, and all other methods assume the lists exist.
Option Compare Text
Imports Teigha
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.LayerManager
Imports ardAssemblyOne.ACW
Imports BricscadApp
Public Class clsMyObjectCollection

    'Options for deciding how to translate the data to the details drawing
    Public xTrans As Double  'x translate value
    Public yTrans As Double  'y translate value
    'hold the data that is originally taken in on the node object for "booking list.  It is then
    'trimmed and edited and then translated to the details drawing
    'as an intermediate step to updating the final model
    'they can be stored in an mdb database.  if the stage is captured the database
    'can be held in the drawing in a table or page
    'or maybe stored in the xdata in a selection boundary entity
    'updated so it can be retrieved for reports modify the data stored on a node that 
    'is stored in an xdata entry point storing the data, name and location of
    'the database in the xdata as well
    'plan reports can be done by updating reports
    'One area that has been open to much work is that we can store the database
    'in the drawing and make it very compact by writing it as a resbuf containing a 
    'byte array containing an image of the database

    'the graphic data bound into this class
    Public lines As List(Of clsAutocadLine)
    ''' <summary>
    ''' The update flags are switched on together by setAllEntitiesTrue, and convertmTextToText
    ''' turns updateMtext off and updateText on; no other method here reads them.
    ''' </summary>
    Public updateLines As Boolean
    Public polylines As List(Of clsAutocadPolyLine)
    Public updatePolyLines As Boolean
    Public arcs As List(Of clsAutocadArc)
    Public updateArcs As Boolean
    Public text As List(Of clsAutocadText)
    Public updateText As Boolean
    Public blocks As List(Of clsAutocadBlock)
    Public updateBlock As Boolean
    Public mText As List(Of clsautocadMText)
    Public updateMtext As Boolean
    Public polyLine3D As List(Of clsAutocad3dPolyLine)
    Public update3DPoly As Boolean
    Public points3d As List(Of clsAutocadPoint)
    Public updatePoints As Boolean
    Public solids As List(Of clsAutocadSolid)
    Public updateSolids As Boolean
    Public ellipsess As List(Of clsAutocadEllipse)
    Public updateEllipse As Boolean
    Public faces As List(Of clsAutocadFace)
    Public updateface As Boolean
    Public drawViewport As Boolean
    Public ardViewport As clsARDViewport
    Public hatching As List(Of clsautocadhatching)
    Public updatehatching As Boolean
    Public setOutXData As String
    Public dictionaryData As clsDictionaryDraw
    Public labelStyleLindeID As Integer
    Public isDeleted As Boolean

    ''' <summary>
    ''' Only text whose angle is within 0.001 radians of PI/2 is counted, and other vertical modes
    ''' are ignored. For text turned upright like this, the left edge depends on the alignment:
    ''' baseline gives x minus textSize, top gives x, and middle gives x minus half the size. For
    ''' example, TextBase text at x=10 with size 2 has its left edge at 8, so with insertionX=9 the
    ''' method returns True with leftx=8. With no qualifying text, leftx stays at 1.0E+30 and the
    ''' method returns False.
    ''' </summary>
    Public Function searchLeftText(ByRef leftx As Double, insertionX As Double) As Boolean
        leftx = 1.0E+30
        For Each t1 As clsAutocadText In text
            If Math.Abs(t1.textAngle - (Math.PI / 2)) < 0.001 Then
                If t1.verticalMode = TextVerticalMode.TextBase Then
                    leftx = Math.Min(leftx, t1.x - t1.textSize)
                ElseIf t1.verticalMode = TextVerticalMode.TextTop Then
                    leftx = Math.Min(leftx, t1.x)
                ElseIf t1.verticalMode = TextVerticalMode.TextVerticalMid Then
                    leftx = Math.Min(leftx, t1.x - (t1.textSize * 0.5))
                End If
            End If
        Next
        ' A result is only reported when it lies strictly left of the insertion point; otherwise
        ' leftx is reset to the 1.0E+30 sentinel.
        If leftx < insertionX Then
            Return True
        Else
            leftx = 1.0E+30
            Return False
        End If
    End Function
    ''' <summary>
    ''' This mirrors searchLeftText for the right edge. Baseline text gives x, top gives x plus
    ''' textSize, and middle gives x plus half the size. For example, TextTop text at x=5 with size
    ''' 2 reaches 7, so with insertionx=6 the method returns True and rightx=7.
    ''' </summary>
    Public Function searchRightText(ByRef rightx As Double, insertionx As Double) As Boolean
        rightx = -1.0E+30
        For Each t1 In text
            If Math.Abs(t1.textAngle - (Math.PI / 2)) < 0.001 Then
                'TextVerticalMode.TextBase is true only if the left hand side is at the
                'left hand end of the line (basepoint).  the angle must be vertical
                If t1.verticalMode = TextVerticalMode.TextBase Then
                    rightx = Math.Max(rightx, t1.x)
                ElseIf t1.verticalMode = TextVerticalMode.TextTop Then
                    'left hand end of text is aligned to the basepoint
                    rightx = Math.Max(rightx, t1.x + t1.textSize)
                ElseIf t1.verticalMode = TextVerticalMode.TextVerticalMid Then
                    rightx = Math.Max(rightx, t1.x + (t1.textSize * 0.5))
                End If
            End If
        Next
        ' When no edge lies strictly right of insertionx, rightx is set to 1.0E+30, which is the
        ' same sentinel searchLeftText uses, not the -1.0E+30 used as the starting value.
        If rightx > insertionx Then
            Return True
        Else
            rightx = 1.0E+30
            Return False
        End If
    End Function
    Public Function searchRightText() As Double

    End Function

    Public Sub linesADD(line As clsAutocadLine)
        lines.Add(line)
    End Sub
    ''' <summary>
    ''' Only the lines list is drawn. Each endpoint is offset by xTrans and yTrans and placed at
    ''' z=0, so a line from (1,2) to (3,4) with xTrans=10 is drawn from (11,2) to (13,4). The result
    ''' of WorldLine is not acted on.
    ''' </summary>
    Public Sub ORDraw(dataString As String, wd As Teigha.GraphicsInterface.WorldDraw,
                        myBR As MLine)
        If lines.Count > 0 Then
            For Each l1 In lines
                Dim startPt As Teigha.Geometry.Point3d = New Point3d(l1.x1 + xTrans, l1.y1 + yTrans, 0.0)
                Dim endPt As Teigha.Geometry.Point3d = New Point3d(l1.x2 + xTrans, l1.y2 + yTrans, 0.0)
                If wd.Geometry.WorldLine(startPt, endPt) Then
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Each mtext is copied into a new text entry with the same position, layer, string, style,
    ''' angle and size, but its alignment is forced to centre and middle. The new entries are added
    ''' after any existing text. The flags then mark only text for updating.
    ''' </summary>
    Public Sub convertmTextToText()
        updateMtext = False
        updateText = True
        For Each tm In mText
            Dim t1 As New clsAutocadText
            With t1
                .x = tm.x
                .y = tm.y
                .textLayer = tm.textLayer
                .text = tm.text
                .textStyle = tm.textStyle
                .horizontalMode = TextHorizontalMode.TextCenter
                .verticalMode = TextVerticalMode.TextVerticalMid
                .textAngle = tm.textAngle
                .textSize = tm.textSize
            End With
            text.Add(t1)
        Next
        ' Replacing the list with a new empty one means a second call adds no duplicate text.
        mText = New List(Of clsautocadMText)
    End Sub
    ''' <summary>
    ''' Every polyline is passed both x values through changeEnds. The blocks are then moved only
    ''' when there are at least two.
    ''' </summary>
    Public Sub adjustHorizontalLineEnds(x1 As Double, x2 As Double)
        Dim b1 As clsAutocadBlock, b2 As clsAutocadBlock
        For Each pL In polylines
            pL.changeEnds(x1, x2)
        Next
        Dim fx As Double = 1.0E+30, bx As Double = -1.0E+30
        If blocks.Count > 1 Then
            ' The strict comparisons mean the first of several blocks sharing an extreme x is the
            ' one chosen. If all blocks share one x, b1 and b2 are the same block, which ends up
            ' at x2.
            For kk = 0 To blocks.Count - 1
                If blocks.Item(kk).x < fx Then
                    fx = blocks.Item(kk).x
                    b1 = blocks.Item(kk)
                End If
                If blocks.Item(kk).x > bx Then
                    bx = blocks.Item(kk).x
                    b2 = blocks.Item(kk)
                End If
            Next
            ' For example, with blocks at x=5, 2 and 9, and x1=0 and x2=20, the block at 2 moves
            ' to 0 and the block at 9 moves to 20, while the block at 5 stays put.
            b1.x = x1
            b2.x = x2
        End If

    End Sub
    ''' <summary>
    ''' This renames the block with the smallest x, using the same two-block minimum and first-wins
    ''' tie rule as adjustHorizontalLineEnds. With zero or one block, nothing changes.
    ''' </summary>
    Public Sub adjustLeftHandSymbol(newSymbol As String)
        Dim b1 As clsAutocadBlock
        Dim fx As Double = 1.0E+30
        If blocks.Count > 1 Then
            For kk = 0 To blocks.Count - 1
                If blocks.Item(kk).x < fx Then
                    fx = blocks.Item(kk).x
                    b1 = blocks.Item(kk)
                End If
            Next
            b1.name = newSymbol
        End If
    End Sub
    ''' <summary>
    ''' A real value is returned only when the object has no text and exactly one polyline, so the
    ''' loop runs once. In every other case the -1.0E+30 sentinel is returned, and the caller must
    ''' treat that as "no value".
    ''' </summary>
    Public Function maximumXValue() As Double
        Dim currentMax As Double = -1.0E+30
        If text.Count = 0 Then
            If polylines.Count = 1 Then
                For kk = 0 To polylines.Count - 1
                    currentMax = Math.Max(polylines.Item(kk).maxX(), currentMax)
                Next
            End If

        End If
        Return currentMax
    End Function

    ''' <summary>
    ''' This renames the block with the largest x. Ties go to the first such block, and nothing
    ''' happens with fewer than two blocks.
    ''' </summary>
    Public Sub adjustRightHandSymbol(newSymbol As String)
        Dim b2 As clsAutocadBlock
        Dim bx As Double = -1.0E+30
        If blocks.Count > 1 Then
            For kk = 0 To blocks.Count - 1

                If blocks.Item(kk).x > bx Then
                    bx = blocks.Item(kk).x
                    b2 = blocks.Item(kk)
                End If
            Next
            b2.name = newSymbol
        End If
    End Sub
    ''' <summary>
    ''' Text and polylines always move. Blocks move only when there are more than one, so a lone
    ''' block keeps its y. Lines, arcs and the other lists are not moved.
    ''' </summary>
    Public Sub verticaltranslate(translateBy As Double)
        For Each t1 In text
            t1.y += translateBy
        Next
        For Each p1 In polylines
            p1.movey(translateBy)
        Next
        If blocks.Count > 1 Then
            For Each b1 In blocks
                b1.y += translateBy

            Next
        End If
    End Sub
    ''' <summary>
    ''' Only the last vertex of the first polyline is considered. With setHiVal set, its y is raised
    ''' to newYValue only if that is higher; otherwise its y is lowered only if that is lower. For
    ''' example, a last vertex at (4,10) with setHiVal and newYValue=12 becomes (4,12), while
    ''' newYValue=8 leaves it unchanged.
    ''' </summary>
    Public Sub conditionalChangeLastYValue(newYValue As Double, setHiVal As Boolean)
        'assumption is that there is only one polyline drawn and it goes from the end 
        'to the edge of the rizgraph
        'it may go in the wrong direction
        If polylines.Count = 0 Then Exit Sub
        Dim pt As Teigha.Geometry.Point2d, pointNo As Integer
        ' The first polyline must have at least one vertex, because an empty coords list would
        ' give index -1 here.
        pointNo = polylines.Item(0).coords.Count - 1
        pt = polylines.Item(0).coords.Item(pointNo)
        If setHiVal Then
            If newYValue > polylines.Item(0).coords.Item(pointNo).Y Then
                ' The vertex is replaced by a new Point2d that keeps its X value, rather than
                ' being edited field by field.
                polylines.Item(0).coords.Item(pointNo) = New Teigha.Geometry.Point2d(pt.X, newYValue)
            End If
        Else
            If newYValue < polylines.Item(0).coords.Item(pointNo).Y Then
                polylines.Item(0).coords.Item(pointNo) = New Teigha.Geometry.Point2d(pt.X, newYValue)
            End If
        End If

    End Sub
    ''' <summary>
    ''' currentHi is treated as a running minimum despite its name. A value below -1.0E+29, such as
    ''' the -1.0E+30 start used for maxima, is first reset to 1.0E+30 so that Math.Min can take
    ''' effect. For example, -1.0E+30 with polyline minimums of 5 and 3 ends as 3.
    ''' </summary>
    Public Sub profileLowPoly(ByRef currentHi As Double)
        If currentHi < -1.0E+29 Then
            currentHi = 1.0E+30
        End If
        For Each p1 In polylines
            currentHi = Math.Min(p1.minVerticalY, currentHi)
        Next
    End Sub
    ''' <summary>
    ''' This is a running maximum with no sentinel reset, so the caller must start currentHi at a
    ''' low value such as -1.0E+30 or at an earlier maximum.
    ''' </summary>
    Public Sub profileHighPoly(ByRef currentHi As Double)
        For Each p1 In polylines
            currentHi = Math.Max(p1.maxVerticalY, currentHi)
        Next
    End Sub
    ''' <summary>
    ''' Every list starts empty so that the other methods can use Count and For Each without null
    ''' checks. ardViewport and dictionaryData are left as Nothing.
    ''' </summary>
    Public Sub New()
        lines = New List(Of clsAutocadLine)
        polylines = New List(Of clsAutocadPolyLine)
        arcs = New List(Of clsAutocadArc)
        text = New List(Of clsAutocadText)
        blocks = New List(Of clsAutocadBlock)
        mText = New List(Of clsautocadMText)
        polyLine3D = New List(Of clsAutocad3dPolyLine)
        points3d = New List(Of clsAutocadPoint)
        solids = New List(Of clsAutocadSolid)
        ellipsess = New List(Of clsAutocadEllipse)
        faces = New List(Of clsAutocadFace)
        hatching = New List(Of clsautocadhatching)
        xTrans = 0.0
        yTrans = 0.0
    End Sub
    Public Sub setAllEntitiesTrue()
        updateLines = True
        updatePolyLines = True
        updateArcs = True
        updateText = True
        updateBlock = True
        updateMtext = True
        update3DPoly = True
        updatePoints = True
        updateSolids = True
        updateEllipse = True
        updateface = True
        updatehatching = True
    End Sub
    ''' <summary>
    ''' Each entity list is walked in turn, and any entity whose layer name is blank or only spaces
    ''' is rewritten to layer "0" on the entity itself. Each name not yet in the caller's dictionary
    ''' is added as a new state that holds only layerName, and existing entries are left untouched.
    ''' Because of this, calling the method on several collections with one dictionary builds a
    ''' combined set.
    ''' </summary>
    Public Sub findAllLayersUsed(layersUsed As Dictionary(Of String, clsCHangedLayerSTate))
        Dim layer1 As clsCHangedLayerSTate
        'lines
        If lines.Count > 0 Then
            For Each l1 In lines
                If Trim(l1.lineLayer) = "" Then l1.lineLayer = "0"
                ' The dictionary uses its default case-sensitive key comparison, which Option
                ' Compare Text does not change, so names differing only in case become separate
                ' entries.
                If Not (layersUsed.ContainsKey(l1.lineLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = l1.lineLayer
                    layersUsed.Add(l1.lineLayer, layer1)
                End If
            Next
        End If
        If polylines.Count > 0 Then
            For Each pl In polylines
                If Trim(pl.polyLineLayer) = "" Then pl.polyLineLayer = "0"
                If Not (layersUsed.ContainsKey(pl.polyLineLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = pl.polyLineLayer
                    layersUsed.Add(pl.polyLineLayer, layer1)
                End If
            Next
        End If
        If arcs.Count > 0 Then
            For Each arc1 In arcs
                If Trim(arc1.arcLayer) = "" Then arc1.arcLayer = "0"
                If Not (layersUsed.ContainsKey(arc1.arcLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = arc1.arcLayer
                    layersUsed.Add(arc1.arcLayer, layer1)
                End If
            Next
        End If
        If text.Count > 0 Then
            For Each t1 In text
                If Trim(t1.textLayer) = "" Then t1.textLayer = "0"
                If Not (layersUsed.ContainsKey(t1.textLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = t1.textLayer
                    layersUsed.Add(t1.textLayer, layer1)
                End If
            Next
        End If
        If blocks.Count > 0 Then
            For Each b1 In blocks
                If Trim(b1.blockLayer) = "" Then b1.blockLayer = "0"
                If Not (layersUsed.ContainsKey(b1.blockLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = b1.blockLayer
                    layersUsed.Add(b1.blockLayer, layer1)
                End If
            Next
        End If
        If mText.Count > 0 Then
            For Each m1 In mText
                If Trim(m1.textLayer) = "" Then m1.textLayer = "0"
                If Not (layersUsed.ContainsKey(m1.textLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = m1.textLayer
                    layersUsed.Add(m1.textLayer, layer1)
                End If
            Next
        End If
        If polyLine3D.Count > 0 Then
            For Each ply In polyLine3D
                If Trim(ply.polyLineLayer) = "" Then ply.polyLineLayer = "0"
                If Not (layersUsed.ContainsKey(ply.polyLineLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = ply.polyLineLayer
                    layersUsed.Add(ply.polyLineLayer, layer1)
                End If
            Next
        End If
        If points3d.Count > 0 Then
            For Each p1 In points3d
                If Trim(p1.pointLayer) = "" Then p1.pointLayer = "0"
                If Not (layersUsed.ContainsKey(p1.pointLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = p1.pointLayer
                    layersUsed.Add(p1.pointLayer, layer1)
                End If
            Next
        End If
        If solids.Count > 0 Then
            For Each so1 In solids
                If Trim(so1.solidLayer) = "" Then so1.solidLayer = "0"
                If Not (layersUsed.ContainsKey(so1.solidLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = so1.solidLayer
                    layersUsed.Add(so1.solidLayer, layer1)
                End If
            Next
        End If
        If faces.Count > 0 Then
            For Each f1 In faces
                If Trim(f1.FaceLayer) = "" Then f1.FaceLayer = "0"
                If Not (layersUsed.ContainsKey(f1.FaceLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = f1.FaceLayer
                    layersUsed.Add(f1.FaceLayer, layer1)
                End If
            Next
        End If
        If ellipsess.Count > 0 Then
            For Each e1 In ellipsess
                If Trim(e1.Layer) = "" Then e1.Layer = "0"
                If Not (layersUsed.ContainsKey(e1.Layer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = e1.Layer
                    layersUsed.Add(e1.Layer, layer1)
                End If
            Next
        End If

        If hatching.Count() > 0 Then
            For Each h1 In hatching
                If Trim(h1.layer) = "" Then h1.layer = "0"
                If Not (layersUsed.ContainsKey(h1.layer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = h1.layer
                    layersUsed.Add(h1.layer, layer1)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' The same layer collection as findAllLayersUsed is built into a local dictionary, including
    ''' the rewrite of blank names to "0". It is then checked against the layer table of the active
    ''' document.
    ''' </summary>
    Public Sub checkLayers(ByRef locked As Dictionary(Of String, clsCHangedLayerSTate))
        Dim layer2 As BricscadDb.AcadLayer
        'want to check the layers used are not locked or frozen
        '1. Find all layers used ... Then
        '2. check for frozen and locked
        Dim layersUsed As Dictionary(Of String, clsCHangedLayerSTate) = New Dictionary(Of String, clsCHangedLayerSTate)
        Dim layer1 As clsCHangedLayerSTate
        'lines
        If lines.Count > 0 Then
            For Each l1 In lines
                If Trim(l1.lineLayer) = "" Then l1.lineLayer = "0"
                If Not (layersUsed.ContainsKey(l1.lineLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = l1.lineLayer
                    layersUsed.Add(l1.lineLayer, layer1)
                End If
            Next
        End If
        If polylines.Count > 0 Then
            For Each pl In polylines
                If Trim(pl.polyLineLayer) = "" Then pl.polyLineLayer = "0"
                If Not (layersUsed.ContainsKey(pl.polyLineLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = pl.polyLineLayer
                    layersUsed.Add(pl.polyLineLayer, layer1)
                End If
            Next
        End If
        If arcs.Count > 0 Then
            For Each arc1 In arcs
                If Trim(arc1.arcLayer) = "" Then arc1.arcLayer = "0"
                If Not (layersUsed.ContainsKey(arc1.arcLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = arc1.arcLayer
                    layersUsed.Add(arc1.arcLayer, layer1)
                End If
            Next
        End If
        If text.Count > 0 Then
            For Each t1 In text
                If Trim(t1.textLayer) = "" Then t1.textLayer = "0"
                If Not (layersUsed.ContainsKey(t1.textLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = t1.textLayer
                    layersUsed.Add(t1.textLayer, layer1)
                End If
            Next
        End If
        If blocks.Count > 0 Then
            For Each b1 In blocks
                If Trim(b1.blockLayer) = "" Then b1.blockLayer = "0"
                If Not (layersUsed.ContainsKey(b1.blockLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = b1.blockLayer
                    layersUsed.Add(b1.blockLayer, layer1)
                End If
            Next
        End If
        If mText.Count > 0 Then
            For Each m1 In mText
                If Trim(m1.textLayer) = "" Then m1.textLayer = "0"
                If Not (layersUsed.ContainsKey(m1.textLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = m1.textLayer
                    layersUsed.Add(m1.textLayer, layer1)
                End If
            Next
        End If
        If polyLine3D.Count > 0 Then
            For Each ply In polyLine3D
                If Trim(ply.polyLineLayer) = "" Then ply.polyLineLayer = "0"
                If Not (layersUsed.ContainsKey(ply.polyLineLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = ply.polyLineLayer
                    layersUsed.Add(ply.polyLineLayer, layer1)
                End If
            Next
        End If
        If points3d.Count > 0 Then
            For Each p1 In points3d
                If Trim(p1.pointLayer) = "" Then p1.pointLayer = "0"
                If Not (layersUsed.ContainsKey(p1.pointLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = p1.pointLayer
                    layersUsed.Add(p1.pointLayer, layer1)
                End If
            Next
        End If
        If solids.Count > 0 Then
            For Each so1 In solids
                If Trim(so1.solidLayer) = "" Then so1.solidLayer = "0"
                If Not (layersUsed.ContainsKey(so1.solidLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = so1.solidLayer
                    layersUsed.Add(so1.solidLayer, layer1)
                End If
            Next
        End If
        If faces.Count > 0 Then
            For Each f1 In faces
                If Trim(f1.FaceLayer) = "" Then f1.FaceLayer = "0"
                If Not (layersUsed.ContainsKey(f1.FaceLayer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = f1.FaceLayer
                    layersUsed.Add(f1.FaceLayer, layer1)
                End If
            Next
        End If
        If ellipsess.Count > 0 Then
            For Each e1 In ellipsess
                If Trim(e1.Layer) = "" Then e1.Layer = "0"
                If Not (layersUsed.ContainsKey(e1.Layer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = e1.Layer
                    layersUsed.Add(e1.Layer, layer1)
                End If
            Next
        End If

        If hatching.Count() > 0 Then
            For Each h1 In hatching
                If Trim(h1.layer) = "" Then h1.layer = "0"
                If Not (layersUsed.ContainsKey(h1.layer)) Then
                    layer1 = New clsCHangedLayerSTate
                    layer1.layerName = h1.layer
                    layersUsed.Add(h1.layer, layer1)
                End If
            Next
        End If
        ' This document is where every layer's lock and freeze state is read and cleared.
        Dim acadDoc As BricscadApp.AcadDocument = clsACW.acadDWG
        For Each layer In layersUsed
            Try
                ' Layers already present in locked are skipped, so repeated calls keep the state
                ' recorded the first time a layer was changed.
                If Not (locked.ContainsKey(layer.Key)) Then
                    layer2 = acadDoc.Layers.Item(layer.Key)
                    ' The earlier lock and freeze values are stored on the state before either is
                    ' cleared. Only layers that were locked or frozen are added to locked, so it
                    ' ends up holding just the layers this method changed, with their previous
                    ' settings.
                    layer.Value.locked = layer2.Lock
                    layer.Value.frozen = layer2.Freeze
                    If layer.Value.locked Or layer.Value.frozen Then
                        layer2.Lock = False
                        layer2.Freeze = False
                        locked.Add(layer.Key, layer.Value)
                    End If
                End If
            Catch ex As Exception

            End Try

        Next
    End Sub
End Class

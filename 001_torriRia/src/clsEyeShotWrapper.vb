' Wraps an Eyeshot viewport so callers can draw lines, text, points, quads, ellipses and arcs in
' their own world units. world2ScreenX and world2ScreenY scale those units into drawing
' coordinates before any entity is created. Lines, text, points, quads and ellipses are pooled. In
' mode 1 every call adds a new entity to its pool. After updateGraphics switches to mode 2, each
' call reuses the next pooled entity in order and adds one only when the pool runs out.
' updateGraphics ends each pass by hiding unused entries and resetting the counters. Zoom, pan and
' text measuring add a temporary entity that removeTempEntity then removes as the last entity in
' the list.
Option Compare Text
Imports System.Drawing
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot

Imports devDept.Eyeshot.Entities

''' <summary>
''' Each pooled type keeps a List of the entities it created plus a counter. In mode 2 the counter
''' is the index of the last entry used in the current pass, starting at -1, so the n-th call of a
''' type in every pass lands on the same entity.
''' </summary>
Public Class clsEyeShotWrapper
    'graphics ie layer 0
    'Text
    Private lineCollection As New List(Of Line)
    ''' <summary>
    ''' Read by setUpViewport. 1 enables middle-button panning and turns on the viewport's
    ''' mouse-wheel and mouse-down overrides, and 2 leaves panning off. Any other value skips both.
    ''' It must be set before the ten-argument initialise, which calls setUpViewport.
    ''' </summary>
    Public setUpMode As Integer
    ''' <summary>
    ''' Starts at 1 and is switched to 2 only by updateGraphics. The internal draw routines branch
    ''' on it, and nothing here sets it back to 1.
    ''' </summary>
    Private drawMode As Integer   '1 drawing entities  2 regenerating
    ''' <summary>
    ''' In mode 1 it holds lineCollection.Count after each add. In mode 2 it holds the index of the
    ''' last line reused or appended in the current pass.
    ''' </summary>
    Private lineCounter As Integer
    '
    Private textCollection As New List(Of clsEyeShotTextForReuse)
    ''' <summary>
    ''' Same rule as lineCounter, applied to textCollection by internalTextRoutine.
    ''' </summary>
    Private textCounter As Integer
    '
    Private pointCollection As New List(Of devDept.Eyeshot.Entities.Point)
    ''' <summary>
    ''' In mode 1, points, quads and ellipses set their counter to Count + 2 before adding. After
    ''' the add that is one past the end, so the increment in updateGraphics starts its hide loop
    ''' beyond the list and hides nothing from a first pass.
    ''' </summary>
    Private pointCounter As Integer
    '
    Private quadCollection As New List(Of Quad)
    Private quadCounter As Integer
    '
    Private arcCollection As New List(Of Integer)
    Private arcCounter As Integer
    '

    Private ellipseCollection As New List(Of Ellipse)
    Private ellipseCounter As Integer

    ''' <summary>
    ''' Rubber-band rectangle created by startZoom, stretched by continueZoom, and read and removed
    ''' by finishZoom. Its vertices are drawing coordinates, not caller world units.
    ''' </summary>
    Private zoomBox As Quad
    ''' <summary>
    ''' Rubber-band line for panning, created by startPan and removed by finishPan.
    ''' </summary>
    Private panLine As Line
    Public allowZoom As Boolean
    Public allowPan As Boolean

    ''' <summary>
    ''' Pixel offset added to every scaled Y in world2ScreenY and subtracted in VPscreen2Worldy.
    ''' Together with yLimitEndPIXELS it bounds the band whose height caps the Y scale in
    ''' initialise.
    ''' </summary>
    Private yLimitStartPIXELS As Double
    Private yLimitEndPIXELS As Double
    ''' <summary>
    ''' World window given to the ten-argument initialise. lowLeftX and lowLeftY are the origins
    ''' subtracted in the conversions, and upperRightX is what worldRight returns.
    ''' </summary>
    Public lowLeftX, lowLeftY, upperRightX, upperRightY As Double
    ''' <summary>
    ''' Drawing units per world unit on each axis. yScaleFact divided by xScaleFact is the vertical
    ''' exaggeration that initialise reports back.
    ''' </summary>
    Public xScaleFact, yScaleFact As Double

    ''' <summary>
    ''' Every entity add, remove, regen and coordinate conversion goes through this viewport. It is
    ''' assigned only by the initialise overloads.
    ''' </summary>
    Private eyeShotVP As subEyeShot.myViewPort
    ''' <summary>
    ''' Checked by drawLine, drawText, drawPoint, drawEllipse and the drawQuad overloads, which
    ''' return without drawing while it is False.
    ''' </summary>
    Private initialised As Boolean
    Private p1 As New Point3D(0, 1, 0)
    Private p2 As New Point3D(0, 0, 0)
    Private p3 As New Point3D(1, 0, 0)
    ''' <summary>
    ''' Plane through (0,0,0), (1,0,0) and (0,1,0), used only by textDimensions for its measuring
    ''' text.
    ''' </summary>
    Private verticalPlane As New Plane(p2, p3, p1)

    ''' <summary>
    ''' Viewport size at the last completed drawFirstLine. Both start at 0, and drawFirstLine
    ''' returns at once while the size still matches.
    ''' </summary>
    Private lastHeight As Integer
    Private lastWidth As Integer


    ''' <summary>
    ''' Unit-circle table filled by setUpSinCosTable. Entry x holds the cosine and sine of (x - 1)
    ''' steps, for x from 1 to numSinCos + 1. Entry 0 is never filled.
    ''' </summary>
    Private sinCosTable() As BelneNia
    ''' <summary>
    ''' Steps per full turn; 24 gives 15-degree steps. setUpSinCosTable, createARC and drawMyArc all
    ''' rely on it, so changing it needs setUpSinCosTable to run again before createARC reads the
    ''' table.
    ''' </summary>
    Private numSinCos As Integer = 24

    ''' <summary>
    ''' Starts in drawing mode 1 with empty pools and builds the sine-cosine table. The viewport is
    ''' not touched until an initialise overload runs.
    ''' </summary>
    Public Sub New()
        initialised = False
        lastHeight = 0
        lastWidth = 0
        lineCounter = 0
        textCounter = 0
        drawMode = 1
        setUpSinCosTable()
    End Sub

    ''' <summary>
    ''' Converts the query point with the same scaling used when quads are drawn. It then returns
    ''' the first pooled quad whose bounding box contains the point, edges included, or Nothing if
    ''' none does. Visibility is not checked, so quads hidden by updateGraphics are still
    ''' candidates, and an earlier overlapping quad wins. Example: with lowLeftX 100 and xScaleFact
    ''' 2, a query at x 130 is tested as 60.
    ''' </summary>
    Public Function findquad(x As Double, y As Double) As Quad
        x = world2ScreenX(x)
        y = world2ScreenY(y)
        For Each quad In quadCollection
            If x >= quad.BoxMin.X And x <= quad.BoxMax.X Then
                If y >= quad.BoxMin.Y And y <= quad.BoxMax.Y Then
                    Return quad
                End If
            End If
        Next

        Return Nothing
    End Function


    ''' <summary>
    ''' Copies the scale factors and lower-left origin from another wrapper so both map world X
    ''' identically, then attaches the viewport. It copies neither yLimitStartPIXELS nor the
    ''' upper-right corner, and it does not call setUpViewport. The Y offset, worldRight and the
    ''' viewport settings therefore keep this instance's own state.
    ''' </summary>
    Public Sub initialise(ByVal tEyeShot As subEyeShot.myViewPort, ByVal settings As clsEyeShotWrapper)
        initialised = True
        yScaleFact = settings.yScaleFact
        xScaleFact = settings.xScaleFact
        lowLeftX = settings.lowLeftX
        lowLeftY = settings.lowLeftY
        eyeShotVP = tEyeShot
    End Sub


    ''' <summary>
    ''' Configures the viewport, stores the world window and pixel band, then derives the scales.
    ''' xScaleFact fits the world width to the control width. yScaleFact starts as xScaleFact times
    ''' specifiedVE and, unless useSpecifiedVE is True, is capped so the world height fits between
    ''' the two pixel limits. actualVE returns the ratio that resulted.
    ''' </summary>
    Public Sub initialise(ByVal tEyeShot As subEyeShot.myViewPort, ByVal tlowX As Double,
   ByVal tLowY As Double, ByVal tUpX As Double, ByVal tUpY As Double, ByVal tyLimitStart As Double,
   ByVal tyLimitEnd As Double, ByVal specifiedVE As Double, ByRef actualVE As Double, useSpecifiedVE As Boolean)

        initialised = True

        eyeShotVP = tEyeShot
        setUpViewport()

        yLimitStartPIXELS = tyLimitStart
        yLimitEndPIXELS = tyLimitEnd
        lowLeftX = tlowX
        lowLeftY = tLowY
        upperRightX = tUpX
        upperRightY = tUpY


        ' Example: a width of 1000 with lowLeftX 100 and upperRightX 600 gives xScaleFact 2. Equal
        ' X limits divide a Double by zero, which yields an infinite or NaN scale rather than an
        ' exception.
        xScaleFact = (eyeShotVP.Width - 0) / (upperRightX - lowLeftX)
        Dim minYSF As Double = (yLimitEndPIXELS - yLimitStartPIXELS - 0) / (upperRightY - lowLeftY)
        ' Example: xScaleFact 2 and specifiedVE 5 give 10. With limits 50 and 450 over a world
        ' height of 100, minYSF is 4. Without useSpecifiedVE the scale drops to 4, and actualVE
        ' returns 2.
        yScaleFact = xScaleFact * specifiedVE
        If useSpecifiedVE = False Then
            If yScaleFact > minYSF Then
                yScaleFact = minYSF
            End If
        End If
        actualVE = yScaleFact / xScaleFact

        Dim tmp As Double = world2ScreenX(lowLeftX)
        tmp = world2ScreenY(lowLeftY)
        tmp = world2ScreenX(upperRightX)
        tmp = world2ScreenY(upperRightY)
    End Sub

    ''' <summary>
    ''' Turns off selection and rotation and applies the setUpMode choice. It then hides the axis
    ''' icon, grid, origin symbol and wait cursor, and sets a top view so drawing X and Y lie flat
    ''' on the control. drawFirstLine runs last, so the view is fitted only after these settings.
    ''' </summary>
    Private Sub setUpViewport()
        'set action mode to none from selection
        eyeShotVP.ActionMode = actionType.None

        'no rotation
        eyeShotVP.Rotate.Enabled = False
        Select Case setUpMode
            Case 1
                'rest of setup
                'pan 
                eyeShotVP.Pan.MouseButton = New MouseButton(Windows.Forms.MouseButtons.Middle)
                eyeShotVP.overRideOnMouseWheel = True
                eyeShotVP.overRideOnMouseDown = True
            Case 2
                'no pan
        End Select
        'the rest
        eyeShotVP.CoordinateSystemIcon.Visible = False
        eyeShotVP.Grid.Visible = False
        eyeShotVP.OriginSymbol.Visible = False
        eyeShotVP.WaitCursorMode = waitCursorType.None
        eyeShotVP.SetView(viewType.Top)
        'add a first line
        drawFirstLine()
    End Sub

    ''' <summary>
    ''' Adds a red line across the control, fits the view, then removes the line again as the last
    ''' entity. Any exception is caught and dropped. lastHeight and lastWidth are stored only after
    ''' the fit and removal, so a failed attempt runs again on the next call.
    ''' </summary>
    Private Sub drawFirstLine()
        ' add a small line to prevent an erro in regen when using dynamic CLIP
        '  errors are generated if no lines are present
        '  errors are generated when multiple lines are used in combination with text
        If lastHeight = eyeShotVP.Height And lastWidth = eyeShotVP.Width Then Exit Sub
        Try
            Dim whereItReached As String = "Error creating first line"
            ' Spans (0,0) to (Width, Height) in drawing coordinates, giving ZoomFit a
            ' control-sized extent to frame.
            Dim l0 As New Line(0, 0, eyeShotVP.Width, eyeShotVP.Height)

            If Not eyeShotVP.Entities Is Nothing Then
                whereItReached = "Error adding first line to graphics"
                eyeShotVP.Entities.Add(l0, 0, Color.Red)

                ' Setting every counter to -1 makes the increments in updateGraphics start its
                ' hide loops at index 0. Every pooled line, text, point, quad and ellipse is
                ' hidden and regenerated before ZoomFit, and mode 2 is set again.
                If drawMode >= 2 Then
                    'must be drawmode 2 or 1 in that order
                    lineCounter = -1
                    textCounter = -1
                    quadCounter = -1
                    arcCounter = -1
                    pointCounter = -1
                    ellipseCounter = -1
                    whereItReached = "Error in initial update"
                    updateGraphics(True)

                End If
                whereItReached = "Error in initial draw"
                eyeShotVP.Invalidate()
                eyeShotVP.ZoomFit()
                whereItReached = "Error in initial redraw"
                ' l0 is still the last entity here because updateGraphics only hides and
                ' regenerates, so removeTempEntity takes exactly that line.
                removeTempEntity()
                lastHeight = eyeShotVP.Height
                lastWidth = eyeShotVP.Width
                'make the first line invisible
                whereItReached = "Error in setting line invisible"
                l0.Visible = False

            End If
        Catch ex As Exception
            Dim e As Exception = ex
        End Try

    End Sub

    ''' <summary>
    ''' Converts the control's top-left pixel to drawing coordinates on the XY plane. Returns False
    ''' when yVal lies above that Y and True otherwise; only the upper edge is tested.
    ''' </summary>
    Private Function onTheCOntrol(yVal As Double) As Boolean

        Dim y As System.Drawing.Point = New System.Drawing.Point(0, 0)
        Dim newWorldUL As New Point3D
        eyeShotVP.ScreenToWorld(y, devDept.Geometry.Plane.XY, newWorldUL)
        If yVal > newWorldUL.Y Then
            Return False
        Else
            Return True

        End If

    End Function
    ''' <summary>
    ''' Projects a point at drawing Y yVal onto the control and returns its pixel row as rounded by
    ''' CInt. X is fixed at 0 because only the row is used.
    ''' </summary>
    Private Function convertToPixels(yVal As Double) As Integer
        Dim worLD As New Point3D(0, yVal, 0)
        Dim screen As Point2D = eyeShotVP.WorldToScreen(worLD)
        convertToPixels = CInt(screen.Y)
        worLD = New Point3D(0, yVal, 0)
        screen = eyeShotVP.WorldToScreen(worLD)
        convertToPixels = CInt(screen.Y)

    End Function
    ''' <summary>
    ''' Draws a closed polygon through circlePts in world units. It joins each point to the next,
    ''' then joins the first point to the one at index numSinCos - 1. The list needs at least
    ''' numSinCos points, as createARC supplies. With exactly 24 points that gives 23 consecutive
    ''' segments plus the closing one, each taking a pooled line.
    ''' </summary>
    Public Sub drawMyArc(ByVal circlePts As List(Of BelneNia), ByVal colour As System.Drawing.Color)
        For i As Integer = 0 To circlePts.Count - 2
            drawLine(circlePts(i).X, circlePts(i).Y, circlePts(i + 1).X, circlePts(i + 1).Y, 0, colour)

        Next
        drawLine(circlePts(0).X, circlePts(0).Y, circlePts(numSinCos - 1).X, circlePts(numSinCos - 1).Y, 0, colour)


    End Sub
    ''' <summary>
    ''' Converts both ends from world units and passes them to internalLineRoutine, which decides
    ''' whether to add or reuse a line. Example: lowLeftX 100 and xScaleFact 2 map x 150 to 100.
    ''' </summary>
    Public Sub drawLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double,
                    ByVal y2 As Double, ByVal layerIndex As Integer, ByVal colour As Color, Optional ByVal lineWeight As Integer = 1)
        If initialised = False Then
            Exit Sub
        End If
        x1 = world2ScreenX(x1)
        y1 = world2ScreenY(y1)
        x2 = world2ScreenX(x2)
        y2 = world2ScreenY(y2)

        internalLineRoutine(x1, y1, x2, y2, layerIndex, colour, lineWeight)

    End Sub

    ''' <summary>
    ''' Adds or reuses a quad with four explicit corners in drawing coordinates. In mode 1 it always
    ''' adds. In mode 2 it steps quadCounter and overwrites the quad at that index, appending only
    ''' once the pool is used up.
    ''' </summary>
    Private Sub internalQuad(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double,
                    ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double,
                    ByVal y4 As Double, ByVal layerIndex As Integer, ByVal colour As Color, ByVal lineWeight As Integer)
        ' need to draw at least one quad to make regen work
        ' lines are added to the collection
        Dim addNewOne As Boolean
        Select Case drawMode
            Case 1
                'drawing
                addNewOne = True
                quadCounter = quadCollection.Count + 2
            Case 2
                'redrawing
                quadCounter += 1
                ' When quadCounter reaches Count, the new quad is appended at index Count, which
                ' equals quadCounter, so the counter stays aligned with its entity for the next
                ' call.
                If quadCounter >= quadCollection.Count Then
                    addNewOne = True
                Else
                    addNewOne = False
                End If
        End Select
        If addNewOne Then
            Dim quad As New Quad(x1, y1, 0, x2, y2, 0, x3, y3, 0, x4, y4, 0)
            quad.ColorMethod = colorMethodType.byEntity ' text can be byEntity, byLayer or byBlock
            quad.Color = colour
            quad.LineWeightMethod = colorMethodType.byEntity
            quad.LineWeight = lineWeight
            eyeShotVP.Entities.Add(quad, layerIndex)
            quadCollection.Add(quad)
        Else
            'reuse the same quad
            Dim quad = quadCollection.Item(quadCounter)
            quad.Vertices(0)(0) = x1
            quad.Vertices(0)(1) = y1
            quad.Vertices(1)(0) = x2
            quad.Vertices(1)(1) = y2
            quad.Vertices(2)(0) = x3
            quad.Vertices(2)(1) = y3
            quad.Vertices(3)(0) = x4
            quad.Vertices(3)(1) = y4
            quad.Color = colour
            quad.LineWeightMethod = colorMethodType.byEntity
            quad.LineWeight = lineWeight
            quad.RegenMode = regenType.CompileOnly
            quad.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Axis-aligned form with corners in the order (x,y), (xTop,y), (xTop,yTop), (x,yTop),
    ''' whichever values are larger. It shares quadCollection and quadCounter with the four-corner
    ''' overload, so calls to either overload consume slots from one pool.
    ''' </summary>
    Private Sub internalQuad(ByVal x As Double, ByVal y As Double, ByVal xTop As Double,
                    ByVal yTop As Double, ByVal layerIndex As Integer, ByVal colour As Color, ByVal lineWeight As Integer)
        ' need to draw at least one quad to make regen work
        ' lines are added to the collection
        Dim addNewOne As Boolean
        Select Case drawMode
            Case 1
                'drawing
                addNewOne = True
                quadCounter = quadCollection.Count + 2
            Case 2
                'redrawing
                quadCounter += 1
                If quadCounter >= quadCollection.Count Then
                    addNewOne = True
                Else
                    addNewOne = False
                End If
        End Select
        If addNewOne Then
            Dim quad As New Quad(x, y, 0, xTop, y, 0, xTop, yTop, 0, x, yTop, 0)
            quad.ColorMethod = colorMethodType.byEntity ' text can be byEntity, byLayer or byBlock
            quad.Color = colour
            quad.LineWeightMethod = colorMethodType.byEntity
            quad.LineWeight = lineWeight
            eyeShotVP.Entities.Add(quad, layerIndex)
            quadCollection.Add(quad)
        Else
            'reuse the same quad
            Dim quad = quadCollection.Item(quadCounter)
            quad.Vertices(0)(0) = x
            quad.Vertices(0)(1) = y
            quad.Vertices(1)(0) = xTop
            quad.Vertices(1)(1) = y
            quad.Vertices(2)(0) = xTop
            quad.Vertices(2)(1) = yTop
            quad.Vertices(3)(0) = x
            quad.Vertices(3)(1) = yTop
            quad.Color = colour
            quad.LineWeightMethod = colorMethodType.byEntity
            quad.LineWeight = lineWeight
            quad.RegenMode = regenType.CompileOnly
            quad.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Uses the same add-or-reuse scheme as the quads, with pointCollection and pointCounter. A new
    ''' point takes pointSize through its constructor, while a reused point gets it as LineWeight.
    ''' </summary>
    Private Sub internalPointRoutine(ByVal x As Double, ByVal y As Double,
                             ByVal layerIndex As Integer, ByVal colour As Color, ByVal pointSize As Integer)
        ' need to draw at least one quad to make regen work
        ' lines are added to the collection
        Dim addNewOne As Boolean
        Select Case drawMode
            Case 1
                'drawing
                addNewOne = True
                pointCounter = pointCollection.Count + 2
            Case 2
                'redrawing
                pointCounter += 1
                If pointCounter >= pointCollection.Count Then
                    addNewOne = True
                Else
                    addNewOne = False
                End If
        End Select

        If addNewOne Then
            Dim point As New devDept.Eyeshot.Entities.Point(x, y, 0, pointSize)
            point.ColorMethod = colorMethodType.byEntity ' text can be byEntity, byLayer or byBlock
            point.Color = colour
            eyeShotVP.Entities.Add(point, layerIndex)
            pointCollection.Add(point)
        Else
            'reuse the same point
            Dim point As devDept.Eyeshot.Entities.Point = pointCollection.Item(pointCounter)
            point.StartPoint.X = x
            point.StartPoint.Y = y
            point.Color = colour
            point.LineWeightMethod = colorMethodType.byEntity
            point.LineWeight = pointSize
            point.RegenMode = regenType.CompileOnly
            point.Visible = True
        End If

    End Sub

    Private Sub internalLineRoutine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double,
                                    ByVal y2 As Double, ByVal layerIndex As Integer, ByVal colour As Color, ByVal lineWeight As Single)
        ' A weight of 0 becomes 1 before either branch.
        If lineWeight = 0 Then lineWeight = 1
        ' In mode 1 every call adds a line and sets lineCounter to the pool size. In mode 2 the
        ' counter steps to the next pooled line, whose ends, colour and weight are overwritten, or
        ' a new line is appended once the pool is used up. The layer is not applied to reused
        ' lines.
        Select Case drawMode
            Case 1
                'drawing a drawing
                Dim line As New Line(x1, y1, x2, y2)
                line.LineWeightMethod = colorMethodType.byEntity
                line.ColorMethod = colorMethodType.byEntity
                line.LineWeight = lineWeight

                eyeShotVP.Entities.Add(line, layerIndex, colour)
                lineCollection.Add(line)
                lineCounter = lineCollection.Count
            Case 2
                'redrawing - reuse the objects of the initial drawing phase
                lineCounter += 1   'next existing object
                Dim newOne As Boolean
                ' Example: with a pool of 10 lines, the 11th call of a pass finds lineCounter 10
                ' and appends, so the pool grows to 11 and later passes reuse all 11.
                If lineCounter >= lineCollection.Count Then
                    'drawing a new object
                    newOne = True
                Else
                    newOne = False
                End If
                If Not newOne Then
                    Dim tempLine As Line = lineCollection.Item(lineCounter)
                    tempLine.Vertices(0)(0) = x1
                    tempLine.Vertices(0)(1) = y1
                    tempLine.Vertices(1)(0) = x2
                    tempLine.Vertices(1)(1) = y2
                    tempLine.Color = colour
                    ' LineWeight is assigned only when it changes.
                    If lineWeight <> tempLine.LineWeight Then
                        tempLine.LineWeight = lineWeight
                    End If

                    'update the values
                    tempLine.Visible = True
                    tempLine.RegenMode = regenType.CompileOnly
                Else
                    Dim line As New Line(x1, y1, x2, y2)
                    line.LineWeightMethod = colorMethodType.byEntity
                    line.ColorMethod = colorMethodType.byEntity

                    ' Only lines appended in mode 2 are raised to a weight of at least 1. Lines
                    ' added in mode 1 and reused lines keep a fractional weight such as 0.05.
                    If lineWeight < 1 Then
                        line.LineWeight = 1
                    Else
                        line.LineWeight = lineWeight
                    End If

                    eyeShotVP.Entities.Add(line, layerIndex, colour)
                    lineCollection.Add(line)
                End If
        End Select

    End Sub

    Public Function VPscreen2WorldX(ByVal xs As Double) As Double
        ' Inverse of world2ScreenX. Example: lowLeftX 100 and xScaleFact 2 turn 100 back into 150.
        VPscreen2WorldX = (xs / xScaleFact) + lowLeftX
    End Function


    Public Function VPscreen2Worldy(ByVal ys As Double) As Double
        ' Inverse of world2ScreenY, removing the pixel offset before unscaling. Example:
        ' yLimitStartPIXELS 50, yScaleFact 4 and lowLeftY 10 turn 450 into 110.
        VPscreen2Worldy = ((ys - yLimitStartPIXELS) / yScaleFact) + lowLeftY

    End Function


    ' CONTROL COORDINATES ARE 0,0 at top left => these need to be 
    ' converted to world coordinates for rendering within eyeShot

    Public Function world2ScreenX(ByVal xw As Double) As Double
        ' Shifts so lowLeftX maps to 0, then scales. upperRightX therefore maps to the control
        ' width used when initialise ran.
        world2ScreenX = (xw - lowLeftX) * xScaleFact

    End Function

    Public Function world2ScreenY(ByVal yw As Double) As Double
        ' Adds yLimitStartPIXELS after scaling, so lowLeftY maps to that offset and larger world Y
        ' gives larger drawing Y.
        world2ScreenY = (yLimitStartPIXELS + (yw - lowLeftY) * yScaleFact)

    End Function

    ''' <summary>
    ''' Converts only the insertion point from world units. height, rotation and alignment pass
    ''' through to internalTextRoutine unchanged, so height is in drawing units.
    ''' </summary>
    Public Sub drawText(ByVal tSTr As String, ByVal x As Double,
        ByVal y As Double, ByVal height As Double, ByVal rotation As Double, ByVal convertToRadians As Boolean,
        ByVal alignment As textAlignment,
        ByVal tcolor As Color)
        If initialised = False Then
            Exit Sub
        End If

        Dim insPt As New Point3D(world2ScreenX(x), world2ScreenY(y), 0)
        internalTextRoutine(insPt, tSTr, height, rotation, convertToRadians, alignment, tcolor)
    End Sub
    ''' <summary>
    ''' Measures a string by adding a throwaway text entity at (-5000,-5000) on verticalPlane and
    ''' reading its bounding-box size. The entity is then removed with removeTempEntity, which takes
    ''' the last entity and so must follow the add directly. Both results are in drawing units for
    ''' the given height.
    ''' </summary>
    Public Sub textDimensions(ByVal tstr As String, specifiedHeight As Double, ByRef calcTextHeight As Double, ByRef calcTextLength As Double)
        Dim insPt As New Point3D(-5000, -5000, 0)
        Dim tempText As New Text(verticalPlane, insPt, tstr, specifiedHeight, textAlignment.BaselineCenter)
        eyeShotVP.Entities.Add(tempText, 0)
        Dim pointPosition As Integer = eyeShotVP.Entities.Count
        calcTextLength = tempText.BoxSize.X

        calcTextHeight = tempText.BoxSize.Y
        removeTempEntity()
    End Sub
    ''' <summary>
    ''' Places text at a world X but at a control pixel row. The row becomes a drawing Y through
    ''' ScreenToWorld at pixel column 5, whose X is discarded. Unlike drawText, it shows a message
    ''' box when called before initialise.
    ''' </summary>
    Public Sub drawTextYPixels(ByVal tSTr As String, ByVal x As Double,
        ByVal yPixel As Integer, ByVal height As Double, ByVal rotation As Double, ByVal convertToRadians As Boolean,
        ByVal alignment As textAlignment,
        ByVal tcolor As Color)
        If initialised = False Then
            MsgBox("Graphics is not initialised")
            Exit Sub
        End If
        Dim insPt As New Point3D(world2ScreenX(x), world2ScreenY(0), 0)
        'eyeshot
        Dim hGT_pixelCTRL_ScreenTopLeft As System.Drawing.Point
        hGT_pixelCTRL_ScreenTopLeft.X = 5
        hGT_pixelCTRL_ScreenTopLeft.Y = yPixel
        Dim hGT_ProfileVerticalWorld As New Point3D
        eyeShotVP.ScreenToWorld(hGT_pixelCTRL_ScreenTopLeft, devDept.Geometry.Plane.XY, hGT_ProfileVerticalWorld)
        insPt.Y = hGT_ProfileVerticalWorld.Y
        internalTextRoutine(insPt, tSTr, height, rotation, convertToRadians, alignment, tcolor)

    End Sub
    ''' <summary>
    ''' Adds or reuses a text entity, always on layer 0, with the same counter scheme as lines. Each
    ''' pooled entry also stores the rotation already applied, so a reuse turns the entity only by
    ''' the difference. Exceptions are caught and discarded; in mode 2 the counter has already
    ''' advanced when that happens.
    ''' </summary>
    Private Sub internalTextRoutine(ByVal inspt As Point3D, tstr As String, height As Double, ByVal rotation As Double, ByVal converttoradians As Boolean,
        ByVal alignment As textAlignment,
        ByVal colour As Color)
        ' text is in the collection and can be pulled out
        Try


            Dim addNewOne As Boolean
            Dim tempText As clsEyeShotTextForReuse
            Dim ang As Double

            Select Case drawMode
                Case 1
                    'drawing a drawing
                    Dim text As New Text(Plane.XY, inspt, tstr, height, alignment)
                    text.ColorMethod = colorMethodType.byEntity ' text can be byEntity, byLayer or byBlock
                    text.Color = colour
                    ang = 0
                    ' A zero rotation skips Rotate and stores an angle of 0. convertToRadians
                    ' decides whether rotation is read as degrees.
                    If rotation <> 0 Then
                        If converttoradians = True Then
                            ang = Utility.DegToRad(rotation)
                        Else
                            ang = rotation
                        End If
                        text.Rotate(ang, Vector3D.AxisZ, inspt)
                    End If
                    text.Selectable = False

                    eyeShotVP.Entities.Add(text, 0)
                    tempText = New clsEyeShotTextForReuse
                    tempText.text = text
                    tempText.angle = ang
                    textCollection.Add(tempText)
                    textCounter = textCollection.Count
                Case 2
                    'redrawing - reuse the objects of the initial drawing phase
                    textCounter += 1   'next existing object
                    Dim newOne As Boolean
                    If textCounter >= textCollection.Count Then
                        'drawing a new object
                        newOne = True
                    Else
                        newOne = False
                    End If
                    If Not newOne Then
                        tempText = textCollection.Item(textCounter)
                        ' The insertion point moves first, so the relative rotation below pivots
                        ' on the new point.
                        tempText.text.InsertionPoint = inspt
                        tempText.text.TextString = tstr
                        tempText.text.Color = colour
                        tempText.text.Height = height
                        tempText.text.Alignment = alignment
                        'update the values
                        tempText.text.Visible = True
                        If converttoradians = True Then
                            ang = Utility.DegToRad(rotation)
                        Else
                            ang = rotation
                        End If
                        ' Example: a stored angle of 0.5 rad and a new rotation of 0.8 rad give
                        ' rot 0.3. A difference of 0.001 rad or less is not applied, but the
                        ' stored angle still takes the new value.
                        Dim rot As Double = ang - tempText.angle
                        If Math.Abs(rot) > 0.001F Then
                            tempText.text.Rotate(rot, Vector3D.AxisZ, inspt)
                        End If
                        tempText.angle = ang
                        tempText.text.RegenMode = regenType.CompileOnly
                    Else
                        Dim text As New Text(Plane.XY, inspt, tstr, height, alignment)
                        text.ColorMethod = colorMethodType.byEntity ' text can be byEntity, byLayer or byBlock
                        text.Color = colour
                        ang = 0
                        If rotation <> 0 Then
                            If converttoradians = True Then
                                ang = Utility.DegToRad(rotation)
                            Else
                                ang = rotation
                            End If
                            text.Rotate(ang, Vector3D.AxisZ, inspt)
                        End If
                        eyeShotVP.Entities.Add(text, 0)
                        tempText = New clsEyeShotTextForReuse
                        tempText.text = text
                        tempText.angle = ang
                        textCollection.Add(tempText)
                    End If
            End Select
        Catch ex As Exception
            Dim tmp As Exception = ex
        End Try

    End Sub
    Public Sub drawPoint(ByVal x As Double, ByVal y As Double, pixels As Double,
    ByVal tColour As Color, Optional ByVal layerIndex As Integer = 0)
        If initialised = False Then
            Exit Sub
        End If
        ' Converts the position from world units; pixels is rounded by CInt before it becomes the
        ' point size.
        Dim xTL As Double = world2ScreenX(x)
        Dim yTL As Double = world2ScreenY(y)
        internalPointRoutine(xTL, yTL, layerIndex, tColour, CInt(pixels))

    End Sub
    ''' <summary>
    ''' Adds a true Eyeshot arc rather than a segmented polygon. The radius goes through the X scale
    ''' only, so vertical exaggeration does not stretch it. Angles pass through DegToRad when
    ''' convertToRadians is True. The arc is not pooled; internalArcRoutine records its index for
    ''' startDrawing to remove.
    ''' </summary>
    Public Sub drawArcNOGOOD(ByVal x As Double, ByVal y As Double,
       ByVal xRadius As Double, ByVal startAngle As Double, ByVal endAngle As Double,
       ByVal convertToRadians As Boolean,
       ByVal lineWeight As Integer,
       ByVal tColour As Color, Optional ByVal layerIndex As Integer = 0)
        If initialised = False Then
            Exit Sub
        End If
        Dim xTL As Double = world2ScreenX(x)
        Dim yTL As Double = world2ScreenY(y)
        xRadius = world2ScreenX(x + xRadius) - xTL
        If convertToRadians Then
            startAngle = Utility.DegToRad(startAngle)
            endAngle = Utility.DegToRad(endAngle)
        End If
        internalArcRoutine(xTL, yTL, xRadius, startAngle, endAngle, layerIndex, tColour, lineWeight)
    End Sub

    Public Sub drawEllipse(ByVal x As Double, ByVal y As Double,
       ByVal xRadius As Double, ByVal yRadius As Double,
       ByVal lineWeight As Integer,
       ByVal tColour As Color, Optional ByVal layerIndex As Integer = 0)
        ' draws a complete ellipse
        If initialised = False Then
            Exit Sub
        End If

        ' Centre and radii are converted per axis, so vertical exaggeration stretches the Y
        ' radius. Example: xScaleFact 2 and yScaleFact 4 turn radii of 10 and 10 into 20 and 40.
        Dim xc, yc, xr, yr As Double
        xc = world2ScreenX(x)
        yc = world2ScreenY(y)
        xr = world2ScreenX(x + xRadius) - xc
        yr = world2ScreenY(y + yRadius) - yc
        internalEllipseRoutine(xc, yc, xr, yr, layerIndex, tColour, lineWeight)
    End Sub
    ''' <summary>
    ''' Pooled like the quads, through ellipseCollection and ellipseCounter. A reused ellipse is
    ''' translated by the difference between the requested centre and its current centre, then its
    ''' radii, colour and weight are set.
    ''' </summary>
    Private Sub internalEllipseRoutine(ByVal x As Double, ByVal y As Double, ByVal radiusX As Double, ByVal radiusY As Double, ByVal layerIndex As Integer, ByVal colour As Color, lineWeight As Integer)

        Dim addNewOne As Boolean
        Select Case drawMode
            Case 1
                'drawing
                addNewOne = True
                ellipseCounter = ellipseCollection.Count + 2
            Case 2
                'redrawing
                ellipseCounter += 1
                If ellipseCounter >= ellipseCollection.Count Then
                    addNewOne = True
                Else
                    addNewOne = False
                End If
        End Select
        If addNewOne Then
            Dim arc As New Ellipse(x, y, 0, radiusX, radiusY)
            arc.ColorMethod = colorMethodType.byEntity ' text can be byEntity, byLayer or byBlock
            arc.Color = colour
            arc.LineWeightMethod = colorMethodType.byEntity
            arc.LineWeight = lineWeight

            eyeShotVP.Entities.Add(arc, layerIndex)
            ellipseCollection.Add(arc)
        Else
            'reuse the same arc
            Dim arc = CType(ellipseCollection.Item(ellipseCounter), Ellipse)
            Dim xTranslate As Double = x - arc.Center.X
            Dim yTranslate As Double = y - arc.Center.Y
            arc.Translate(xTranslate, yTranslate, 0)
            arc.RadiusX = radiusX
            arc.RadiusY = radiusY
            arc.Color = colour
            arc.LineWeightMethod = colorMethodType.byEntity
            arc.LineWeight = lineWeight
            arc.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Appends numSinCos points on a circle about (xcen, ycen) to pts, which is not cleared first.
    ''' Table entries 1 to numSinCos are used, covering angle 0 up to one step short of a full turn.
    ''' Example: with 24 steps, radius 10 and centre (0,0), the second point is (10 cos 15°, 10 sin
    ''' 15°).
    ''' </summary>
    Public Sub createARC(ByVal xcen As Double, ByVal ycen As Double, ByVal radius As Double,
                                   ByVal pts As List(Of BelneNia))
        Dim pt As BelneNia
        For x As Integer = 1 To numSinCos
            pt.X = xcen + radius * sinCosTable(x).X
            pt.Y = ycen + radius * sinCosTable(x).Y
            pts.Add(pt)
        Next


    End Sub
    Public Sub setUpSinCosTable()
        'set up sin_cos table
        ReDim sinCosTable(0 To numSinCos + 1)
        ' The step is 2π divided by numSinCos, so entry 1 is angle 0 and entry numSinCos + 1
        ' repeats it at a full turn.
        Dim inc As Double = 6.28318530717958 / numSinCos
        For x As Integer = 1 To numSinCos + 1
            With sinCosTable(x)
                .X = Math.Cos(inc * (x - 1))
                .Y = Math.Sin(inc * (x - 1))
            End With

        Next

    End Sub
    ''' <summary>
    ''' Always adds a new arc and records its position in the entity list. The stored index stays
    ''' correct only while no earlier entity is removed.
    ''' </summary>
    Private Sub internalArcRoutine(ByVal x As Double, ByVal y As Double, ByVal radiusX As Double, ByVal startAngle As Double, ByVal endAngle As Double,
                                    ByVal layerIndex As Integer, ByVal colour As Color, lineWeight As Integer)
        Dim arc As New Arc(x, y, 0, radiusX, startAngle, endAngle)
        arc.ColorMethod = colorMethodType.byEntity ' text can be byEntity, byLayer or byBlock
        arc.Color = colour
        arc.LineWeightMethod = colorMethodType.byEntity
        arc.LineWeight = lineWeight

        eyeShotVP.Entities.Add(arc, layerIndex)
        arcCollection.Add(eyeShotVP.Entities.Count - 1)
    End Sub

    Public Sub wheelCentre(ByVal startx As Double, ByVal starty As Double, ByVal startx2 As Double, ByVal starty2 As Double, ByVal Radius As Double, ByRef xc As Double, ByRef yc As Double)
        ' Passes the result of myUtility.calcbearing for the two points, together with Radius, to
        ' myUtility.sPBBandD, which writes xc and yc.
        Dim bearing As Double = myUtility.calcbearing(startx, starty, startx2, starty2)
        myUtility.sPBBandD(startx, starty, bearing, Radius, xc, yc)

    End Sub

    ''' <summary>
    ''' Corner 1 is the start point. Corner 3 comes from sPBBandD given the start, the calcbearing
    ''' result and yDist. Corners 2 and 4 come from sPBBandD at xDist from corner 3, on the bearing
    ''' a quarter turn (π/2) less and more.
    ''' </summary>
    Public Sub quadArrow(ByVal startx As Double, ByVal starty As Double, ByVal startx2 As Double, ByVal starty2 As Double, ByVal xDist As Double, ByVal yDist As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double)
        ' creates the quadrilateral for an arrow
        Dim bearing As Double = myUtility.calcbearing(startx, starty, startx2, starty2)
        x1 = startx
        y1 = starty
        myUtility.sPBBandD(startx, starty, bearing, yDist, x3, y3)
        myUtility.sPBBandD(x3, y3, bearing - 1.570796326794895, xDist, x2, y2)
        myUtility.sPBBandD(x3, y3, bearing + 1.570796326794895, xDist, x4, y4)

    End Sub

    Public Sub create4Coords(ByVal startx As Double, ByVal starty As Double, ByVal xDist As Double, ByVal yDist As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef x4 As Double, ByRef y4 As Double)

        'Given a start coordinate create the start points for a bounding QUAD
        'Assume the start coordinate is the bottom left of a rectangle
        x1 = startx
        y1 = starty
        ' Example: start (0,0), xDist 2, yDist 3 give vertices (0,0), (2,0), (2,3), (0,3).
        x2 = x1 + xDist
        y2 = y1
        x3 = x2
        y3 = y1 + yDist
        x4 = startx
        y4 = y3

    End Sub
    ''' <summary>
    ''' Converts the world corner and the opposite corner separately, so a negative width or height
    ''' is accepted and simply mirrors the rectangle.
    ''' </summary>
    Public Sub drawQuad(ByVal x As Double, ByVal y As Double, ByVal xWidth As Double,
        ByVal yHeight As Double, ByVal lineWeight As Integer, ByVal tColour As Color, Optional ByVal layerIndex As Integer = 0)
        If initialised = False Then
            Exit Sub
        End If
        Dim x1 As Double = world2ScreenX(x)
        Dim y1 As Double = world2ScreenY(y)
        Dim x2 As Double = world2ScreenX(x + xWidth)
        Dim y2 As Double = world2ScreenY(y + yHeight)
        internalQuad(x1, y1, x2, y2, layerIndex, tColour, lineWeight)

    End Sub
    Public Sub drawQuad(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double,
        ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal x4 As Double,
        ByVal y4 As Double, lineWeight As Integer,
        ByVal tColour As Color, Optional ByVal layerIndex As Integer = 0)
        If initialised = False Then
            Exit Sub
        End If
        ' Each corner is converted in place from world units before the four-corner internalQuad
        ' runs.
        x1 = world2ScreenX(x1)
        y1 = world2ScreenY(y1)
        x2 = world2ScreenX(x2)
        y2 = world2ScreenY(y2)
        x3 = world2ScreenX(x3)
        y3 = world2ScreenY(y3)
        x4 = world2ScreenX(x4)
        y4 = world2ScreenY(y4)
        internalQuad(x1, y1, x2, y2, x3, y3, x4, y4, layerIndex, tColour, lineWeight)

    End Sub
    Public Sub drawQuad(ByVal coords As List(Of clsXYPoint), lineWeight As Integer,
        ByVal tColour As Color, Optional ByVal layerIndex As Integer = 0)
        'must have a table with at least 3 coordinates

        If initialised = False Then
            Exit Sub
        End If
        Dim x1 As Double = world2ScreenX(coords.Item(0).x)
        Dim y1 As Double = world2ScreenY(coords.Item(0).y)
        Dim x2 As Double = world2ScreenX(coords.Item(1).x)
        Dim y2 As Double = world2ScreenY(coords.Item(1).y)
        Dim x3 As Double = world2ScreenX(coords.Item(2).x)
        Dim y3 As Double = world2ScreenY(coords.Item(2).y)
        Dim x4 As Double
        Dim y4 As Double
        ' With only three coordinates the fourth corner repeats the first, so a triangle is drawn
        ' as a quad.
        If coords.Count >= 4 Then
            x4 = world2ScreenX(coords.Item(3).x)
            y4 = world2ScreenY(coords.Item(3).y)
        Else
            x4 = x1
            y4 = y1
        End If

        internalQuad(x1, y1, x2, y2, x3, y3, x4, y4, layerIndex, tColour, lineWeight)

    End Sub
    Public Function worldTop() As Double
        ' Example: height 500, yLimitStartPIXELS 50, yScaleFact 4 and lowLeftY 10 give 122.5. This
        ' uses the wrapper's fixed scale, not the viewport's current zoom.
        worldTop = VPscreen2Worldy(eyeShotVP.Height - 0)
    End Function
    Public Function worldBottom() As Double
        ' With the same numbers, pixel 0 gives (0 - 50) / 4 + 10 = -2.5.
        worldBottom = VPscreen2Worldy(0)

    End Function
    Public Function worldLeft() As Double
        worldLeft = lowLeftX

    End Function
    Public Function worldRight() As Double
        worldRight = upperRightX

    End Function
    ''' <summary>
    ''' Turns a control pixel into world units in two steps. ScreenToWorld gives the drawing
    ''' coordinates under the cursor on the XY plane, reflecting the current view. The
    ''' VPscreen2World inverses then undo the wrapper's scaling.
    ''' </summary>
    Public Sub mouseToWorld(ByVal mx As Integer, ByVal my As Integer, ByRef x As Double, ByRef y As Double)


        Dim pt As New System.Drawing.Point(mx + 0, my + 0)
        Dim newWorld As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, newWorld)
        x = VPscreen2WorldX(newWorld.X)
        y = VPscreen2Worldy(newWorld.Y)

    End Sub

    ''' <summary>
    ''' Draws a size-7 point for each survey point whose X is nonzero. The colour comes from its
    ''' color field, which must hold at least three comma-separated integers read as red, green and
    ''' blue. A code label goes heightCode below the point and, when requested, Y to three decimals
    ''' 25 units below. All calls use the pooled routines, so they join the current pass.
    ''' </summary>
    Public Sub drawSurveyPoints(surveyPoints As List(Of BELVETECGeom.point), showElevation As Boolean)
        Dim offsetFromPointLevel As Double = 0.5
        Dim heightCode As Double = 10
        Dim heightLevel As Double = 9
        Dim pt As New System.Drawing.Point(eyeShotVP.Width, eyeShotVP.Height)
        'control bottom right
        Dim br As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, br)
        pt.X = 0
        pt.Y = 0
        Dim tl As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, tl)

        For Each point As BELVETECGeom.point In surveyPoints
            If point.X <> 0 Then
                Dim pColors() As String = point.color.Split(","c)
                Dim passColor As Color = Color.FromArgb(CInt(pColors(0)), CInt(pColors(1)), CInt(pColors(2)))
                Dim x As Double = world2ScreenX(point.X)
                Dim y As Double = world2ScreenY(point.Y)
                internalPointRoutine(x, y, 0, passColor, 7)
                If point.code <> "" Then
                    internalTextRoutine(New Point3D(x, y - heightCode), point.code, heightCode, 0, False, textAlignment.MiddleCenter, passColor)
                End If
                If showElevation = True Then
                    internalTextRoutine(New Point3D(x, y - 25), "(" & FormatNumber(point.Y, 3) & ")", heightLevel, 0, False, textAlignment.MiddleCenter, passColor)

                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' For every entry, with no X filter, draws a line spanning the visible control height at its
    ''' X, a point marker and a code label. The colour is parsed from the data field rather than
    ''' color.
    ''' </summary>
    Public Sub drawSurveyLines(surveyLines As List(Of BELVETECGeom.point), showElevation As Boolean)
        Dim offsetFromPointLevel As Double = 0.5
        Dim heightCode As Double = 10
        Dim heightLevel As Double = 9

        ' br and tl are the drawing coordinates of the control's bottom-right and top-left pixels,
        ' so the lines follow the current view.
        Dim pt As New System.Drawing.Point(eyeShotVP.Width, eyeShotVP.Height)
        'control bottom right
        Dim br As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, br)
        pt.X = 0
        pt.Y = 0
        Dim tl As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, tl)
        For Each point As BELVETECGeom.point In surveyLines

            Dim pColors() As String = point.data.Split(","c)
            Dim passColor As Color = Color.FromArgb(CInt(pColors(0)), CInt(pColors(1)), CInt(pColors(2)))

            Dim x As Double = world2ScreenX(point.X)
            Dim y As Double = world2ScreenY(point.Y)
            ' A weight of 0.05 is kept on lines added in mode 1 and on reused lines, but a line
            ' appended in mode 2 is raised to 1.
            internalLineRoutine(x, tl.Y, x, br.Y, 0, passColor, 0.05F)

            internalPointRoutine(x, y, 0, passColor, 7)

            ' Labels sit at fixed offsets from the bottom edge: the code at br.Y + 0.5 + 3.5 × 10
            ' = 35.5 and the elevation at br.Y + 0.5 + 2 × 10 = 20.5.
            internalTextRoutine(New Point3D(x, br.Y + offsetFromPointLevel + (heightCode * 3.5)), point.code, heightCode, 0, False,
                textAlignment.MiddleCenter, passColor)


            If showElevation = True Then
                internalTextRoutine(New Point3D(x, br.Y + offsetFromPointLevel + (heightCode * 2)), "(" & FormatNumber(point.Y, 3) & ")", heightLevel, 0, False,
                textAlignment.MiddleCenter, passColor)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Draws grid lines up to gridSize spacings either side of basePoint, skipping any outside the
    ''' visible control, with optional value labels. Zero spacing or a Nothing base point draws
    ''' nothing, and a textHeight of 0 becomes 10. Example: base X 100, xSpacing 10 and gridSize 5
    ''' give startX 50 and xnum 10, so lines are tried at 60 through 150; startX itself is never
    ''' drawn.
    ''' </summary>
    Public Sub drawGrid(ByVal basePoint As BELVETECGeom.point, ByVal xSpacing As Double, ByVal ySpacing As Double, ByVal gridSize As Integer, ByVal showOffsetText As Boolean, showLevelText As Boolean, textHeight As Integer, ByVal colour As Color, ByVal textColour As Color, Optional ByVal lineWeight As Single = 1)
        If xSpacing = 0 Or ySpacing = 0 Then Exit Sub
        If textHeight = 0 Then
            textHeight = 10
        End If
        If Not basePoint Is Nothing Then
            Dim startX As Double = basePoint.X - gridSize * xSpacing
            Dim startY As Double = basePoint.Y - gridSize * ySpacing
            Dim endX As Double = basePoint.X + gridSize * xSpacing
            Dim endY As Double = basePoint.Y + gridSize * ySpacing

            Dim xnum As Integer = CInt(Math.Abs(endX - startX) / xSpacing)
            Dim ynum As Integer = CInt(Math.Abs(endY - startY) / ySpacing)
            Dim pt As New System.Drawing.Point(eyeShotVP.Width, eyeShotVP.Height)
            'control bottom right
            Dim br As New Point3D
            eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, br)
            pt.X = 0
            pt.Y = 0
            Dim tl As New Point3D
            eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, tl)

            For i As Integer = 1 To xnum
                Dim tX As Double = startX + i * xSpacing
                tX = world2ScreenX(tX)
                'Check that the new point is on the screen. If not then don't draw it
                If tX >= tl.X And tX <= br.X Then
                    internalLineRoutine(tX, tl.Y, tX, br.Y, 0, colour, lineWeight)
                    If showOffsetText Then
                        ' Offset labels sit at br.Y plus ySpacing plus twice textHeight and show
                        ' the world X to two decimals.
                        internalTextRoutine(New Point3D(tX, br.Y + ySpacing + textHeight * 2), FormatNumber(startX + i * xSpacing, 2), textHeight, 0, False, textAlignment.MiddleCenter, textColour)
                    End If
                End If
            Next
            For i As Integer = 1 To ynum
                Dim ty As Double = startY + i * ySpacing
                ty = world2ScreenY(ty)
                'Check that the new point is on the screen. If not then don't draw it
                If ty >= br.Y And ty <= tl.Y Then
                    internalLineRoutine(tl.X, ty, br.X, ty, 0, colour, lineWeight)
                    If showLevelText Then
                        ' Level labels sit 5 drawing units right of the left edge and twice
                        ' textHeight above their line, showing the world Y to two decimals.
                        internalTextRoutine(New Point3D(tl.X + 5, ty + textHeight * 2), FormatNumber(startY + i * ySpacing, 2), textHeight, 0, False, textAlignment.MiddleCenter, textColour)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs a line from a world point straight up to the control's top edge. The top edge's drawing
    ''' Y comes from ScreenToWorld at pixel (5, 0), and only that Y is kept.
    ''' </summary>
    Public Sub drawVerticalLineToTop(ByVal x As Double, ByVal y As Double, ByVal layerIndex As Integer, ByVal colour As Color, Optional ByVal lineWeight As Integer = 1)
        x = world2ScreenX(x)
        y = world2ScreenY(y)
        Dim x1 As Double = x
        Dim y1 As Double
        Dim pt As System.Drawing.Point = New System.Drawing.Point(5, 0)
        Dim newWorldUL1 As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, newWorldUL1)

        y1 = newWorldUL1.Y
        internalLineRoutine(x, y, x1, y1, layerIndex, colour, lineWeight)
    End Sub
    ''' <summary>
    ''' Converts pixel distances to world distances as absolute differences from pixel 0, so the
    ''' yLimitStartPIXELS offset cancels. Example: xScaleFact 2 and yScaleFact 4 turn 10 by 10
    ''' pixels into 5 by 2.5. The wrapper's fixed scales are used, not the current zoom.
    ''' </summary>
    Public Sub pixelsToWorld(ByVal xpixel As Integer, ByVal ypixel As Integer, ByRef worldx As Double, ByRef worldy As Double)
        Dim p1 As New Point3D()
        p1.X = VPscreen2WorldX(0)
        p1.Y = VPscreen2Worldy(0)
        Dim p2 As New Point3D()
        p2.X = VPscreen2WorldX(xpixel)
        p2.Y = VPscreen2Worldy(ypixel)
        worldx = Math.Abs(p2.X - p1.X)
        worldy = Math.Abs(p2.Y - p1.Y)
    End Sub

    ''' <summary>
    ''' Same as drawVerticalLineToTop, but ends at the control's bottom pixel row.
    ''' </summary>
    Public Sub drawVerticalLineToBottom(ByVal x As Double, ByVal y As Double, ByVal layerIndex As Integer, ByVal colour As Color, Optional ByVal lineWeight As Integer = 1)
        x = world2ScreenX(x)
        y = world2ScreenY(y)
        Dim x1 As Double = x

        Dim y1 As Double

        Dim pt As System.Drawing.Point = New System.Drawing.Point(5, eyeShotVP.Height)
        Dim newWorldUL1 As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, newWorldUL1)
        y1 = newWorldUL1.Y
        internalLineRoutine(x, y, x1, y1, layerIndex, colour, lineWeight)
    End Sub
    ''' <summary>
    ''' Spans the full visible height at a world X; both edge Y values come from ScreenToWorld at
    ''' column 5.
    ''' </summary>
    Public Sub drawVerticalLineTopToBottom(ByVal x As Double, ByVal layerIndex As Integer, ByVal colour As Color, Optional ByVal lineWeight As Integer = 1)
        x = world2ScreenX(x)

        Dim xBottom As Double = x
        Dim xTop As Double = x

        Dim y As System.Drawing.Point = New System.Drawing.Point(5, 0)
        Dim newWorld As New Point3D
        eyeShotVP.ScreenToWorld(y, devDept.Geometry.Plane.XY, newWorld)
        Dim y1 As Double = newWorld.Y
        y = New System.Drawing.Point(5, eyeShotVP.Height)
        newWorld = New Point3D
        eyeShotVP.ScreenToWorld(y, devDept.Geometry.Plane.XY, newWorld)
        Dim y2 As Double = newWorld.Y
        internalLineRoutine(x, y1, xTop, y2, layerIndex, colour, lineWeight)
    End Sub
    ''' <summary>
    ''' Spans between two control pixel rows at a world X. The rows may be given in either order.
    ''' </summary>
    Public Sub drawVerticalLinePixelToPixel(ByVal x As Double, ByVal yPixel1 As Integer, ByVal yPixel2 As Integer, ByVal layerIndex As Integer, ByVal colour As Color, Optional ByVal lineWeight As Integer = 1)
        x = world2ScreenX(x)

        Dim xBottom As Double = x
        Dim xTop As Double = x

        Dim y As System.Drawing.Point = New System.Drawing.Point(5, yPixel1)
        Dim newWorld As New Point3D
        eyeShotVP.ScreenToWorld(y, devDept.Geometry.Plane.XY, newWorld)
        Dim y1 As Double = newWorld.Y
        y = New System.Drawing.Point(5, yPixel2)
        newWorld = New Point3D
        eyeShotVP.ScreenToWorld(y, devDept.Geometry.Plane.XY, newWorld)
        Dim y2 As Double = newWorld.Y
        internalLineRoutine(x, y1, xTop, y2, layerIndex, colour, lineWeight)
    End Sub

    ''' <summary>
    ''' The X ends come from world units, while the Y comes from a control pixel row through
    ''' ScreenToWorld.
    ''' </summary>
    Public Sub drawHorizontalLineAtPixel(ByVal x1 As Double, ByVal x2 As Double, ByVal yPixel As Integer, ByVal layerIndex As Integer, ByVal colour As Color, Optional ByVal lineWeight As Integer = 1)
        x1 = world2ScreenX(x1)
        x2 = world2ScreenX(x2)

        Dim hPointOnHorizontalPixel As New System.Drawing.Point(5, yPixel)

        Dim hGT_world As New Point3D
        eyeShotVP.ScreenToWorld(hPointOnHorizontalPixel, devDept.Geometry.Plane.XY, hGT_world)
        Dim cY As Double = hGT_world.Y

        internalLineRoutine(x1, cY, x2, cY, layerIndex, colour, lineWeight)

    End Sub
    ''' <summary>
    ''' Adds a tick at each end reaching endTick pixels either side of the row, so a tick spans 2 ×
    ''' endTick pixels. The ticks are passed the world X values, because
    ''' drawVerticalLinePixelToPixel converts X itself. One call uses three pooled lines.
    ''' </summary>
    Public Sub drawHorizontalLineAtPixelWithEnds(ByVal xv1 As Double, ByVal xv2 As Double, ByVal yPixel As Integer, ByVal endTick As Integer, ByVal layerIndex As Integer, ByVal colour As Color, Optional ByVal lineWeight As Integer = 1)
        Dim X1 As Double = world2ScreenX(xv1)
        Dim X2 As Double = world2ScreenX(xv2)
        Dim hPointOnHorizontalPixel As New System.Drawing.Point(5, yPixel)
        Dim hGT_world As New Point3D
        eyeShotVP.ScreenToWorld(hPointOnHorizontalPixel, devDept.Geometry.Plane.XY, hGT_world)
        Dim cY As Double = hGT_world.Y
        internalLineRoutine(X1, cY, X2, cY, layerIndex, colour, lineWeight)
        drawVerticalLinePixelToPixel(xv1, yPixel - endTick, yPixel + endTick, layerIndex, colour, lineWeight)

        drawVerticalLinePixelToPixel(xv2, yPixel - endTick, yPixel + endTick, layerIndex, colour, lineWeight)
    End Sub

    ''' <summary>
    ''' Ends a drawing pass. Each counter advances to the first entry not used in the pass, and
    ''' every pool entry from there on is hidden rather than removed. Example: a pool of 10 lines
    ''' with 6 drawn this pass leaves lineCounter 5, so entries 6 to 9 are hidden. Arcs are not
    ''' touched.
    ''' </summary>
    Public Sub updateGraphics(updateGraphics As Boolean)
        'allows recycling graphics when the graphic is invalidated and redrawn
        'returns the counter to the start of the graphics
        'run through the unused graphic objects and make them invisible
        'When the drawmode = 2 then use the objects in the existing graphics
        lineCounter += 1
        For i As Integer = lineCounter To lineCollection.Count - 1
            Dim line = lineCollection.Item(i)
            line.Visible = False
            line.RegenMode = regenType.CompileOnly
        Next
        textCounter += 1
        For i As Integer = textCounter To textCollection.Count - 1
            Dim text = textCollection.Item(i).text
            text.Visible = False
            text.RegenMode = regenType.CompileOnly
        Next
        pointCounter += 1
        For i As Integer = pointCounter To pointCollection.Count - 1
            Dim point = pointCollection.Item(i)
            point.Visible = False
            point.RegenMode = regenType.RegenAndCompile
        Next
        quadCounter += 1
        For i As Integer = quadCounter To quadCollection.Count - 1
            Dim quad = quadCollection.Item(i)
            quad.Visible = False
            quad.RegenMode = regenType.RegenAndCompile
        Next
        ellipseCounter += 1
        For i As Integer = ellipseCounter To ellipseCollection.Count - 1
            Dim ellipse = ellipseCollection.Item(i)
            ellipse.Visible = False
            ellipse.RegenMode = regenType.RegenAndCompile
        Next

        'try reload 
        If updateGraphics = True Then
            eyeShotVP.Entities.Regen()
            eyeShotVP.Invalidate()
        End If

        ' Switching to mode 2 here makes later passes reuse entities, and the -1 counters make the
        ' next call of each type take index 0.
        drawMode = 2
        lineCounter = -1
        textCounter = -1
        quadCounter = -1
        arcCounter = -1
        pointCounter = -1
        ellipseCounter = -1

    End Sub
    ''' <summary>
    ''' Combines bold and italic into one FontStyle and sets an 8-point font on the viewport's
    ''' entity list. All exceptions are dropped; an exception from the Font constructor leaves the
    ''' earlier font in place.
    ''' </summary>
    Public Sub setTextFont(ByVal newFont As String, bold As Boolean, italics As Boolean)
        Dim style As FontStyle = FontStyle.Regular
        If bold = True Then
            style = style Or FontStyle.Bold
        End If
        If italics = True Then
            style = style Or FontStyle.Italic
        End If

        Try
            eyeShotVP.Entities.Font = New Font(newFont, 8, style)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds a zero-size white quad at the cursor's drawing position as the rubber-band box, with
    ''' vertex 0 fixed as the anchor corner. It must stay the last entity until finishZoom removes
    ''' it.
    ''' </summary>
    Public Sub startZoom(ByVal mx As Integer, ByVal my As Integer)
        Dim pt As New System.Drawing.Point(mx + 0, my + 0)
        Dim newWorld As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, newWorld)

        Dim x As Double = newWorld.X
        Dim y As Double = newWorld.Y
        zoomBox = New Quad(x, y, 0, x, y, 0, x, y, 0, x, y, 0)
        eyeShotVP.Entities.Add(zoomBox, 0, Color.White)
    End Sub
    ''' <summary>
    ''' Moves the X of vertices 1 and 2 and the Y of vertices 2 and 3 to the cursor. Vertex 2
    ''' becomes the dragged corner and the box stays axis-aligned.
    ''' </summary>
    Public Sub continueZoom(ByVal mx As Integer, ByVal my As Integer)
        Dim pt As New System.Drawing.Point(mx + 0, my + 0)
        Dim newWorld As New Point3D()
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, newWorld)
        Dim x As Double = newWorld.X
        Dim y As Double = newWorld.Y
        zoomBox.Vertices(1)(0) = x
        zoomBox.Vertices(2)(0) = x
        zoomBox.Vertices(2)(1) = y
        zoomBox.Vertices(3)(1) = y
        zoomBox.RegenMode = regenType.CompileOnly
        eyeShotVP.Invalidate()
    End Sub

    ''' <summary>
    ''' Frames the given extents padded by 10 on every side. Both corners are projected to control
    ''' pixels and their Y flipped as Height minus Y before ZoomWindow.
    ''' </summary>
    Public Sub panToLastChainages(ext As clsMaxMin)
        'eyeshot V6

        Dim pt1 As New Point3D(ext.xmin - 10, ext.ymin - 10, 0)
        Dim screen1 As Point2D = eyeShotVP.WorldToScreen(pt1)
        screen1.Y = eyeShotVP.Height - screen1.Y
        Dim pt2 As New Point3D(ext.xmax + 10, ext.ymax + 10)
        Dim screen2 As Point2D = eyeShotVP.WorldToScreen(pt2)
        screen2.Y = eyeShotVP.Height - screen2.Y

        ' Zoom on a specific window: first pt. is bottom left (screen coordinates), second pt. top right.
        eyeShotVP.ZoomWindow(
              New System.Drawing.Point(CInt(screen1.X), CInt(screen1.Y)),
              New System.Drawing.Point(CInt(screen2.X), CInt(screen2.Y))
        )


    End Sub
    ''' <summary>
    ''' Returns only the box's X range, ordered low to high and converted to world units; its Y
    ''' extent is ignored. removeTempEntity removes the box, so it must still be the last entity.
    ''' </summary>
    Public Sub finishZoom(ByRef x1 As Double, ByRef x2 As Double)
        x1 = zoomBox.Vertices(0)(0)
        x2 = zoomBox.Vertices(2)(0)
        If x1 > x2 Then
            swap(x1, x2)
        End If


        x1 = VPscreen2WorldX(x1)
        x2 = VPscreen2WorldX(x2)
        removeTempEntity()
        eyeShotVP.Invalidate()


    End Sub
    Private Sub swap(ByRef x1 As Double, ByRef x2 As Double)
        Dim tmp As Double = x1
        x1 = x2
        x2 = tmp
    End Sub
    ''' <summary>
    ''' Starts a white rubber-band line at the cursor. continuePan moves its end point, and
    ''' finishPan reads both X values and removes it.
    ''' </summary>
    Public Sub startPan(ByVal mx As Integer, ByVal my As Integer)
        Dim pt As New System.Drawing.Point(mx + 0, my + 0)
        Dim newWorld As New Point3D
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, newWorld)

        Dim x As Double = newWorld.X
        Dim y As Double = newWorld.Y
        panLine = New Line(x, y, x, y)

        eyeShotVP.Entities.Add(panLine, 0, Color.White)
    End Sub
    Public Sub continuePan(ByVal mx As Integer, ByVal my As Integer)
        Dim pt As New System.Drawing.Point(mx + 0, my + 0)
        Dim newWorld As New Point3D()
        eyeShotVP.ScreenToWorld(pt, devDept.Geometry.Plane.XY, newWorld)
        Dim x As Double = newWorld.X
        Dim y As Double = newWorld.Y
        panLine.EndPoint.X = x
        panLine.EndPoint.Y = y
        panLine.RegenMode = regenType.CompileOnly
        eyeShotVP.Invalidate()
    End Sub
    ''' <summary>
    ''' Returns the start and end X in world units without ordering them, so x2 minus x1 is the
    ''' signed horizontal drag.
    ''' </summary>
    Public Sub finishPan(ByRef x1 As Double, ByRef x2 As Double)
        x1 = panLine.StartPoint.X
        x2 = panLine.EndPoint.X
        removeTempEntity()
        x1 = VPscreen2WorldX(x1)
        x2 = VPscreen2WorldX(x2)

        eyeShotVP.Invalidate()
    End Sub
    ''' <summary>
    ''' Deletes whatever entity is last in the viewport list and repaints. Every caller relies on
    ''' its temporary entity being the most recent add.
    ''' </summary>
    Public Sub removeTempEntity()
        Dim pointPosition As Integer = eyeShotVP.Entities.Count
        eyeShotVP.Entities.RemoveAt(pointPosition - 1)
        eyeShotVP.Invalidate()
    End Sub
    ''' <summary>
    ''' Measures testText at textHeightPixels, then converts the measured width to world units
    ''' through the X scale. Example: a width of 40 with xScaleFact 2 gives textWidthScaled 20.
    ''' textTotalHeight is the unscaled sum of the pixel height and both clearances.
    ''' </summary>
    Public Sub calculateHorizontalTextSize(horText As clsHorizontalText)
        With horText
            Dim tempHeight As Double
            textDimensions(.testText, .textHeightPixels, tempHeight, .textWidthUnscaled)
            tempHeight = VPscreen2WorldX(.textHeightPixels)
            tempHeight -= VPscreen2WorldX(0)
            .textTotalHeight = (.textHeightPixels + .textClearanceBelow + .textClearanceAbove)

            tempHeight = VPscreen2WorldX(.textWidthUnscaled)
            tempHeight -= VPscreen2WorldX(0)
            .textWidthScaled = tempHeight

        End With

    End Sub
    ''' <summary>
    ''' Converts the height and both clearances to world units as differences from
    ''' VPscreen2WorldX(0), which removes the lowLeftX offset, then sums them. Example: xScaleFact 2
    ''' with a height of 10 and clearances of 2 and 4 gives 5, 1 and 2, for a total of 8.
    ''' </summary>
    Public Sub calculateVerticalTextHeight(verticalText As clsVerticalText)
        With verticalText
            Dim tempHeight As Double
            textDimensions(.testText, .textHeightPixels, tempHeight, .textWidthUnscaled)
            tempHeight = VPscreen2WorldX(.textHeightPixels)
            tempHeight -= VPscreen2WorldX(0)
            .textheightScaled = tempHeight

            tempHeight = VPscreen2WorldX(.textClearanceBelow)
            tempHeight -= VPscreen2WorldX(0)
            .textClearanceBelowScaled = tempHeight

            tempHeight = VPscreen2WorldX(.textClearanceAbove)
            tempHeight -= VPscreen2WorldX(0)
            .textClearanceAboveScaled = tempHeight
            .textTotalHeight = (.textheightScaled + .textClearanceBelowScaled + .textClearanceAboveScaled)

        End With

    End Sub
    Public Sub startDrawing()
        'removes the original arcs
        For i As Integer = arcCollection.Count - 1 To 0 Step -1
            eyeShotVP.Entities.RemoveAt(arcCollection.Item(i))

        Next
        arcCollection = New List(Of Integer)
    End Sub
    Public Sub returnViewPortSize(ByRef x As Integer, ByRef y As Integer)
        x = eyeShotVP.Width
        y = eyeShotVP.Height
    End Sub
    ''' <summary>
    ''' Draws the rectangle with opposite world corners (x1,y1) and (x2,y2) as four pooled lines, in
    ''' the order x1 side, y2 side, x2 side, y1 side. Each call takes four consecutive line slots in
    ''' a pass.
    ''' </summary>
    Public Sub drawBox(x1 As Double, y1 As Double, x2 As Double, y2 As Double, layerIndex As Integer, colour As Color)
        drawLine(x1, y1, x1, y2, layerIndex, colour)
        drawLine(x1, y2, x2, y2, layerIndex, colour)
        drawLine(x2, y2, x2, y1, layerIndex, colour)
        drawLine(x2, y1, x1, y1, layerIndex, colour)
    End Sub
End Class

' Draws and drives a vertical range bar down the right edge of an Eyeshot viewport. The bar is a
' grey quad between two heights given as fractions of the view, with 0 at the top and 1 at the
' bottom, and a red triangle handle at each end. drawBar resets the scene, maps the viewport
' corners onto the XY plane and places the three entities. MouseDown records which piece was hit,
' and mouseMove then drags that piece vertically, keeps the other pieces in step and hands back
' the new fractions. drawBar must run before any mouse or clear call, because those calls use the
' entities it builds. A separate grip point can be shown, hit-tested and dragged, and it carries
' chosen vertices of other entities with it.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports devDept.Geometry


Public Class clsVerticalBar

    ''' <summary>
    ''' Plane that every screen-to-world conversion projects onto.
    ''' </summary>
    Dim xyPlane As devDept.Geometry.Plane
    Dim quad As Quad
    Dim topTri As Triangle
    Dim botTri As Triangle
    ''' <summary>
    ''' World positions of the viewport's bottom-left and top-right corners, refreshed on each
    ''' drawBar; they bound the bar and the drag limits.
    ''' </summary>
    Dim bottomLeft As Point3D
    Dim topRight As Point3D
    'should be about 10 percent of screen width
    Dim geometryMade As Boolean
    ''' <summary>
    ''' Bar and handle width in screen pixels; drawBar raises anything below 3 to 3 before
    ''' converting it to world units.
    ''' </summary>
    Public triWidthPixels As Integer = 24
    ''' <summary>
    ''' Z offset of both triangles, which lifts them off the quad's Z = 0 plane.
    ''' </summary>
    Dim triZ As Double = 0.04F
    ''' <summary>
    ''' Piece grabbed by MouseDown: 1 is the top triangle, 2 the bottom triangle, 3 the quad and -1
    ''' nothing; mouseMove does nothing while it is -1.
    ''' </summary>
    Dim horEntityIndex As Integer
    ''' <summary>
    ''' World point of the last accepted drag position; each move is measured from here.
    ''' </summary>
    Dim horMoveFrom As Point3D

    ''' <summary>
    ''' Fractions from the last drawBar or the last successful drag, reused by the one-argument
    ''' drawBar.
    ''' </summary>
    Dim lastFraction1 As Double
    Dim lastFraction2 As Double

    ''' <summary>
    ''' Stays Nothing until displayGrip creates it.
    ''' </summary>
    Dim gripPt As devDept.Eyeshot.Entities.Point

    Public Sub New()
        xyPlane = Plane.XY
        geometryMade = False
    End Sub

    ''' <summary>
    ''' Clearing geometryMade makes the other overload build fresh entities rather than re-add the
    ''' old ones.
    ''' </summary>
    Public Sub drawBar(eyeShot As ViewportLayout)
        geometryMade = False
        drawBar(eyeShot, lastFraction1, lastFraction2)
    End Sub

    Public Sub drawBar(eyeShot As ViewportLayout, fraction1 As Double, fraction2 As Double)
        'work out place in world coordinates
        initialise(eyeShot)

        ' Screen Y grows downward, so (0, Height) is the bottom-left pixel and (Width, 0) is the
        ' top-right pixel.
        Dim ptToCheck As System.Drawing.Point = New System.Drawing.Point(CInt(0), CInt(eyeShot.Height))
        bottomLeft = New Point3D
        eyeShot.ScreenToWorld(ptToCheck, xyPlane, bottomLeft)
        ptToCheck = New System.Drawing.Point(CInt(eyeShot.Width), CInt(0))
        topRight = New Point3D
        eyeShot.ScreenToWorld(ptToCheck, xyPlane, topRight)

        'triwidthpixels must be at least 3 otherwise triangles will not display
        If triWidthPixels < 3 Then triWidthPixels = 3

        ' '/' is floating division, so 24 px on an 800 px view spanning 100 world units gives 24 /
        ' 800 * 100 = 3.
        Dim triWidth As Double = (triWidthPixels / eyeShot.Width) * (topRight.X - bottomLeft.X)

        ' initialise has just emptied the entity list, so the bar entities are added again on both
        ' branches; the coordinates used to build them are overwritten by the vertex assignments
        ' below.
        If geometryMade = False Then
            'need to create the 3 entities that make up the bar
            quad = New Quad(topRight.X - triWidth, bottomLeft.Y, 0, topRight.X, bottomLeft.Y, 0, topRight.X, topRight.Y, 0, topRight.X - triWidth, topRight.Y, 0)
            eyeShot.Entities.Add(quad, 0, Color.LightSlateGray)
            Dim midY As Double = topRight.X - triWidth / 2
            topTri = New Triangle(topRight.X, topRight.Y, triZ, topRight.X - triWidth, topRight.Y, triZ, topRight.X - midY, topRight.Y - triWidth * 0.866F, triZ)
            eyeShot.Entities.Add(topTri, 0, Color.Red)
            botTri = New Triangle(topRight.X, midY + triWidth / 2, triZ, topRight.X, midY - triWidth / 2, triZ, topRight.X - triWidth * 0.866F, midY, triZ)
            eyeShot.Entities.Add(botTri, 0, Color.Red)
            geometryMade = True
        Else
            eyeShot.Entities.Add(quad, 0, Color.LightSlateGray)
            eyeShot.Entities.Add(topTri, 0, Color.Red)
            eyeShot.Entities.Add(botTri, 0, Color.Red)
        End If


        ' Fractions count down from the top edge: with top 50, bottom -50, fraction1 0.2 and
        ' fraction2 0.7, topY = 50 - 100 * 0.2 = 30 and botY = -20.
        Dim topY As Double = topRight.Y - (topRight.Y - bottomLeft.Y) * fraction1
        Dim botY As Double = topRight.Y - (topRight.Y - bottomLeft.Y) * fraction2
        ' Quad vertex order is 0 left-top, 1 left-bottom, 2 right-bottom and 3 right-top;
        ' mouseMove and pointInBox rely on this order.
        quad.Vertices(0).X = topRight.X - triWidth : quad.Vertices(0).Y = topY
        quad.Vertices(1).X = topRight.X - triWidth : quad.Vertices(1).Y = botY
        quad.Vertices(2).X = topRight.X : quad.Vertices(2).Y = botY
        quad.Vertices(3).X = topRight.X : quad.Vertices(3).Y = topY

        'need to work out the vertices 
        triWidth = (triWidthPixels / eyeShot.Width) * (topRight.X - bottomLeft.X)
        Dim midX As Double = topRight.X - triWidth / 2
        ' The top triangle sits on topY and points down by triWidth * 0.866, and the bottom
        ' triangle mirrors it upward from botY, so both tips point into the bar.
        topTri.Vertices(0).Y = topY : topTri.Vertices(0).X = topRight.X
        topTri.Vertices(1).Y = topY : topTri.Vertices(1).X = topRight.X - triWidth
        topTri.Vertices(2).Y = topY - triWidth * 0.866F : topTri.Vertices(2).X = midX

        botTri.Vertices(0).Y = botY : botTri.Vertices(0).X = topRight.X
        botTri.Vertices(1).Y = botY : botTri.Vertices(1).X = topRight.X - triWidth
        botTri.Vertices(2).Y = botY + triWidth * 0.866F : botTri.Vertices(2).X = midX

        ' Edited vertices only show once the entities are regenerated, and drawBar itself does not
        ' call Regen.
        quad.RegenMode = regenType.RegenAndCompile
        topTri.RegenMode = regenType.RegenAndCompile
        botTri.RegenMode = regenType.RegenAndCompile

        lastFraction1 = fraction1
        lastFraction2 = fraction2

    End Sub

    Private Function pointInTriangle(aTri As Triangle, pt As Point3D) As Boolean
        With aTri
            pointInTriangle = devDept.Geometry.Utility.PointInTriangle(pt.X, pt.Y, .Vertices(0).X, .Vertices(0).Y, .Vertices(1).X, .Vertices(1).Y, .Vertices(2).X, .Vertices(2).Y)
        End With
    End Function

    ''' <summary>
    ''' Vertex 1 (left-bottom) and vertex 3 (right-top) serve as opposite corners; any status other
    ''' than Outside, including a point on the edge, counts as a hit.
    ''' </summary>
    Private Function pointInBox(aBox As Quad, pt As Point3D) As Boolean
        'use Utility.PointInRectangle(Point2D p, Point2D p1, Point2D p2)
        With aBox
            Dim i As pointStatusType
            Dim p2D As New Point2D(pt.X, pt.Y)
            Dim p3D As New Point2D(aBox.Vertices(3).X, aBox.Vertices(3).Y)
            Dim p1D As New Point2D(aBox.Vertices(1).X, aBox.Vertices(1).Y)
            i = devDept.Geometry.Utility.PointInRectangle(p2D, p1D, p3D)
            If i = pointStatusType.Outside Then
                pointInBox = False
            Else
                pointInBox = True
            End If
        End With

    End Function

    ''' <summary>
    ''' Triangles are tested before the quad because each triangle lies over one end of the quad;
    ''' returns True when something is grabbed. horMoveFrom is set even on a miss.
    ''' </summary>
    Public Function MouseDown(eyeShot As ViewportLayout, x As Integer, y As Integer) As Boolean
        Dim ptToCheck As System.Drawing.Point = New System.Drawing.Point(CInt(x), CInt(y))
        Dim pt As Point3D
        eyeShot.ScreenToWorld(ptToCheck, xyPlane, pt)

        'see if pt is inside box or triangles then select accordingly
        horEntityIndex = -1
        MouseDown = False
        If pointInTriangle(topTri, pt) Then
            horEntityIndex = 1 : MouseDown = True
        ElseIf pointInTriangle(botTri, pt) Then
            horEntityIndex = 2 : MouseDown = True
        ElseIf pointInBox(quad, pt) Then
            horEntityIndex = 3 : MouseDown = True
        End If

        horMoveFrom = pt

    End Function

    ''' <summary>
    ''' Returns True and fills topFract and botFract only when the piece actually moved; any
    ''' exception yields False.
    ''' </summary>
    Public Function mouseMove(eyeShot As ViewportLayout, x As Integer, y As Integer, button As Integer, ByRef topFract As Double, ByRef botFract As Double) As Boolean
        mouseMove = False
        Try
            If horEntityIndex <> -1 Then
                If button = Windows.Forms.MouseButtons.Left Then
                    If y > 0 And y < eyeShot.Height Then
                        Dim ptToCheck As New System.Drawing.Point(x, y)
                        Dim newVPpt As Point3D
                        eyeShot.ScreenToWorld(ptToCheck, xyPlane, newVPpt)
                        ' Copying the start X removes any sideways component, so the translation
                        ' is purely vertical.
                        newVPpt.X = horMoveFrom.X
                        Dim traVector As Vector3D = Vector3D.Subtract(newVPpt, horMoveFrom)

                        'check move not past constraints
                        Select Case horEntityIndex
                            ' A move is rejected if it would push a triangle's base to or past the
                            ' viewport edge, or make the two triangle tips meet or cross. A
                            ' rejected move leaves horMoveFrom unchanged, so the next offset is
                            ' measured from the last accepted point.
                            Case 1
                                'top triangle
                                If topTri.Vertices(1).Y + traVector.Y >= topRight.Y Then Exit Function
                                If topTri.Vertices(2).Y + traVector.Y <= botTri.Vertices(2).Y Then Exit Function
                            Case 2
                                If botTri.Vertices(1).Y + traVector.Y <= bottomLeft.Y Then Exit Function
                                If botTri.Vertices(2).Y + traVector.Y >= topTri.Vertices(2).Y Then Exit Function
                            Case 3
                                If quad.Vertices(1).Y + traVector.Y <= bottomLeft.Y Then Exit Function
                                If quad.Vertices(0).Y + traVector.Y >= topRight.Y Then Exit Function
                        End Select

                        'got here then translate
                        Select Case horEntityIndex
                            Case 1
                                topTri.Translate(traVector)
                                ' Dragging a handle stretches the quad, because only the quad edge
                                ' beside that triangle follows the triangle's base.
                                quad.Vertices(0).Y = topTri.Vertices(1).Y
                                quad.Vertices(3).Y = topTri.Vertices(0).Y
                            Case 2
                                botTri.Translate(traVector)
                                quad.Vertices(1).Y = botTri.Vertices(1).Y
                                quad.Vertices(2).Y = botTri.Vertices(0).Y
                            Case 3
                                ' Dragging the quad moves all three pieces together, so the bar
                                ' keeps its length.
                                quad.Translate(traVector)
                                topTri.Translate(traVector)
                                botTri.Translate(traVector)
                        End Select
                        quad.RegenMode = regenType.RegenAndCompile
                        topTri.RegenMode = regenType.RegenAndCompile
                        botTri.RegenMode = regenType.RegenAndCompile
                        eyeShot.Entities.Regen()
                        eyeShot.Invalidate()
                        horMoveFrom = newVPpt

                        ' This inverts drawBar's formula: with top 50, bottom -50 and a top edge
                        ' at 30, the result is 1 - (30 + 50) / 100 = 0.2.
                        lastFraction1 = 1 - (quad.Vertices(0).Y - bottomLeft.Y) / (topRight.Y - bottomLeft.Y)
                        lastFraction2 = 1 - (quad.Vertices(1).Y - bottomLeft.Y) / (topRight.Y - bottomLeft.Y)
                        topFract = lastFraction1 : botFract = lastFraction2
                        mouseMove = True
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' This removes every entity, including the bar, which must be re-added afterwards. Zooming to
    ''' the fixed 100 by 10 line sets the view scale independently of the bar, and the line then
    ''' stays in the list, hidden.
    ''' </summary>
    Public Sub initialise(eyeShot As ViewportLayout)
        'to allow scaling to work put a short line in and zoom fit to short line
        eyeShot.Entities.Clear()
        Dim shortline As New devDept.Eyeshot.Entities.Line(0, 0, 100, 10)
        eyeShot.Entities.Add(shortline, 0)
        eyeShot.ZoomFit()
        shortline.Visible = False
    End Sub

    ''' <summary>
    ''' Empties the scene back to just the bar, resets the caller's grip flags and drops the grip
    ''' reference.
    ''' </summary>
    Public Sub clearData(eyeShot As ViewportLayout, ByRef gripsDisplayed As Boolean, ByRef gripsMoving As Boolean)
        eyeShot.Entities.Clear()
        eyeShot.Entities.Add(quad, 0, Color.LightSlateGray)
        eyeShot.Entities.Add(topTri, 0, Color.Red)
        eyeShot.Entities.Add(botTri, 0, Color.Red)
        gripsDisplayed = False : gripsMoving = False
        gripPt = Nothing
        If gripPt Is Nothing Then
        Else
        End If
    End Sub

    ''' <summary>
    ''' Works like clearData, but keeps any existing grip in the scene and leaves the flags alone.
    ''' </summary>
    Public Sub clearDataProfileUpdate(eyeShot As ViewportLayout)
        eyeShot.Entities.Clear()
        eyeShot.Entities.Add(quad, 0, Color.LightSlateGray)
        eyeShot.Entities.Add(topTri, 0, Color.Red)
        eyeShot.Entities.Add(botTri, 0, Color.Red)
        If gripPt Is Nothing Then
        Else
            eyeShot.Entities.Add(gripPt, 0, Color.Red)
        End If
    End Sub
    Public Sub clearGrip()
        If gripPt Is Nothing Then
        Else
            gripPt = Nothing
        End If
    End Sub
    ''' <summary>
    ''' The first call creates a size-8 point entity; later calls move and reshow the same entity.
    ''' </summary>
    Public Sub displayGrip(eyeShot As ViewportLayout, x As Double, y As Double)
        If gripPt Is Nothing Then
            gripPt = New devDept.Eyeshot.Entities.Point(x, y, 0, 8)
            eyeShot.Entities.Add(gripPt, 0, Color.Red)
        Else
            gripPt.StartPoint.X = x
            gripPt.StartPoint.Y = y
            gripPt.Visible = True
            gripPt.RegenMode = regenType.RegenAndCompile
        End If
        eyeShot.Entities.Regen()
        eyeShot.Invalidate()
    End Sub
    ''' <summary>
    ''' Hides the grip rather than removing it, so a later displayGrip reuses it.
    ''' </summary>
    Public Sub hideGrip(eyeShot As ViewportLayout, ByRef gripdisplayed As Boolean, ByRef gripselectedtomove As Boolean)
        gripdisplayed = False : gripselectedtomove = False
        If gripPt Is Nothing Then
        Else
            gripPt.Visible = False
        End If
    End Sub

    Public Function mouseToViewPortWorld(eyeShot As ViewportLayout, x As Integer, y As Integer) As Point3D
        Dim ptToCheck As New System.Drawing.Point(CInt(x), CInt(y))
        mouseToViewPortWorld = New Point3D
        eyeShot.ScreenToWorld(ptToCheck, xyPlane, mouseToViewPortWorld)
    End Function
    ''' <summary>
    ''' Needs a grip from displayGrip. If any item throws, it returns False at once, leaving earlier
    ''' items moved and nothing regenerated.
    ''' </summary>
    Public Function moveGripPoint(eyeShot As ViewportLayout, x As Integer, y As Integer, nearStuff As List(Of clsNearestEntities)) As Boolean
        'find world coords of mouse
        Dim targetPt As Point3D = mouseToViewPortWorld(eyeShot, x, y)
        gripPt.StartPoint.X = targetPt.X
        gripPt.StartPoint.Y = targetPt.Y
        gripPt.RegenMode = regenType.RegenAndCompile
        Dim vertInd As Integer
        For Each item In nearStuff
            Try
                vertInd = item.vertexFlag
                item.entity.Vertices(vertInd).X = targetPt.X
                item.entity.Vertices(vertInd).Y = targetPt.Y
                item.entity.RegenMode = regenType.RegenAndCompile
            Catch ex As Exception
                moveGripPoint = False
                Exit Function
            End Try
        Next
        eyeShot.Entities.Regen()
        eyeShot.Invalidate()
        moveGripPoint = True
    End Function
    Public Function currentGrip(eyeShot As ViewportLayout, x As Integer, y As Integer) As Boolean
        currentGrip = False
        If gripPt Is Nothing Then Exit Function
        currentGrip = pointCoordsMatch(eyeShot, x, y, gripPt, 8)
    End Function
    Public Function pointCoordsMatch(eyeShot As ViewportLayout, x As Integer, y As Integer, pt As Entities.Point, tolerancePix As Integer) As Boolean
        'check to see if x & y close enough to pt coords
        pointCoordsMatch = False
        Dim screenPt As New Point2D
        screenPt = eyeShot.WorldToScreen(pt.StartPoint.X, pt.StartPoint.Y, 0)

        ' Screen Y from WorldToScreen is flipped against the viewport height before comparison.
        ' With height 600, screen Y 100 and mouse y 505, the difference is 5, which is under 8 and
        ' matches.
        If Math.Abs(screenPt.X - x) < tolerancePix Then
            If Math.Abs(eyeShot.Height - screenPt.Y - y) < tolerancePix Then
                pointCoordsMatch = True
            End If
        End If
    End Function

End Class

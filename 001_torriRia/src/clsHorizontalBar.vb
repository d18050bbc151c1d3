' Draws a horizontal range selector in an Eyeshot viewport: a slate-gray quad covering the full
' viewport height between two X positions, with a red triangular handle at each end. The two edge
' positions are kept as fractions of the visible world width, where 0 is the left edge and 1 the
' right. drawBar must run first, because it builds the entities and records the world corners that
' every other method reads. MouseDown finds which piece was grabbed, and mouseMove drags it and
' returns the new fractions through ByRef parameters. The wheel and pan methods change only the
' stored fractions, and the update methods can then move the entities to match.
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports devDept.Serialization
Public Class clsHorizontalBar
    ''' <summary>
    ''' Every screen-to-world conversion projects onto this plane, and the quad (Z 0) and the
    ''' triangles (Z triZ) lie on or just above it.
    ''' </summary>
    Dim xyPlane As Plane
    Dim quad As Entities.Quad
    Dim leftTri As Entities.Triangle
    Dim rightTri As Entities.Triangle

    ''' <summary>
    ''' World coordinates of the viewport's lower-left and upper-right pixels, captured in drawBar;
    ''' they map fractions to X and limit how far a drag can go.
    ''' </summary>
    Dim bottomLeft As Point3D
    Dim topRight As Point3D
    ''' <summary>
    ''' While False, drawBar constructs new entities; once True, it reuses the existing ones.
    ''' </summary>
    Dim geometryMade As Boolean
    ''' <summary>
    ''' Handle height in pixels, raised to at least 3 in drawBar; it also sets the minimum bar width
    ''' in adjustFractionsWithMouseWheel.
    ''' </summary>
    Public triHeightPixels As Integer = 35
    ''' <summary>
    ''' Small Z lift that keeps the triangles drawn above the quad, which sits at Z 0.
    ''' </summary>
    Dim triZ As Double = 0.01F
    ''' <summary>
    ''' Piece picked by MouseDown: 1 is the left triangle, 2 the right triangle, 3 the quad and -1
    ''' nothing; mouseMove drags only when it is not -1.
    ''' </summary>
    Dim horEntityIndex As Integer
    ''' <summary>
    ''' World point of the previous mouse position; each drag step moves the pieces by the
    ''' difference and then stores the new point here.
    ''' </summary>
    Dim horMoveFrom As Point3D
    ''' <summary>
    ''' Left and right bar edges as fractions of the viewport width; these are what callers receive
    ''' and supply.
    ''' </summary>
    Dim lastFraction1 As Double
    Dim lastFraction2 As Double
    Sub New()
        xyPlane = Plane.XY
        geometryMade = False
    End Sub
    ''' <summary>
    ''' Forces new entities to be built, sized to the current viewport corners, at the remembered
    ''' fractions.
    ''' </summary>
    Sub drawBar(ByVal eyeShot As ViewportLayout)
        geometryMade = False
        drawBar(eyeShot, lastFraction1, lastFraction2)

    End Sub
    ''' <summary>
    ''' The quad and triangles are only created and added while geometryMade is False. Otherwise the
    ''' existing entities are re-added and repositioned.
    ''' </summary>
    Sub drawBar(ByVal eyeShot As ViewportLayout, ByVal fraction1 As Double, ByVal fraction2 As Double)
        'to simplify lets clear all from model and reinstate
        initialise(eyeShot)
        ' Screen Y grows downward, so pixel (0, Height) is the bottom-left corner. initialise has
        ' just zoom-fitted the view, so these corners reflect that fitted view.
        Dim bl As New Point(0, eyeShot.Height)
        bottomLeft = New Point3D()
        eyeShot.ScreenToWorld(bl, xyPlane, bottomLeft)

        Dim tr As New Point(eyeShot.Width, 0)
        topRight = New Point3D()
        eyeShot.ScreenToWorld(tr, xyPlane, topRight)

        ' Keeps the handles large enough to see and to hit.
        If (triHeightPixels < 3) Then triHeightPixels = 3
        Dim triHeightWorld As Double
        Dim triCentreY As Double

        ' On a first build the quad spans the full width, but its vertices are overwritten further
        ' down from the fractions.
        If (Not geometryMade) Then

            quad = New Entities.Quad(bottomLeft.X, bottomLeft.Y, 0, topRight.X, bottomLeft.Y, 0,
                                 topRight.X, topRight.Y, 0, bottomLeft.X, topRight.Y, 0)
            eyeShot.Entities.Add(quad, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.LightSlateGray)

            ' Converts pixels to world units; for example 35 px on a 700 px tall viewport showing
            ' 20 world units gives 1 world unit.
            triHeightWorld = (triHeightPixels / eyeShot.Height) * (topRight.Y - bottomLeft.Y)     'a useful figure

            triCentreY = (topRight.Y + bottomLeft.Y) / 2

            ' Each handle has a vertical base of height h on the bar edge, and its apex sits
            ' 0.866·h inward, which makes it equilateral.
            leftTri = New Entities.Triangle(bottomLeft.X, triCentreY + triHeightWorld / 2, triZ,
                                     bottomLeft.X, triCentreY - triHeightWorld / 2, triZ,
                                      bottomLeft.X + triHeightWorld * 0.866F, triCentreY, triZ)

            eyeShot.Entities.Add(leftTri, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.Red)

            rightTri = New Entities.Triangle(topRight.X, triCentreY + triHeightWorld / 2, triZ,
                                     topRight.X, triCentreY - triHeightWorld / 2, triZ,
                                      topRight.X - triHeightWorld * 0.866F, triCentreY, triZ)

            eyeShot.Entities.Add(rightTri, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.Red)
            geometryMade = True
        Else
            ' initialise cleared the entity list, so the existing entities must be added again
            ' before they are repositioned.
            eyeShot.Entities.Add(quad, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.LightSlateGray)
            eyeShot.Entities.Add(leftTri, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.Red)
            eyeShot.Entities.Add(rightTri, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.Red)
        End If
        ' screen position of the horizontal vertices
        Dim screenLeftX As Double = bottomLeft.X + (topRight.X - bottomLeft.X) * (fraction1)
        ' The mapping is linear: with bottomLeft.X = -10, topRight.X = 10 and fraction 0.25, X =
        ' -10 + 20 × 0.25 = -5.
        Dim screenRightX As Double = bottomLeft.X + (topRight.X - bottomLeft.X) * (fraction2)
        ' Quad vertex order is 0 bottom-left, 1 bottom-right, 2 top-right, 3 top-left; pointInBox
        ' and mouseMove rely on these indices.
        quad.Vertices(0).X = screenLeftX
        quad.Vertices(0).Y = bottomLeft.Y

        quad.Vertices(1).X = screenRightX
        quad.Vertices(1).Y = bottomLeft.Y

        quad.Vertices(2).X = screenRightX
        quad.Vertices(2).Y = topRight.Y

        quad.Vertices(3).X = screenLeftX
        quad.Vertices(3).Y = topRight.Y

        triHeightWorld = (triHeightPixels / eyeShot.Height) * (topRight.Y - bottomLeft.Y)     'a useful figure

        triCentreY = (topRight.Y + bottomLeft.Y) / 2

        ' For the left handle, vertex 0 is the top of the base and vertex 1 the bottom, both on
        ' the left edge; vertex 2 is the apex pointing right. The bounds checks in mouseMove use
        ' these indices.
        leftTri.Vertices(0).X = screenLeftX
        leftTri.Vertices(0).Y = triCentreY + triHeightWorld / 2

        leftTri.Vertices(1).X = screenLeftX
        leftTri.Vertices(1).Y = triCentreY - triHeightWorld / 2

        leftTri.Vertices(2).X = screenLeftX + triHeightWorld * 0.866F
        leftTri.Vertices(2).Y = triCentreY

        ' Mirror image of the left handle, with the apex pointing left from the right edge.
        rightTri.Vertices(0).X = screenRightX
        rightTri.Vertices(0).Y = triCentreY + triHeightWorld / 2

        rightTri.Vertices(1).X = screenRightX
        rightTri.Vertices(1).Y = triCentreY - triHeightWorld / 2

        rightTri.Vertices(2).X = screenRightX - triHeightWorld * 0.866F
        rightTri.Vertices(2).Y = triCentreY

        ' The vertices were edited in place, so each entity is flagged for regeneration. This
        ' method does not call Regen itself.
        quad.RegenMode = Entities.regenType.RegenAndCompile
        leftTri.RegenMode = Entities.regenType.RegenAndCompile
        rightTri.RegenMode = Entities.regenType.RegenAndCompile
        ' Saved so a redraw, a drag or a wheel or pan adjustment can start from the current
        ' positions.
        lastFraction1 = fraction1
        lastFraction2 = fraction2
    End Sub
    ''' <summary>
    ''' A 2D test on X and Y only, using the triangle's current vertices.
    ''' </summary>
    Private Function pointInTriangle(ByVal aTri As Entities.Triangle, pt As Point3D) As Boolean
        With aTri
            pointInTriangle = Utility.PointInTriangle(pt.X, pt.Y, ' point to test (z ignored)
                                                      .Vertices(0).X, .Vertices(0).Y, ' apex one
                                                      .Vertices(1).X, .Vertices(1).Y, ' apex two
                                                      .Vertices(2).X, .Vertices(2).Y)  ' apex three
        End With
    End Function
    ''' <summary>
    ''' Uses opposite corners 0 and 2 as the rectangle, and counts any status other than Outside as
    ''' a hit.
    ''' </summary>
    Private Function pointInBox(ByVal aBox As Entities.Quad, pt As Point3D) As Boolean
        With aBox

            Dim testPoint As New Point2D(pt.X, pt.Y)
            Dim p1 As New Point2D(.Vertices(0).X, .Vertices(0).Y)
            Dim p2 As New Point2D(.Vertices(2).X, .Vertices(2).Y)
            Dim pointStatus As pointStatusType = Utility.PointInRectangle(testPoint, p1, p2)

            If pointStatus = pointStatusType.Outside Then
                pointInBox = False
            Else
                pointInBox = True
            End If
        End With

    End Function
    ''' <summary>
    ''' The triangles are tested before the quad because they overlap its edges, so a click on a
    ''' handle selects the handle. horMoveFrom is recorded even when nothing is hit.
    ''' </summary>
    Sub MouseDown(ByVal eyeShot As ViewportLayout, ByVal x As Integer, ByVal y As Integer)
        Dim tst As Point3D
        Dim ms As New Point(x, y)
        tst = New Point3D
        eyeShot.ScreenToWorld(ms, xyPlane, tst)

        horEntityIndex = -1
        If pointInTriangle(leftTri, tst) Then
            horEntityIndex = 1

        ElseIf pointInTriangle(rightTri, tst) Then
            horEntityIndex = 2

        ElseIf pointInBox(quad, tst) Then
            horEntityIndex = 3

        End If
        horMoveFrom = tst
    End Sub
    ''' <summary>
    ''' Returns True only when a move is applied; a rejected move returns False and leaves the ByRef
    ''' arguments unchanged.
    ''' </summary>
    Function mouseMove(ByVal eyeShot As ViewportLayout, ByVal x As Integer, ByVal y As Integer,
                       ByVal button As Integer,
                       ByRef screenLeftFract As Double, ByRef screenRightFract As Double) As Boolean
        mouseMove = False
        Try
            If (horEntityIndex <> -1) AndAlso button = System.Windows.Forms.MouseButtons.Left Then
                ' Ignores positions outside the viewport's pixel width.
                If (x > 0) AndAlso (x < eyeShot.Width) Then
                    Dim tst As Point3D
                    Dim ms As New Point(x, y)
                    eyeShot.ScreenToWorld(ms, xyPlane, tst)
                    ' eliminate possibility of small changes in y (if triangle height is small compared to screen). 
                    tst.Y = horMoveFrom.Y
                    Dim delta As Vector3D = Vector3D.Subtract(tst, horMoveFrom)
                    ' Rejects any move that would push a handle's base onto or past the viewport
                    ' edge, or its apex onto or past the other apex. Exit Try leaves the function
                    ' returning False. For example, a left base at -9 with bottomLeft.X = -10 and
                    ' delta -1.5 gives -10.5, which is rejected.
                    Select Case horEntityIndex
                        Case 1
                            If leftTri.Vertices(1).X + delta.X <= bottomLeft.X Then Exit Try
                            If leftTri.Vertices(2).X + delta.X >= rightTri.Vertices(2).X Then Exit Try
                        Case 2
                            If rightTri.Vertices(1).X + delta.X >= topRight.X Then Exit Try
                            If rightTri.Vertices(2).X + delta.X <= leftTri.Vertices(2).X Then Exit Try
                        ' The whole bar is checked only against the viewport edges, because its
                        ' width does not change.
                        Case 3
                            If quad.Vertices(0).X + delta.X <= bottomLeft.X Then Exit Try
                            If quad.Vertices(1).X + delta.X >= topRight.X Then Exit Try
                    End Select
                    ' Dragging a handle moves that side of the quad to the handle's base X while
                    ' the other side stays put, so the bar resizes. Dragging the quad moves all
                    ' three pieces together.
                    Select Case horEntityIndex
                        Case 1
                            leftTri.Translate(delta)
                            quad.Vertices(0).X = leftTri.Vertices(1).X
                            quad.Vertices(3).X = leftTri.Vertices(0).X


                        Case 2
                            rightTri.Translate(delta)
                            quad.Vertices(1).X = rightTri.Vertices(1).X
                            quad.Vertices(2).X = rightTri.Vertices(0).X

                        Case 3
                            quad.Translate(delta)
                            leftTri.Translate(delta)
                            rightTri.Translate(delta)

                    End Select

                    'triangles and quad have same z so individual quad changes won't affect range limits
                    quad.RegenMode = Entities.regenType.RegenAndCompile
                    leftTri.RegenMode = Entities.regenType.RegenAndCompile
                    rightTri.RegenMode = Entities.regenType.RegenAndCompile
                    ' Regen rebuilds the flagged entities, and Invalidate repaints the viewport.
                    eyeShot.Entities.Regen()
                    eyeShot.Invalidate()
                    horMoveFrom = tst
                    ' This is the inverse of the mapping in drawBar, worked out from the quad's
                    ' bottom corners.
                    lastFraction1 = (quad.Vertices(0).X - bottomLeft.X) / (topRight.X - bottomLeft.X)
                    lastFraction2 = (quad.Vertices(1).X - bottomLeft.X) / (topRight.X - bottomLeft.X)
                    mouseMove = True
                    screenLeftFract = lastFraction1
                    screenRightFract = lastFraction2
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Removes every entity and adds a line from (0,0) to (100,10) on layer 0. ZoomFit then fits
    ''' the view to that line alone, and the line is hidden afterwards.
    ''' </summary>
    Public Sub initialise(ByVal eyeShot As ViewportLayout)
        eyeShot.Entities.Clear()
        Dim line2 As New devDept.Eyeshot.Entities.Line(0.0, 0.0, 100.0, 10.0)
        eyeShot.Entities.Add(line2, 0)
        eyeShot.ZoomFit()
        line2.Visible = False
    End Sub
    Public Function adjustFractionsWithMouseWheel(ByVal eyeShot As ViewportLayout, ByVal adjustment As Double,
                                                  ByRef screenLeftFractX As Double,
                                                  ByRef screenRightFractX As Double) As Boolean
        'uses the mouse wheel on eyeshot to zoom in or out of bowman x axis field extents.
        adjustFractionsWithMouseWheel = False
        ' A positive adjustment widens both sides and a negative one narrows them. A result at or
        ' below 1.72 × triHeightPixels ÷ width is rejected, which is about two apex lengths. For
        ' example, 35 px on a 700 px wide viewport gives a limit of 0.086, so fractions of 0.4 and
        ' 0.5 with an adjustment of -0.01 give 0.08 and are rejected.
        If (lastFraction2 + adjustment - (lastFraction1 - adjustment) <= CDbl(1.72F * triHeightPixels) / eyeShot.Width) Then
            Exit Function
        Else
            lastFraction1 = lastFraction1 - adjustment
            lastFraction2 = lastFraction2 + adjustment
            adjustFractionsWithMouseWheel = True
            ' Clamping comes after widening, so one side can stop at an edge while the other keeps
            ' growing.
            If (lastFraction1 < 0) Then lastFraction1 = 0
            If (lastFraction2 > 1) Then lastFraction2 = 1
            screenLeftFractX = lastFraction1
            screenRightFractX = lastFraction2
        End If

    End Function
    Public Function adjustFractionsWithPan(ByVal adjustment As Double,
                               ByRef screenLeftFractX As Double,
                               ByRef screenRightFractX As Double) As Boolean
        ' pan left of right using chart-o-matic panel.
        adjustFractionsWithPan = False
        ' The whole shift is rejected if either edge would leave the 0 to 1 range. There is no
        ' clamping, so the width never changes.
        If lastFraction1 + adjustment < 0 Then Exit Function
        If lastFraction2 + adjustment > 1 Then Exit Function
        lastFraction1 = lastFraction1 + adjustment
        lastFraction2 = lastFraction2 + adjustment
        adjustFractionsWithPan = True
        screenLeftFractX = lastFraction1
        screenRightFractX = lastFraction2

    End Function
    ''' <summary>
    ''' Moves only the quad's left side and the left handle to lastFraction1, using the corners from
    ''' the last drawBar. It does not call Regen.
    ''' </summary>
    Public Sub upDateLeftPosition(ByVal eyeShot As ViewportLayout)
        ' called when bowman left and right boundaries are changed by mouse wheel.
        ' adjusts the position of the horizontal bar
        Dim triHeightWorld, triCentreY As Double
        triHeightWorld = (triHeightPixels / eyeShot.Height) * (topRight.Y - bottomLeft.Y)     'a useful figure

        triCentreY = (topRight.Y + bottomLeft.Y) / 2
        Dim screenLeftX As Double = bottomLeft.X + (topRight.X - bottomLeft.X) * (lastFraction1)

        quad.Vertices(0).X = screenLeftX
        quad.Vertices(0).Y = bottomLeft.Y

        quad.Vertices(3).X = screenLeftX
        quad.Vertices(3).Y = topRight.Y

        triHeightWorld = (triHeightPixels / eyeShot.Height) * (topRight.Y - bottomLeft.Y)     'a useful figure

        triCentreY = (topRight.Y + bottomLeft.Y) / 2

        leftTri.Vertices(0).X = screenLeftX
        leftTri.Vertices(0).Y = triCentreY + triHeightWorld / 2

        leftTri.Vertices(1).X = screenLeftX
        leftTri.Vertices(1).Y = triCentreY - triHeightWorld / 2

        leftTri.Vertices(2).X = screenLeftX + triHeightWorld * 0.866F
        leftTri.Vertices(2).Y = triCentreY

        quad.RegenMode = Entities.regenType.RegenAndCompile
        leftTri.RegenMode = Entities.regenType.RegenAndCompile
        rightTri.RegenMode = Entities.regenType.RegenAndCompile

    End Sub
    ''' <summary>
    ''' Moves only the quad's right side and the right handle to lastFraction2, using the corners
    ''' from the last drawBar. It does not call Regen.
    ''' </summary>
    Public Sub updateRightPosition(ByVal eyeShot As ViewportLayout)
        ' called when bowman left and right boundaries are changed by mouse wheel.
        ' adjusts the position of the horizontal bar
        Dim triHeightWorld, triCentreY As Double
        triHeightWorld = (triHeightPixels / eyeShot.Height) * (topRight.Y - bottomLeft.Y)     'a useful figure

        triCentreY = (topRight.Y + bottomLeft.Y) / 2
        Dim screenRightX As Double = bottomLeft.X + (topRight.X - bottomLeft.X) * (lastFraction2)

        quad.Vertices(1).X = screenRightX
        quad.Vertices(1).Y = bottomLeft.Y


        quad.Vertices(2).X = screenRightX
        quad.Vertices(2).Y = topRight.Y


        triHeightWorld = (triHeightPixels / eyeShot.Height) * (topRight.Y - bottomLeft.Y)     'a useful figure

        triCentreY = (topRight.Y + bottomLeft.Y) / 2


        rightTri.Vertices(0).X = screenRightX
        rightTri.Vertices(0).Y = triCentreY + triHeightWorld / 2

        rightTri.Vertices(1).X = screenRightX
        rightTri.Vertices(1).Y = triCentreY - triHeightWorld / 2

        rightTri.Vertices(2).X = screenRightX - triHeightWorld * 0.866F
        rightTri.Vertices(2).Y = triCentreY

        quad.RegenMode = Entities.regenType.RegenAndCompile
        leftTri.RegenMode = Entities.regenType.RegenAndCompile
        rightTri.RegenMode = Entities.regenType.RegenAndCompile
    End Sub
    ''' <summary>
    ''' Stores the fractions only; the entities do not move until drawBar or an update method runs.
    ''' </summary>
    Sub setFractionPosition(ByVal leftFract As Double, ByVal rightFract As Double)
        'called when standalone panel handles left / right adjustments.
        lastFraction1 = leftFract
        lastFraction2 = rightFract

    End Sub
    ''' <summary>
    ''' Removes all other entities and re-adds the three existing bar entities unchanged, so drawBar
    ''' must have built them first.
    ''' </summary>
    Sub clearData(ByVal eyeShot As ViewportLayout)
        ' called when table on pond p/select form is clicked to clear the display
        eyeShot.Entities.Clear()
        eyeShot.Entities.Add(Me.quad, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.LightSlateGray)
        eyeShot.Entities.Add(Me.leftTri, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.Red)
        eyeShot.Entities.Add(Me.rightTri, clsEyeshotLayersV6.entityLayers.horizontalBar, Color.Red)
    End Sub

End Class

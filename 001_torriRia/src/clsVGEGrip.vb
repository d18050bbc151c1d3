' Shows and drags a small square handle over the nearest intersection point of a clsNewVertical in
' the profile view. mouseClick picks the point, reads its chainage and level, and draws the
' handle. mouseDown selects the handle under the cursor, mouseMove moves it, and cleanUp removes
' it from the viewport. While disabled is true, these methods return at once. grips is created
' only by mouseClick and cleanUp, so drawGrips, mouseDown and mouseMove need one of those to have
' run first.
Imports System.Collections.Generic
Imports System.Drawing
Imports Eyeshot = devDept.Eyeshot.Entities

Public Class clsVGEGrip
    Public active As Boolean
    Private gripIP As Integer
    Private IPChain As Double
    Private IPLevel As Double
    Private length As Double
    Private g1 As Double
    Private g2 As Double
    Private grips As List(Of Eyeshot.Quad)
    Public eyeshot As subEyeShot.myViewPort
    Public eyeSHWR As clsEyeShotWrapper
    Public gripEditPosition As Integer
    Public xSize As Double
    Public ySize As Double
    Private disabled As Boolean = True

    Public Sub mouseClick(x As Double, y As Double, vc As clsNewVertical)
        If disabled Then Exit Sub

        Dim gripIPTemp As Integer
        Dim dontuse As Boolean

        ' When FindNearest sets dontuse, the click is dropped before any state changes.
        vc.FindNearest(x, gripIP, gripIPTemp, dontuse)
        If dontuse Then Exit Sub

        active = True
        grips = New List(Of Eyeshot.Quad)
        xSize = 2.0#
        ySize = 2.0#

        vc.GetIP(gripIP, IPChain, IPLevel, length, gripIPTemp, g1, g2)
        ' The handle is drawn 5 world units to the right of the point's chainage.
        IPChain = IPChain + 5
        drawGrips()
        ' A value of -1 means nothing is being dragged until mouseDown finds a handle under the
        ' cursor.
        gripEditPosition = -1
    End Sub

    Public Sub drawGrips()
        If disabled Then Exit Sub

        Dim e0 As Eyeshot.Quad
        e0 = makeQuadIP(IPChain, IPLevel)    'regenerate this
        eyeshot.Entities.Add(e0, 0, Color.Azure)
        grips.Add(e0)

        eyeshot.Entities.Regen()
        eyeshot.Invalidate()
    End Sub
    ''' <summary>
    ''' Builds the square's corners in world units, using xSize and ySize as half-widths, then
    ''' converts each corner to screen coordinates; z stays 0. For x 100, y 50 and size 2, the
    ''' corners are (98,48), (98,52), (102,52), (102,48) before conversion. mouseDown relies on this
    ''' order, reading vertices 0 and 2 as the left and right edges.
    ''' </summary>
    Public Function makeQuadIP(x As Double, y As Double) As Eyeshot.Quad
        Dim x1 As Double = x - xSize
        Dim y1 As Double = y - ySize
        Dim z1 As Double

        Dim x2 As Double = x - xSize
        Dim y2 As Double = y + ySize
        Dim z2 As Double

        Dim x3 As Double = x + xSize
        Dim y3 As Double = y + ySize
        Dim z3 As Double

        Dim x4 As Double = x + xSize
        Dim y4 As Double = y - ySize
        Dim z4 As Double

        x1 = eyeSHWR.world2ScreenX(x1)
        x2 = eyeSHWR.world2ScreenX(x2)
        x3 = eyeSHWR.world2ScreenX(x3)
        x4 = eyeSHWR.world2ScreenX(x4)

        y1 = eyeSHWR.world2ScreenY(y1)
        y2 = eyeSHWR.world2ScreenY(y2)
        y3 = eyeSHWR.world2ScreenY(y3)
        y4 = eyeSHWR.world2ScreenY(y4)

        Dim quad As New Eyeshot.Quad(x1, y1, z1, x2, y2, z2, x3, y3, z3, x4, y4, z4)
        Return quad

    End Function

    ''' <summary>
    ''' Moves the existing quad's vertices in place and marks it for recompile only, so the next
    ''' Regen shows the new position without creating a new entity.
    ''' </summary>
    Private Function redrawQuadIP(x As Double, y As Double, q As Eyeshot.Quad)
        Dim x1 As Double = x - xSize
        Dim y1 As Double = y - ySize

        Dim x2 As Double = x - xSize
        Dim y2 As Double = y + ySize

        Dim x3 As Double = x + xSize
        Dim y3 As Double = y + ySize

        Dim x4 As Double = x + xSize
        Dim y4 As Double = y - ySize

        x1 = eyeSHWR.world2ScreenX(x1)
        x2 = eyeSHWR.world2ScreenX(x2)
        x3 = eyeSHWR.world2ScreenX(x3)
        x4 = eyeSHWR.world2ScreenX(x4)

        y1 = eyeSHWR.world2ScreenY(y1)
        y2 = eyeSHWR.world2ScreenY(y2)
        y3 = eyeSHWR.world2ScreenY(y3)
        y4 = eyeSHWR.world2ScreenY(y4)

        q.Vertices(0).X = x1
        q.Vertices(0).Y = y1
        q.Vertices(1).X = x2
        q.Vertices(1).Y = y2
        q.Vertices(2).X = x3
        q.Vertices(2).Y = y3
        q.Vertices(3).X = x4
        q.Vertices(3).Y = y4

        q.RegenMode = devDept.Eyeshot.Entities.regenType.CompileOnly


    End Function


    Public Sub mouseDown(chain As Double)
        If disabled Then Exit Sub

        Dim quad As Eyeshot.Quad
        Dim i As Integer = -1

        ' The chainage is converted to screen x because the quad vertices are stored in screen
        ' coordinates.
        chain = eyeSHWR.world2ScreenX(chain)

        For Each quad In grips
            i = i + 1
            If inBetweenWithTolerance(chain, quad.Vertices(0).X, quad.Vertices(2).X, 0.001) Then
                gripEditPosition = i
                Exit Sub
            End If
        Next
    End Sub


    Public Sub mouseMove(chain As Double, level As Double)
        If disabled Then Exit Sub

        If gripEditPosition < 0 Then Exit Sub
        Select Case gripEditPosition
            ' Only one handle is drawn, so only index 0 moves anything.
            Case 0
                redrawQuadIP(chain, level, grips.Item(0))
            Case 1
            Case 2
            Case 3
            Case 4
        End Select

        eyeshot.Entities.Regen()
        eyeshot.Invalidate()

    End Sub

    Public Sub cleanUp()
        If disabled Then Exit Sub

        For Each quad In grips
            eyeshot.Entities.Remove(quad)
        Next

        grips = New List(Of Eyeshot.Quad)
    End Sub


End Class

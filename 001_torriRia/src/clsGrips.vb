' Two drawable items share one redraw scheme. Each keeps its source points in data units and draws
' them into the viewport through clsVGEScaling. Afterwards it moves and rescales the entity it
' already drew instead of rebuilding it. clsGrips shows a single point as a small magenta triangle
' tagged with its point ID, and clsTestData draws a fixed seven-point path across the control's
' extents. draw must run first because it creates the entity and records insertPoint and
' lastScale; after a view change, computeTranslationAndScaling turns the new scaling into a shift
' and scale ratios, which translate then applies.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports subEyeShotv6
Imports subEyeShot
Imports devDept.Eyeshot.Translators
''' <summary>
''' Holds one grip's state: its data point, the triangle once drawn, the control-space position and
''' scaling recorded at the last update, and the point ID used to tag the entity.
''' </summary>
Public Class clsGripHolder
    Public dataToDraw As List(Of clsXYPoint)
    Public triangle As Triangle
    Public insertPoint As Point3D
    ''' <summary>
    ''' Scaling recorded at the last draw or update; computeTranslationAndScaling divides the new
    ''' scaling by it, so draw must have set it before that call.
    ''' </summary>
    Public lastScale As New clsXYPoint
    Public pointID As Integer
    Public entityID As Integer
    Public Sub New()
        dataToDraw = New List(Of clsXYPoint)
    End Sub


End Class
Public Class clsGrips
    Implements IDrawVGE
    Public grips As New clsGripHolder

    ''' <summary>
    ''' Only the first data point is used; createdata stores exactly one, and an empty list makes
    ''' thePoints(0) fail. The triangle is built in control units: with the grip at (100, 50) the
    ''' vertices are (100, 50), (110, 50) and (105, 55), so its size on screen stays the same
    ''' whatever the scaling.
    ''' </summary>
    Public Sub draw(picVertPlot As myViewPort, scaling As clsVGEScaling) Implements IDrawVGE.draw
        Dim thePoints As New List(Of Point3D)
        For Each pt In grips.dataToDraw
            thePoints.Add(scaling.scaleToControl(pt))
        Next
        Dim pts As New List(Of Point3D)
        pts.Add(thePoints(0))
        pts.Add(New Point3D(thePoints(0).X + 10, thePoints(0).Y, 0))
        pts.Add(New Point3D(thePoints(0).X + 5, thePoints(0).Y + 5, 0))
        ' The entity is added once and then edited in place, so repeated draws do not stack
        ' triangles; EntityData becomes G plus the point ID, for example G7 for pointID 7.
        If grips.triangle Is Nothing Then
            grips.triangle = New Triangle(pts(0), pts(1), pts(2))
            picVertPlot.Entities.Add(grips.triangle, 0, Color.Magenta)
            grips.triangle.EntityData = "G" & grips.pointID
        Else
            grips.triangle.Vertices = pts.ToArray
        End If
        grips.insertPoint = thePoints(0)
        grips.lastScale.x = scaling.xscaling
        grips.lastScale.y = scaling.yscaling
    End Sub
    ''' <summary>
    ''' With computeXmaxMin set, every point widens both bounds. Otherwise the x range is held fixed
    ''' and only points that inRange accepts inside it widen the y bounds, so a grip outside the
    ''' visible x span does not affect vertical fitting.
    ''' </summary>
    Public Sub maxMin(minpt As clsXYPoint, maxpt As clsXYPoint, computeXmaxMin As Boolean) Implements IDrawVGE.maxMin
        If computeXmaxMin = True Then
            For Each s In grips.dataToDraw
                minpt.x = Math.Min(minpt.x, s.x)
                minpt.y = Math.Min(minpt.y, s.y)
                maxpt.x = Math.Max(maxpt.x, s.x)
                maxpt.y = Math.Max(maxpt.y, s.y)
            Next
        Else
            For i = 0 To grips.dataToDraw.Count - 1
                If inRange(grips.dataToDraw(i).x, minpt.x, maxpt.x) = True Then
                    minpt.y = Math.Min(minpt.y, grips.dataToDraw(i).y)
                    maxpt.y = Math.Max(maxpt.y, grips.dataToDraw(i).y)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Replaces any earlier point with a copy of pt, so later changes to the caller's object do not
    ''' move the grip.
    ''' </summary>
    Public Sub createdata(pt As clsXYPoint, dpointID As Integer)
        grips.pointID = dpointID
        grips.dataToDraw.Clear()
        Dim s As New clsXYPoint
        s.x = pt.x
        s.y = pt.y
        grips.dataToDraw.Add(s)
    End Sub

    ''' <summary>
    ''' Expects control-space offsets and scale ratios from computeTranslationAndScaling, and a
    ''' triangle already created by draw. Offsets under 0.0001 on both axes skip the move. A ratio
    ''' of 0.0001 or less is treated as 1, so a zero or negative factor never collapses or flips the
    ''' shape; if both ratios then lie within 0.0001 of 1, no scaling is done.
    ''' </summary>
    Public Sub translate(x As Double, y As Double, sx As Double, sy As Double) Implements IDrawVGE.translate
        If Math.Abs(x) > 0.0001 Or Math.Abs(y) > 0.0001 Then
            Dim pt1 As New Point3D(x, y, 0)
            Dim pt2 As New Point3D(0, 0, 0)
            Dim trans As Vector3D
            trans = Vector3D.Subtract(pt1, pt2)
            grips.triangle.Translate(trans)
        End If
        If sx <= 0.0001 Then
            sx = 1
        End If
        If sy <= 0.0001 Then
            sy = 1
        End If
        If Math.Abs(sx - 1) < 0.0001 And Math.Abs(sy - 1) < 0.0001 Then Exit Sub

        ' Scales about insertPoint, the grip position at the last draw or computeTranslationAndScaling.
        grips.triangle.Scale(grips.insertPoint, sx, sy, 1)
    End Sub

    ''' <summary>
    ''' Reports how far the grip moved and how much the scaling changed since the last update, then
    ''' stores the new values so the next call is relative to this one. Example: insertPoint (100,
    ''' 50), new position (120, 40), xscaling 2 before and 3 now gives transx 20, transy -10 and sx
    ''' 1.5.
    ''' </summary>
    Public Sub computeTranslationAndScaling(scaling As clsVGEScaling, ByRef transx As Double, ByRef transy As Double, ByRef sx As Double, ByRef sy As Double) Implements IDrawVGE.computeTranslationAndScaling
        Dim current As Point3D

        current = scaling.scaleToControl(grips.dataToDraw(0))

        transx = current.X - grips.insertPoint.X
        transy = current.Y - grips.insertPoint.Y
        grips.insertPoint = current
        sx = scaling.xscaling / grips.lastScale.x
        sy = scaling.yscaling / grips.lastScale.y
        grips.lastScale.x = scaling.xscaling
        grips.lastScale.y = scaling.yscaling

    End Sub

    Public ReadOnly Property identifier As clsIDStuff Implements IDrawVGE.identifier
        Get
        End Get
    End Property
End Class
''' <summary>
''' Draws a fixed path over the control's extents using the same update scheme as clsGrips, but with
''' a polyline whose vertices all follow the data.
''' </summary>
Public Class clsTestData
    Implements IDrawVGE
    Private dataToDraw As List(Of clsXYPoint)
    Private linear As clsMyLinearPath
    Private insertPoint As Point3D
    Private lastScale As New clsXYPoint
    Public Sub draw(picVertPlot As myViewPort, scaling As clsVGEScaling) Implements IDrawVGE.draw
        Dim thePoints As New List(Of Point3D)
        For Each pt In dataToDraw
            thePoints.Add(scaling.scaleToControl(pt))
        Next
        If linear Is Nothing Then
            Dim m1 As New LinearPath(thePoints.ToArray)
            linear = New clsMyLinearPath(m1)
            picVertPlot.Entities.Add(linear, 0, Color.Magenta)
        Else
            linear.Vertices = thePoints.ToArray
        End If
        ' insertPoint is the first vertex in control units, the anchor from which
        ' computeTranslationAndScaling measures movement.
        insertPoint = thePoints(0)
        lastScale.x = scaling.xscaling
        lastScale.y = scaling.yscaling
    End Sub
    Public Sub maxMin(minpt As clsXYPoint, maxpt As clsXYPoint, computeXmaxMin As Boolean) Implements IDrawVGE.maxMin
        Dim y As Double
        If computeXmaxMin = True Then
            For Each s In dataToDraw
                minpt.x = Math.Min(minpt.x, s.x)
                minpt.y = Math.Min(minpt.y, s.y)
                maxpt.x = Math.Max(maxpt.x, s.x)
                maxpt.y = Math.Max(maxpt.y, s.y)
            Next
        Else
            ' Here the path is treated as segments between consecutive points, and a list with
            ' fewer than two points adds nothing. A segment wholly inside the x range adds both
            ' end y values. Otherwise each in-range end adds its own y, and the line is sampled at
            ' minpt.x if that lies in the segment's x span, else at maxpt.x.
            For i = 0 To dataToDraw.Count - 2
                If inRange(dataToDraw(i).x, minpt.x, maxpt.x) = True AndAlso inRange(dataToDraw(i + 1).x, minpt.x, maxpt.x) = True Then
                    minpt.y = Math.Min(minpt.y, dataToDraw(i).y)
                    maxpt.y = Math.Max(maxpt.y, dataToDraw(i).y)
                    minpt.y = Math.Min(minpt.y, dataToDraw(i + 1).y)
                    maxpt.y = Math.Max(maxpt.y, dataToDraw(i + 1).y)
                Else
                    ' An end inside the x range adds its own y.
                    If inRange(dataToDraw(i).x, minpt.x, maxpt.x) = True Then
                        minpt.y = Math.Min(minpt.y, dataToDraw(i).y)
                        maxpt.y = Math.Max(maxpt.y, dataToDraw(i).y)
                    End If
                    If inRange(dataToDraw(i + 1).x, minpt.x, maxpt.x) = True Then
                        minpt.y = Math.Min(minpt.y, dataToDraw(i + 1).y)
                        maxpt.y = Math.Max(maxpt.y, dataToDraw(i + 1).y)
                    End If
                    ' Example: segment (0, 0) to (10, 10) with x range 2 to 20 adds 10 from its
                    ' right end, then the value interpolate returns at x = 2; maxpt.x is not tried
                    ' because minpt.x already matched.
                    If inRange(minpt.x, dataToDraw(i).x, dataToDraw(i + 1).x) = True Then
                        'interpolate for minx
                        y = interpolate(dataToDraw(i), dataToDraw(i + 1), minpt.x)
                        minpt.y = Math.Min(minpt.y, y)
                        maxpt.y = Math.Max(maxpt.y, y)
                    Else
                        If inRange(maxpt.x, dataToDraw(i).x, dataToDraw(i + 1).x) = True Then
                            y = interpolate(dataToDraw(i), dataToDraw(i + 1), maxpt.x)
                            minpt.y = Math.Min(minpt.y, y)
                            maxpt.y = Math.Max(maxpt.y, y)
                        End If
                    End If
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' The list is cleared first so repeated calls do not grow the path. The first four points
    ''' (bottom-left, top-middle, bottom-right, bottom-left again) trace a closed triangle. The path
    ''' then runs to the top edge 0.01 in from the left, along it to 0.01 in from the right, and on
    ''' to the top-right corner.
    ''' </summary>
    Public Sub createdata(scaling As clsVGEScaling)
        dataToDraw.Clear()
        Dim s As New clsXYPoint
        s.x = scaling.control.xmin
        s.y = scaling.control.ymin
        dataToDraw.Add(s)

        s = New clsXYPoint
        s.x = (scaling.control.xmin + scaling.control.xmax) / 2
        s.y = scaling.control.ymax
        dataToDraw.Add(s)

        s = New clsXYPoint
        s.x = scaling.control.xmax
        s.y = scaling.control.ymin
        dataToDraw.Add(s)

        s = New clsXYPoint
        s.x = scaling.control.xmin
        s.y = scaling.control.ymin
        dataToDraw.Add(s)

        s = New clsXYPoint
        s.x = scaling.control.xmin + 0.01
        s.y = scaling.control.ymax
        dataToDraw.Add(s)

        s = New clsXYPoint
        s.x = scaling.control.xmax - 0.01
        s.y = scaling.control.ymax
        dataToDraw.Add(s)

        s = New clsXYPoint
        s.x = scaling.control.xmax
        s.y = scaling.control.ymax
        dataToDraw.Add(s)
    End Sub

    ''' <summary>
    ''' Same rules as clsGrips.translate, applied to the polyline, which draw must have created
    ''' first.
    ''' </summary>
    Public Sub translate(x As Double, y As Double, sx As Double, sy As Double) Implements IDrawVGE.translate
        If Math.Abs(x) > 0.0001 Or Math.Abs(y) > 0.0001 Then
            Dim pt1 As New Point3D(x, y, 0)
            Dim pt2 As New Point3D(0, 0, 0)
            Dim trans As Vector3D
            trans = Vector3D.Subtract(pt1, pt2)
            linear.Translate(trans)
        End If
        If sx <= 0.0001 Then
            sx = 1
        End If
        If sy <= 0.0001 Then
            sy = 1
        End If
        If Math.Abs(sx - 1) < 0.0001 And Math.Abs(sy - 1) < 0.0001 Then Exit Sub

        ' Scales about insertPoint, the first vertex at the last draw or computeTranslationAndScaling.
        linear.Scale(insertPoint, sx, sy, 1)
    End Sub

    Public Sub New()
        dataToDraw = New List(Of clsXYPoint)
    End Sub

    ''' <summary>
    ''' Same bookkeeping as in clsGrips, anchored on the first path point.
    ''' </summary>
    Public Sub computeTranslationAndScaling(scaling As clsVGEScaling, ByRef transx As Double, ByRef transy As Double, ByRef sx As Double, ByRef sy As Double) Implements IDrawVGE.computeTranslationAndScaling
        Dim current As Point3D

        current = scaling.scaleToControl(dataToDraw(0))

        transx = current.X - insertPoint.X
        transy = current.Y - insertPoint.Y
        insertPoint = current
        sx = scaling.xscaling / lastScale.x
        sy = scaling.yscaling / lastScale.y
        lastScale.x = scaling.xscaling
        lastScale.y = scaling.yscaling

    End Sub

    Public ReadOnly Property identifier As clsIDStuff Implements IDrawVGE.identifier
        Get
        End Get
    End Property
End Class

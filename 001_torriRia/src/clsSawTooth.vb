Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports subEyeShot
''' <summary>
''' Zig-zag polyline drawn into an Eyeshot viewport. Points are kept in data units and one path
''' entity is reused across redraws.
''' </summary>
Public Class clsSawTooth
    Implements IDrawVGE

    Private lastScale As clsXYPoint = New clsXYPoint
    Public dataToDraw As List(Of clsXYPoint) = New List(Of clsXYPoint)
    Public linear As clsMyLinearPath
    Public insertPoint As devDept.Geometry.Point3D

#Region "draw routines"
    ''' <summary>
    ''' The first call creates the path and adds it to the viewport in yellow. Later calls only
    ''' replace its vertices. The scaling used is remembered so computeTranslationAndScaling can
    ''' work out ratios.
    ''' </summary>
    Public Sub draw(ByVal picVertPlot As subEyeShot.myViewPort, ByVal scaling As clsVGEScaling) Implements IDrawVGE.draw
        Dim vertices As List(Of devDept.Geometry.Point3D) = New List(Of devDept.Geometry.Point3D)
        Dim center As devDept.Geometry.Point3D
        For Each onePoint As clsXYPoint In dataToDraw
            center = scaling.scaleToControl(onePoint)
            vertices.Add(center)
        Next
        If linear Is Nothing Then
            Dim poln As LinearPath = New LinearPath(vertices.ToArray)
            linear = New clsMyLinearPath(poln)
            picVertPlot.Entities.Add(linear, 0, Drawing.Color.Yellow)
        Else
            linear.Vertices = vertices.ToArray
        End If
        ' An empty dataToDraw fails here. The first scaled vertex is the anchor used when scaling
        ' in translate.
        insertPoint = vertices(0)

        lastScale.x = scaling.xscaling
        lastScale.y = scaling.yscaling
    End Sub
    ''' <summary>
    ''' Needs draw to have run first so that linear exists, and pointID must be a valid index in
    ''' both the data list and the vertices.
    ''' </summary>
    Public Sub amendPoint(ByVal scaling As clsVGEScaling, ByVal newVal As devDept.Geometry.Point3D, ByVal pointID As Integer)
        dataToDraw(pointID).x = newVal.X
        dataToDraw(pointID).y = newVal.Y
        Dim newpt As devDept.Geometry.Point3D = scaling.scaleToControl(dataToDraw(pointID))
        Dim vert() = linear.Vertices
        vert(pointID) = newpt
        ' The edited array is assigned back through the property so the entity receives the
        ' change.
        linear.Vertices = vert
    End Sub
    'NU NU store the last translation and scaling here
    Public Sub computeTranslationAndScaling(ByVal scaling As clsVGEScaling, ByRef transx As Double, ByRef transy As Double, ByRef sx As Double, ByRef sy As Double) Implements IDrawVGE.computeTranslationAndScaling
        ' Translation is where the first data point now lands minus where it was last drawn. Scale
        ' is the new factor over the previous one, e.g. previous xscaling 2 and current 3 give sx
        ' 1.5. The current factors are then stored, so a second call with the same scaling gives
        ' 1. insertPoint moves to the new position, so translate scales about it.
        Dim center1 As devDept.Geometry.Point3D = scaling.scaleToControl(dataToDraw(0))

        transx = center1.X - insertPoint.X
        transy = center1.Y - insertPoint.Y
        insertPoint = center1
        sx = scaling.xscaling / lastScale.x
        sy = scaling.yscaling / lastScale.y

        'now store as previous scaling and translation
        lastScale.x = scaling.xscaling
        lastScale.y = scaling.yscaling
    End Sub
#End Region
    ''' <summary>
    ''' x and y are a displacement applied as given. It is skipped when both are within 0.0001 of
    ''' zero. Scaling is about insertPoint.
    ''' </summary>
    Public Sub translate(ByVal x As Double, ByVal y As Double, ByVal sx As Double, ByVal sy As Double) Implements IDrawVGE.translate
        'note that the translation vector is not relative to the current origin
        'so, if it currently has an origin of 5,5 then a translation to 5, 5 leaves it unchanged
        If Math.Abs(x) > 0.0001 Or Math.Abs(y) > 0.0001 Then
            Dim vect2 As New devDept.Geometry.Point3D(x, y, 0) 'this is the final position
            ' With the origin as start, dirv equals (x, y).
            Dim vect1 As New devDept.Geometry.Point3D(0, 0, 0) 'this is where it was inserted from
            Dim dirv As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Subtract(vect2, vect1)
            'now translate
            Me.linear.Translate(dirv)
        End If

        ' Zero or negative factors are treated as 1, so the path is never collapsed or mirrored.
        If sx <= 0.0001 Then
            sx = 1
        End If
        If sy <= 0.0001 Then
            sy = 1
        End If

        ' Scaling is skipped when both factors are effectively 1.
        If Math.Abs(sx - 1) < 0.0001 And Math.Abs(sy - 1) < 0.0001 Then
        Else
            linear.Scale(insertPoint, sx, sy, 1)
        End If
    End Sub
    ''' <summary>
    ''' When computeXmaxMin is true, the bounds grow to take in every point. Otherwise the x window
    ''' is fixed and only y is widened.
    ''' </summary>
    Public Sub maxMin(minpt As clsXYPoint, maxpt As clsXYPoint, computeXmaxMin As Boolean) Implements IDrawVGE.maxMin
        Dim thisy As Double
        If computeXmaxMin Then
            For Each onePoint In Me.dataToDraw
                minpt.x = Math.Min(minpt.x, onePoint.x)
                minpt.y = Math.Min(minpt.y, onePoint.y)
                maxpt.x = Math.Max(maxpt.x, onePoint.x)
                maxpt.y = Math.Max(maxpt.y, onePoint.y)
            Next
        Else
            'maxima are set
            For oneSeg As Integer = 0 To Me.dataToDraw.Count - 2
                ' Fewer than two points leaves the bounds untouched. A segment lying inside the
                ' window contributes both end heights.
                If inRange(Me.dataToDraw(oneSeg).x, minpt.x, maxpt.x) Then
                    If inRange(Me.dataToDraw(oneSeg + 1).x, minpt.x, maxpt.x) Then
                        'x1 and x2  both within range so store both as min and max points
                        minpt.y = Math.Min(minpt.y, Me.dataToDraw(oneSeg).y)
                        maxpt.y = Math.Max(maxpt.y, Me.dataToDraw(oneSeg).y)
                        minpt.y = Math.Min(minpt.y, Me.dataToDraw(oneSeg + 1).y)
                        maxpt.y = Math.Max(maxpt.y, Me.dataToDraw(oneSeg + 1).y)
                        Continue For
                    End If
                End If
                If inRange(Me.dataToDraw(oneSeg).x, minpt.x, maxpt.x) Then
                    minpt.y = Math.Min(minpt.y, Me.dataToDraw(oneSeg).y)
                    maxpt.y = Math.Max(maxpt.y, Me.dataToDraw(oneSeg).y)
                End If
                If inRange(Me.dataToDraw(oneSeg + 1).x, minpt.x, maxpt.x) Then
                    minpt.y = Math.Min(minpt.y, Me.dataToDraw(oneSeg + 1).y)
                    maxpt.y = Math.Max(maxpt.y, Me.dataToDraw(oneSeg + 1).y)
                End If
                ' A segment crossing a window edge contributes the interpolated height at that
                ' edge. When one segment spans both edges, only the minimum-x crossing is used.
                If inRange(minpt.x, Me.dataToDraw(oneSeg).x, Me.dataToDraw(oneSeg + 1).x) Then
                    'must find intersection with minimum 
                    thisy = interpolate(Me.dataToDraw(oneSeg), Me.dataToDraw(oneSeg + 1), minpt.x)
                    minpt.y = Math.Min(minpt.y, thisy)
                    maxpt.y = Math.Max(maxpt.y, thisy)
                ElseIf inRange(maxpt.x, Me.dataToDraw(oneSeg).x, Me.dataToDraw(oneSeg + 1).x) Then
                    'must find intersection with maximum 
                    thisy = interpolate(Me.dataToDraw(oneSeg), Me.dataToDraw(oneSeg + 1), maxpt.x)
                    minpt.y = Math.Min(minpt.y, thisy)
                    maxpt.y = Math.Max(maxpt.y, thisy)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Replaces the data with 20 points: x runs 80, 120 … 840, and y alternates 20, 60, 20 …
    ''' </summary>
    Public Sub createdata()

        dataToDraw.Clear()
        Dim newPt As clsXYPoint
        Dim px As Double
        Dim py As Double
        Dim dx As Double = 40
        Dim dy As Double = -40
        Dim startx As Double = 40
        Dim startY As Double = 60
        For i As Integer = 1 To 20
            newPt = New clsXYPoint
            startx = startx + dx
            startY = startY + dy
            px = startx
            py = startY
            dy = -dy
            newPt.x = px
            newPt.y = py
            Me.dataToDraw.Add(newPt)
        Next

    End Sub

#Region "implements IDrawVGE"
    Public ReadOnly Property identifier As clsIDStuff Implements IDrawVGE.identifier
        Get

        End Get
    End Property
#End Region

End Class

' Maps between data coordinates and the world coordinates of an Eyeshot viewport used as a plot.
' readControl converts the viewport's corner pixels into world extents held in control and
' controlRange. It trims two pixels from the left and top edges, then the requested top and bottom
' pixel margins. createScales reads the data extents from clsScaleOptions and sets xscaling and
' yscaling as control units per data unit, optionally forcing a vertical exaggeration. The
' scaleToControl overloads and controlToCSD use control.xmin/ymin, dataMin and both scalings, so
' readControl and createScales must run before any point is mapped; translatecontrol shifts the
' plot afterwards without rescaling.
Option Strict Off
Option Explicit On
Public Class clsVGEScaling
    Private xyPlane As devDept.Geometry.Plane = devDept.Geometry.Plane.XY
    ''' <summary>
    ''' World-space extents of the usable plot area; readControl replaces this object on each call,
    ''' so a reference taken to an earlier instance no longer follows the scaling.
    ''' </summary>
    Public control As New clsMaxMin
    ''' <summary>
    ''' controlRange is the width and height of control; the two ORIGINAL points keep the extents
    ''' from before the pixel margins are applied, and translatecontrol moves them together with
    ''' control.
    ''' </summary>
    Private controlRange As New clsXYPoint, controlminORIGINAL As New clsXYPoint, controlMaxORIGINAL As New clsXYPoint
    ''' <summary>
    ''' Data extents copied from the scale options in createScales; the data value dataMin is the
    ''' one that lands on control.xmin/ymin.
    ''' </summary>
    Public dataMin As New clsXYPoint, dataMax As New clsXYPoint

    Private dataRange As clsXYPoint
    ''' <summary>
    ''' Control units per data unit on each axis; the ratio yscaling/xscaling is the vertical
    ''' exaggeration reported by createScales.
    ''' </summary>
    Public xscaling, yscaling As Double
    ''' <summary>
    ''' Adds a cyan polyline and line from the world origin to (Width-1, Height-1) so ZoomFit has
    ''' extents to fit, then hides both; the hidden entities stay in the viewport's entity list.
    ''' </summary>
    Public Sub createInitialDiagonalEntity(picVertPlot As subEyeShot.myViewPort)
        Dim pts(1) As devDept.Geometry.Point3D
        Dim K As devDept.Eyeshot.Entities.LinearPath
        Dim ht, w As Integer
        Dim e1 As devDept.Eyeshot.Entities.Line

        ht = picVertPlot.Height - 1
        ' Clamping to 1 keeps the diagonal's height non-zero when the viewport has collapsed
        ' vertically.
        If ht < 1 Then ht = 1
        w = picVertPlot.Width - 1

        pts(0) = New devDept.Geometry.Point3D(0, 0, 0)
        pts(1) = New devDept.Geometry.Point3D(w, ht, 0)

        K = New devDept.Eyeshot.Entities.LinearPath(pts)
        picVertPlot.Entities.Add(K, 0, System.Drawing.Color.Cyan)
        e1 = New devDept.Eyeshot.Entities.Line(pts(0), pts(1))
        picVertPlot.Entities.Add(e1, 0, System.Drawing.Color.Cyan)

        Try
            picVertPlot.ZoomFit()
        Catch ex As Exception
            debugPrintException(ex)
        End Try
        K.Visible = False
        e1.Visible = False
        Dim pt As Point, pw, pw2 As devDept.Geometry.Point3D
        pt = New Point(0, 0)
        picVertPlot.ScreenToWorld(pt, xyPlane, pw)

        If picVertPlot.Height < 1 Then
            pt = New Point(picVertPlot.Width - 1, 1)
        Else
            pt = New Point(picVertPlot.Width - 1, picVertPlot.Height - 1)
        End If
        picVertPlot.ScreenToWorld(pt, xyPlane, pw2)

    End Sub
    ''' <summary>
    ''' Converts a screen pixel to world coordinates and then, through controlToCSD, to data
    ''' coordinates, so createScales must already have set the scalings.
    ''' </summary>
    Public Function returnCSDWOrldPt(control As subEyeShot.myViewPort, pt As System.Drawing.Point) As devDept.Geometry.Point3D
        Dim P As devDept.Geometry.Point3D
        control.ScreenToWorld(pt, xyPlane, P)
        Return Me.controlToCSD(P)
    End Function
    ''' <summary>
    ''' Pixel (0,0) and the opposite corner pixel are converted to world points and fed to a fresh
    ''' clsMaxMin, so control gets a proper min and max whichever way the viewport's Y axis runs.
    ''' </summary>
    Public Sub readControl(viewport As subEyeShot.myViewPort, bottomMargin As Integer, topMargin As Integer, minimumBand As Integer)
        Dim pt As Point, pw As devDept.Geometry.Point3D
        pt = New Point(0, 0)
        viewport.ScreenToWorld(pt, xyPlane, pw)

        Dim pw2 As devDept.Geometry.Point3D
        Dim ht As Integer = viewport.Height - 1
        If ht < 1 Then ht = 1
        pt = New Point(viewport.Width - 1, ht)
        viewport.ScreenToWorld(pt, xyPlane, pw2)
        control = New clsMaxMin
        control.checkxy(pw)
        control.checkxy(pw2)

        controlRange.x = Math.Abs(control.xmax - control.xmin)
        controlRange.y = Math.Abs(control.ymax - control.ymin)

        ' Trims two pixels' worth of world distance from the left and top edges; e.g. a 500-unit
        ' width over 250 pixels moves xmin right by 4 units.
        control.xmin = control.xmin + 2 * controlRange.x / viewport.Width
        control.ymax = control.ymax - 2 * controlRange.y / viewport.Height

        controlRange.x = Math.Abs(control.xmax - control.xmin)
        controlRange.y = Math.Abs(control.ymax - control.ymin)

        controlminORIGINAL.x = control.xmin
        controlminORIGINAL.y = control.ymin
        controlMaxORIGINAL.x = control.xmax
        controlMaxORIGINAL.y = control.ymax

        'take of margins..all we have to do is calculate the control again
        'check to see if there is a problem with within the bottom and top margins
        Dim conHt As Integer = viewport.Height
        If conHt < 1 Then conHt = 1
        ' World units per vertical pixel, used to turn the pixel margins into world distances.
        Dim cyl As Double = controlRange.y / conHt
        ' When margins plus the minimum band exceed the height, half the excess comes off each
        ' margin, clamped at zero; e.g. height 100, margins 40 and 40 and band 30 give excess 10,
        ' so each margin drops to 35. Half of an odd excess is rounded to even by the Integer
        ' conversion.
        If bottomMargin + topMargin + minimumBand > conHt Then
            Dim ini As Integer = (bottomMargin + topMargin + minimumBand - conHt) * 0.5
            bottomMargin -= ini
            topMargin -= ini
            If bottomMargin < 0 Then bottomMargin = 0
            If topMargin < 0 Then topMargin = 0
        End If

        ' Only ymin and ymax move, so the margins shrink the vertical band while x keeps its
        ' trimmed range.
        control.ymin = control.ymin + cyl * bottomMargin
        control.ymax = control.ymax - cyl * topMargin

        controlRange.y = Math.Abs(control.ymax - control.ymin)


    End Sub
    ''' <summary>
    ''' Needs readControl first because the scalings divide controlRange by the data range;
    ''' computedVE returns the vertical exaggeration actually applied.
    ''' </summary>
    Public Sub createScales(drawOptions As clsScaleOptions, ByRef computedVE As Double)
        dataMin.setFromaPoint(drawOptions.minDatapt)
        dataMax.setFromaPoint(drawOptions.maxDatapt)

        dataRange = New clsXYPoint
        dataRange.x = Math.Abs(dataMax.x - dataMin.x)
        dataRange.y = Math.Abs(dataMax.y - dataMin.y)

        ' A zero data range becomes 1 so flat data does not divide by zero.
        If dataRange.y <= 0 Then dataRange.y = 1
        If dataRange.x <= 0 Then dataRange.x = 1

        ' e.g. a 500-unit control width over 1000 data units gives xscaling 0.5.
        xscaling = controlRange.x / dataRange.x
        yscaling = controlRange.y / dataRange.y

        Dim defaultCalcne As Double
        Dim defaultVE As Double = yscaling / xscaling

        defaultCalcne = yscaling
        ' A specified exaggeration ties y to x: VE 5 with xscaling 0.5 gives yscaling 2.5,
        ' replacing the fitted value.
        If drawOptions.useSpecifiedVE = True Then yscaling = drawOptions.specifiedVE * xscaling
        computedVE = yscaling / xscaling

        Select Case drawOptions.scaleOptions
            ' fixed and freescaling leave both scalings as set above, including any specified
            ' exaggeration.
            Case modenumsVGE.VGEScalingOptions.fixed

            Case modenumsVGE.VGEScalingOptions.freescaling
                'DO nothing with x and y scaling

            Case modenumsVGE.VGEScalingOptions.fixedthenrescale
                'only rescales DOWN!! as you can always
                'fit more data min and max on a band at a larger scale!!
                If drawOptions.useSpecifiedVE = True Then

                    ' The specified exaggeration is kept only if it does not exceed the fitted
                    ' one: with xscaling 0.5 and fitted yscaling 1.0 (VE 2), a VE of 5 reverts to
                    ' yscaling 1.0 and computedVE 2, while a VE of 1.5 stays.
                    If computedVE > defaultVE Then
                        yscaling = defaultCalcne
                        computedVE = yscaling / xscaling
                    End If
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Same mapping as the other overloads, but lowers the point by depthAdjust data units before
    ''' scaling y.
    ''' </summary>
    Public Function scaleToControl(pt As clsXYPoint, depthAdjust As Double) As devDept.Geometry.Point3D
        Dim P As New devDept.Geometry.Point3D
        P.X = control.xmin + (pt.x - dataMin.x) * xscaling
        P.Y = control.ymin + (pt.y - depthAdjust - dataMin.y) * yscaling
        P.Z = 0
        Return P
    End Function
    ''' <summary>
    ''' e.g. dataMin.x 1000, x 1100, xscaling 0.5 and control.xmin 10 give a control X of 60.
    ''' </summary>
    Public Function scaleToControl(x As Double, y As Double) As devDept.Geometry.Point3D
        Dim P As New devDept.Geometry.Point3D
        P.X = control.xmin + (x - dataMin.x) * xscaling
        P.Y = control.ymin + (y - dataMin.y) * yscaling
        P.Z = 0
        Return P
    End Function


    Public Function scaleToControl(pt As clsXYPoint) As devDept.Geometry.Point3D
        Dim P As New devDept.Geometry.Point3D
        P.X = control.xmin + (pt.x - dataMin.x) * xscaling
        P.Y = control.ymin + (pt.y - dataMin.y) * yscaling
        P.Z = 0
        Return P
    End Function
    Public Function scaleToControl(pt As BelneNia) As devDept.Geometry.Point3D
        Dim P As New devDept.Geometry.Point3D
        P.X = control.xmin + (pt.X - dataMin.x) * xscaling
        P.Y = control.ymin + (pt.Y - dataMin.y) * yscaling
        P.Z = 0
        Return P
    End Function
    ''' <summary>
    ''' Inverse of scaleToControl; with the same values, a control X of 60 returns 1100.
    ''' </summary>
    Public Function controlToCSD(pt As devDept.Geometry.Point3D) As devDept.Geometry.Point3D
        Dim P As New devDept.Geometry.Point3D
        P.X = dataMin.x + (pt.X - control.xmin) / xscaling
        P.Y = dataMin.y + (pt.Y - control.ymin) / yscaling
        P.Z = 0
        Return P
    End Function


    ''' <summary>
    ''' Scales a data-space offset into control units without adding any origin, giving the offset
    ''' that translatecontrol expects.
    ''' </summary>
    Public Sub scaleToControlforTranslate(ByRef x As Double, ByRef y As Double)
        x = x * xscaling
        y = y * yscaling
    End Sub
    ''' <summary>
    ''' Because scaleToControl adds control.xmin/ymin, every data point mapped after this call moves
    ''' by the same x and y as the window.
    ''' </summary>
    Public Sub translatecontrol(x As Double, y As Double)
        control.xmin += x
        control.xmax += x
        control.ymin += y
        control.ymax += y
        controlminORIGINAL.x += x
        controlminORIGINAL.y += y
        controlMaxORIGINAL.x += x
        controlMaxORIGINAL.y += y
    End Sub

End Class

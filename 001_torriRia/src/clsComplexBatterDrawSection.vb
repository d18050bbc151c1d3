''' <summary>
''' Draws a road cross-section design over the existing ground into an Eyeshot viewport and maps
''' mouse clicks back to design items. drawSection runs the whole sequence: it keeps a copy of the
''' design points, builds the plot extents from the design and the ground, pads them, sets up the
''' wrapper, then draws ground, design lines, optional slope and code labels, surface levels,
''' profile markers and the grid. The picExtents and drawitems fields are shared with drawgrid and
''' itemID, so drawSection must run before either gives a meaningful result.
''' </summary>
Public Class clsComplexBatterDrawSection

    ''' <summary>
    ''' Wrapper that every drawing call in this class goes through; SetUpPicture binds it to the
    ''' viewport on each drawSection call, and returnMouseCoords relies on that binding.
    ''' </summary>
    Private eyeShotWr As clsEyeShotWrapper
    Private Structure extTYPE
        Public xmin As Double
        Public ymin As Double
        Public xmax As Double
        Public ymax As Double
    End Structure
    ''' <summary>
    ''' World-coordinate plot window, set by getExtents, widened by matchExtents and padded by
    ''' adjustExtents, in that order; it also clips the ground and bounds the grid and surface
    ''' lines.
    ''' </summary>
    Dim picExtents As extTYPE
    'drawItems() is an array of the sections to be drawn. This is to ensure that
    'when using the mouseDown function to identify which item of the section is nearest it checks all the same
    'items as drawn
    Dim drawitems() As sectionTYPEQZ
    ''' <summary>
    ''' Draws grey grid lines at whole multiples of grid across picExtents; a spacing below 0.001
    ''' draws nothing.
    ''' </summary>
    Public Sub drawgrid(ByRef grid As Double, ByRef pic As clsEyeShotWrapper)
        Dim i As Integer
        Dim us As Double, uaa As Double
        Dim ux As Double, uy As Double
        Dim uac As System.Drawing.Color
        uac = New System.Drawing.Color
        If grid < 0.001# Then Exit Sub
        If grid < 0.001 Then grid = 1
        uac = System.Drawing.Color.Gray
        ' Fix truncates toward zero, so the step up is needed for positive minimums: with xmin 3.7
        ' and grid 2, Fix(1.85)=1 gives 2, which is below 3.7, so the first line is at 4; with
        ' xmin -3.7 it gives -2 directly.
        us = Fix(picExtents.xmin / grid) * grid
        If us < picExtents.xmin Then us = us + grid
        uaa = Fix(picExtents.ymin / grid) * grid
        If uaa < picExtents.ymin Then uaa = uaa + grid
        ux = us - grid
        ' Each direction stops after 5000 lines, which bounds the work when the spacing is tiny
        ' compared with the extents.
        For i = 1 To 5000
            ux = ux + grid
            If ux > picExtents.xmax Then Exit For
            pic.drawLine(ux, picExtents.ymin, ux, picExtents.ymax, 0, uac, 1)
        Next
        uy = uaa - grid
        For i = 1 To 5000
            uy = uy + grid
            If uy > picExtents.ymax Then Exit Sub
            pic.drawLine(picExtents.xmin, uy, picExtents.xmax, uy, 0, uac, 1)
        Next
    End Sub
    ''' <summary>
    ''' Redraws the whole picture; design is read from index 1 up to UBound, and items in the same
    ''' chain are tagged by their colour field, which is compared with currentID to highlight the
    ''' current item.
    ''' </summary>
    Public Sub drawSection(ByRef exist As clsSection1, ByRef design() As sectionTYPEQZ, ByRef aspect As Double, ByRef pic As devDept.Eyeshot.ViewportLayout, ByRef grid As Double, ByRef actualVE As Double, ByRef plotXFalls As Boolean, angle As Double, showcodes As Boolean, sideflag As Integer, currentID As Integer, surfacelist As List(Of Double), profiles As List(Of clsXYPoint))
        Dim i As Integer
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double, tx As Double, ty As Double
        Dim slopeStr As String
        Dim us As Double, uaa As Double
        Dim uab As Integer
        Dim uac As System.Drawing.Color
        Dim uaf As clsXYPoint
        Dim uag As Double, uah As Double
        Dim uai As Integer
        Dim uaj As Double
        Dim uak As clsHorizontalText
        'first store the plot items in the global array
        ReDim drawitems(UBound(design))
        For i = 1 To UBound(design)
            drawitems(i) = design(i)
        Next
        ' Order matters: the design fixes the x range, matchExtents then uses that unpadded x
        ' range to take in ground levels, and only then is the padding added.
        getExtents(design)
        matchExtents(exist)
        adjustExtents()
        uab = RGB(255, 255, 255)
        SetUpPicture(aspect, eyeShotWr, pic, actualVE)
        ' Previous entities are removed so repeated calls do not stack drawings.
        pic.Entities.Clear()
        uac = System.Drawing.Color.Green
        ' The ground is drawn through its own points, with segments that cross a plot edge cut
        ' at that edge and parts beyond the edges left out.
        For i = 1 To exist.ptCount - 1
            x1 = exist.xsectCLS(i).offsetQZ
            y1 = exist.xsectCLS(i).levelQZ
            x2 = exist.xsectCLS(i + 1).offsetQZ
            y2 = exist.xsectCLS(i + 1).levelQZ
            If x2 >= picExtents.xmin And x1 <= picExtents.xmax Then
                tx = x1
                uag = y1
                uaj = x2
                uah = y2
                ' RoadPtsInterpolate sets the level at the cut offset, so a segment from x=-10 to
                ' 10 with xmin -5 starts at -5 at the level interpolated along that segment.
                If x1 < picExtents.xmin Then
                    tx = picExtents.xmin
                    myUtility.RoadPtsInterpolate(x1, y1, x2, y2, tx, uag)
                End If
                If x2 > picExtents.xmax Then
                    uaj = picExtents.xmax
                    myUtility.RoadPtsInterpolate(x1, y1, x2, y2, uaj, uah)
                End If
                eyeShotWr.drawLine(tx, uag, uaj, uah, 0, uac, 3)
            End If
        Next i
        'plot existing sections here
        uac = System.Drawing.Color.Yellow
        uak = New clsHorizontalText
        With uak
            .testText = "99999"
            .textHeightPixels = 12
        End With
        eyeShotWr.calculateHorizontalTextSize(uak)
        For i = 1 To UBound(design) - 1
            uac = System.Drawing.Color.Yellow
            ' A segment is highlighted by the colour tag of its end point, the same rule itemID
            ' uses when it picks a segment.
            If design(i + 1).colour = currentID Then uac = System.Drawing.Color.Cyan
            eyeShotWr.drawLine(design(i).offsetQZ, design(i).levelQZ, design(i + 1).offsetQZ, design(i + 1).levelQZ, 0, uac, 1)
            If plotXFalls = True Then
                x2 = design(i + 1).offsetQZ
                x1 = design(i).offsetQZ
                y1 = design(i).levelQZ
                y2 = design(i + 1).levelQZ
                ' Vertical segments get no label, and any grade of 2000% or more is also skipped.
                If x1 <> x2 Then
                    ty = myUtility.calcSlope(x1, y1, x2, y2) * 100
                    If Math.Abs(ty) < 2000 Then
                        ' Grades are mirrored on the negative offset side, so a fall away from the
                        ' centreline reads with the same sign on both sides.
                        If x1 < 0 Or x2 < 0 Then ty = -ty
                        slopeStr = Trim(myUtility.fPbFormat(ty, 10, 2)) & "%"
                        tx = (x1 + x2) / 2
                        ty = (y1 + y2) / 2
                        eyeShotWr.drawText(slopeStr, tx, ty, 8, 90, True, devDept.Eyeshot.Entities.textAlignment.BottomCenter, uac)
                    End If
                End If
            End If
        Next i
        If showcodes = True Then
            uac = System.Drawing.Color.Magenta
            For i = 1 To UBound(design)
                x1 = design(i).offsetQZ
                y1 = design(i).levelQZ
                eyeShotWr.drawText(design(i).desLabelQZ, x1, y1, 8, 90, True, devDept.Eyeshot.Entities.textAlignment.CenterRight, uac)
            Next i
        End If
        ' Each level in surfacelist becomes a white horizontal line across the full plot width.
        If surfacelist IsNot Nothing Then
            uac = System.Drawing.Color.White
            For Each uaj In surfacelist
                eyeShotWr.drawLine(picExtents.xmin, uaj, picExtents.xmax, uaj, 0, uac, 2)
            Next
        End If
        If profiles IsNot Nothing Then
            uac = System.Drawing.Color.Red
            For Each uaf In profiles
                eyeShotWr.drawEllipse(uaf.x, uaf.y, 0.05, 0.1, 2, uac, 0)
            Next
        End If
        ' The grid is drawn after everything else and uses the padded extents; ZoomFit then frames
        ' all entities.
        drawgrid(grid, eyeShotWr)
        pic.Invalidate()
        pic.ZoomFit()
    End Sub
    ''' <summary>
    ''' Sets the extents to the bounding box of aDat(1) to UBound; index 0 is ignored, so at least
    ''' index 1 must exist.
    ''' </summary>
    Private Sub getExtents(ByRef aDat() As sectionTYPEQZ)
        Dim i As Integer
        With picExtents
            .xmin = aDat(1).offsetQZ
            .ymin = aDat(1).levelQZ
            .xmax = .xmin
            .ymax = .ymin
            For i = 2 To UBound(aDat)
                .xmin = Math.Min(.xmin, aDat(i).offsetQZ)
                .ymin = Math.Min(.ymin, aDat(i).levelQZ)
                .xmax = Math.Max(.xmax, aDat(i).offsetQZ)
                .ymax = Math.Max(.ymax, aDat(i).levelQZ)
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Widens only the y range so the ground is visible under the design: the ground levels at the
    ''' design's two end offsets, plus every ground point strictly between them.
    ''' </summary>
    Private Sub matchExtents(ByRef aDat As clsSection1)
        Dim i As Integer
        Dim tx As Double, ty As Double, tn As Integer
        With picExtents
            If aDat.FindLevelOnSection(.xmin, ty, tn) = True Then
                .ymin = Math.Min(.ymin, ty)
                .ymax = Math.Max(.ymax, ty)
            End If
            If aDat.FindLevelOnSection(.xmax, ty, tn) = True Then
                .ymin = Math.Min(.ymin, ty)
                .ymax = Math.Max(.ymax, ty)
            End If
            ' The early exit past xmax relies on the ground points being in ascending offset
            ' order.
            For i = 1 To aDat.ptCount
                tx = aDat.xsectCLS(i).offsetQZ
                If tx > .xmin And tx < .xmax Then
                    .ymin = Math.Min(.ymin, aDat.xsectCLS(i).levelQZ)
                    .ymax = Math.Max(.ymax, aDat.xsectCLS(i).levelQZ)
                ElseIf tx > .xmax Then
                    Exit For
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Inverted sentinel extents, so any real point would replace them under Min and Max.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        With picExtents
            .xmin = 1.0E+30
            .ymin = 1.0E+30
            .xmax = -1.0E+30
            .ymax = -1.0E+30
        End With
    End Sub
    Sub New()
        Class_Initialize_Renamed()
        eyeShotWr = New clsEyeShotWrapper
    End Sub
    ''' <summary>
    ''' Returns True with the level at offset on xsect, using a 0.0001 tolerance; offsetHere is the
    ''' matching index only on an exact point hit and stays 0 when the level is interpolated between
    ''' points.
    ''' </summary>
    Private Function fFindLevelOnRoad(ByRef xsect() As sectionTYPEQZ, ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean
        Dim i As Integer, j As Integer
        fFindLevelOnRoad = False
        'set  up default for offsetHere = 0
        offsetHere = 0
        j = UBound(xsect)
        If j = 0 Then
            'nothing to do
        ElseIf offset + 0.0001 < xsect(1).offsetQZ Then
            'offset is before start of cross-section
        ElseIf offset - 0.0001 > xsect(j).offsetQZ Then
            'offset is after end of cross-section
        Else
            For i = 1 To j - 1
                If Math.Abs(offset - xsect(i).offsetQZ) <= 0.0001 Then
                    'point is on current section point exactly
                    level = xsect(i).levelQZ
                    fFindLevelOnRoad = True
                    offsetHere = i
                    Exit For
                ElseIf xsect(i).offsetQZ <= offset And xsect(i + 1).offsetQZ >= offset Then
                    'interpolate between these points and set return value
                    'to true to indicate the solution
                    myUtility.RoadPtsInterpolate(xsect(i).offsetQZ, xsect(i).levelQZ, xsect(i + 1).offsetQZ, xsect(i + 1).levelQZ, offset, level)
                    fFindLevelOnRoad = True
                    Exit For
                End If
            Next i
            ' The loop stops at j-1, so an offset on the last point is handled here.
            If fFindLevelOnRoad = False Then
                'either x value = we have an unexpected error
                If Math.Abs(offset - xsect(j).offsetQZ) <= 0.0001 Then
                    'point is on last point of cross-section exactly
                    level = xsect(j).levelQZ
                    fFindLevelOnRoad = True
                    offsetHere = j
                Else
                    'unexpected error - return false - handled after this
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Pads every side by 1 and enforces a minimum plot width of 5 so short sections are not
    ''' over-magnified.
    ''' </summary>
    Private Sub adjustExtents()
        With picExtents
            ' extents adjus apply here
            .ymin = .ymin - 1.0#
            .ymax = .ymax + 1.0#
            .xmin = .xmin - 1.0#
            .xmax = .xmax + 1.0#
            If Math.Abs(.xmin - .xmax) < 0.01 Then
                .xmin = .xmin - 0.005
                .xmax = .xmax + 0.005
            End If
            If Math.Abs(.ymin - .ymax) < 0.01 Then
                .ymin = .ymin - 0.005
                .ymax = .ymax + 0.005
            End If
            ' Example: design from 0 to 0 pads to -1..1, a width of 2, so it is re-centred on 0 as
            ' -2.5..2.5.
            If .xmax - .xmin < 5 Then
                .xmin = (.xmin + .xmax) / 2.0#
                .xmax = .xmin
                .xmax = .xmax + 2.5
                .xmin = .xmin - 2.5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Passes the padded extents, the viewport height, the aspect and the actual vertical
    ''' exaggeration to the wrapper in its design coordinate mode.
    ''' </summary>
    Private Sub SetUpPicture(ByRef tve As Double, ByRef pic As clsEyeShotWrapper, ByRef vp As devDept.Eyeshot.ViewportLayout, ByRef actualVE As Double)
        Dim us As Double, uaa As Double, uab As Double, uac As Double, uad As Double, uae As Double, uaf As Double, uag As Double
        Dim uah As Integer, uai As Integer
        Dim uaj As Double, uak As Double
        Dim ual As Integer
        Dim uam As Double, uan As Double, uao As Double, uap As Double
        With picExtents
            pic.setUpMode = eyeShotWrapperSetupMode.DesignmaticCoordinates
            pic.initialise(vp, .xmin, .ymin, .xmax, .ymax, 0, vp.Height, tve, actualVE, False)
        End With
    End Sub
    ''' <summary>
    ''' Converts a viewport pixel position to section offset and level using the mapping set by the
    ''' last drawSection.
    ''' </summary>
    Public Sub returnMouseCoords(ByVal mx As Integer, ByVal my As Integer, ByRef x As Double, ByRef y As Double)
        eyeShotWr.mouseToWorld(mx, my, x, y)
    End Sub
    ''' <summary>
    ''' Returns the colour tag of the drawn segment nearest the point among those whose offset range
    ''' contains x within 0.001, or 0 when none does.
    ''' </summary>
    Public Function itemID(x As Double, y As Double) As Integer
        'find the item of the cross-section nearest this x and y
        Dim i As Integer
        Dim dist As Double
        Dim nearestDist As Double
        Dim x2 As Double
        Dim y2 As Double
        nearestDist = 1.0E+30
        itemID = 0
        For i = 1 To UBound(drawitems) - 1
            If inBetweenWithTolerance(x, drawitems(i).offsetQZ, drawitems(i + 1).offsetQZ, 0.001) = True Then
                dist = 0
                qDistAlong(drawitems(i).offsetQZ, drawitems(i).levelQZ, drawitems(i + 1).offsetQZ, drawitems(i + 1).levelQZ, x, y, dist, x2, y2)
                ' The absolute y2 output of qDistAlong serves as the distance; the smallest wins,
                ' and on a tie the earlier segment is kept.
                If Math.Abs(y2) < nearestDist Then
                    nearestDist = Math.Abs(y2)
                    itemID = drawitems(i + 1).colour
                End If
            End If
        Next
    End Function
End Class

' Splits the area between two cross-section surfaces into closed regions where the surfaces cross,
' then draws hatching for each region. The point arrays are sized with the SetUp methods and then
' filled through AddLevels, with index 0 left unused. GetAreas runs cVol, which trims both
' surfaces to their common offset range and walks along both at once, gathering top and bottom
' boundary points. At each crossing it closes the points gathered so far into a clsXsectRegion
' kept in Regions. hatchingStuff or hatchingStuffScaled then turn each stored region into a
' clsHatchSection, and nothing here ever clears Regions.
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.Compatibility
Imports torriRia.modEnums
Imports torriRia.modStandardRoutines
Imports torriRia.modStructures
Public Class clsXsectHatchingRegions

    Dim bbdebug As Boolean
    ''' <summary>
    ''' Tolerance used by FindLevelOnRoad, clip and addPoint when comparing offsets and levels for
    ''' equality.
    ''' </summary>
    Const SmallNum = 0.000001
    ' private

    Dim Regions As Dictionary(Of String, clsXsectRegion)
    ''' <summary>
    ''' Each OLType point holds an offset and a level, and every loop here starts at index 1, so
    ''' UBound equals the point count.
    ''' </summary>
    Dim ns() As OLType
    Dim des() As OLType
    Dim SubGr() As OLType
    ''' <summary>
    ''' Hold the boundary of the region being built. NumTop and NumBot count the valid 1-based
    ''' entries, which can be fewer than the array bounds.
    ''' </summary>
    Dim TopList() As OLType, BottomList() As OLType
    Dim NumTop As Integer
    Dim NumBot As Integer
    ''' <summary>
    ''' Index of the current vertex in the top and bottom surface arrays while cVol walks them.
    ''' </summary>
    Dim TopPosition As Integer
    Dim BotPosition As Integer

    ''' <summary>
    ''' ReDim throws away any existing points, so this must come before AddLevels; num is the upper
    ''' bound, which gives slots 1..num.
    ''' </summary>
    Public Sub SetUpNS(ByRef num As Integer)
        ReDim ns(num)
    End Sub

    Public Sub SetUpDes(ByRef num As Integer)
        ReDim des(num)
    End Sub

    Public Sub SetUpSub(ByRef num As Integer)
        ReDim SubGr(num)
    End Sub

    ''' <summary>
    ''' dType 1 writes to ns, 2 to des and 3 to SubGr, and any other value is ignored; Index must
    ''' lie within the bound set by the matching SetUp call.
    ''' </summary>
    Public Sub AddLevels(ByRef dType As Integer, ByRef Index As Integer, ByRef offset As Double, ByRef level As Double)
        Select Case dType
            Case 1
                ns(Index).offset = offset
                ns(Index).level = level
            Case 2
                des(Index).offset = offset
                des(Index).level = level
            Case 3
                SubGr(Index).offset = offset
                SubGr(Index).level = level
        End Select
    End Sub

    ''' <summary>
    ''' The cut and fill totals stay in locals here; what this call leaves behind is the regions
    ''' cVol adds to Regions.
    ''' </summary>
    Public Sub GetAreas()
        Dim c As Double
        Dim f As Double
        Dim bErr As Boolean

        cVol(ns, des, c, f, bErr)
    End Sub

    ''' <summary>
    ''' Arr1 is the top surface and Arr2 the bottom, each needing at least two points. bError is set
    ''' when the top surface does not reach the bottom's first or last offset. Both arrays are
    ''' trimmed, extended and resized in place.
    ''' </summary>
    Private Sub cVol(ByRef Arr1() As OLType, ByRef Arr2() As OLType, ByRef cut As Double, ByRef fill As Double, ByRef bError As Boolean)
        Dim i As Integer
        Dim J As Integer
        Dim K As Integer
        Dim StartPoint As Double
        Dim EndPoint As Double
        Dim PointsOut As OLType
        Dim Area As Double
        Dim EndOffset As Double

        If UBound(Arr1) <= 1 Then Exit Sub
        If UBound(Arr2) <= 1 Then Exit Sub

        cut = 0
        fill = 0
        ' Two slots per input point, which covers the first region before IncrTop or IncrBot has
        ' to grow a list.
        K = 2 * (UBound(Arr1) + UBound(Arr2))
        ReDim TopList(K)
        ReDim BottomList(K)
        NumTop = 0
        NumBot = 0
        'Start at highest initial point
        StartPoint = System.Math.Max(ns(1).offset, des(1).offset)
        EndPoint = System.Math.Min(ns(UBound(ns)).offset, des(UBound(des)).offset)

        ' ns and des are passed ByRef, and GetAreas passes those same fields as Arr1 and Arr2, so
        ' the trimmed arrays replace the ones cVol reads below.
        trimSurface(ns, StartPoint, EndPoint)
        trimSurface(des, StartPoint, EndPoint)
        ' A surface with no segment inside the common range comes back from trimming with too few
        ' points to walk.
        If UBound(Arr1) <= 1 Then Exit Sub
        If UBound(Arr2) <= 1 Then Exit Sub

        bError = False
        'Add extra points if surfaces do not extend to EndPoint
        K = UBound(Arr1)
        J = UBound(Arr2)

        If Arr1(1).offset > Arr2(1).offset Then bError = True
        ' The top must begin no later than the bottom, so the bottom's first point is shifted into
        ' slot 1 of the top.
        If Arr1(1).offset > Arr2(1).offset Then
            'Add a point to beginning of road
            K = K + 1
            ReDim Preserve Arr1(K)
            For i = K To 2 Step -1
                Arr1(i) = Arr1(i - 1)
            Next i
            Arr1(1) = Arr2(1)
        End If

        If Arr1(K).offset < Arr2(J).offset Then bError = True
        ' If the top stops at or before the bottom's end, the bottom's last point is appended.
        ' Otherwise the top is cut at the bottom's end offset. For example, with top offsets 0, 5,
        ' 10 and a bottom ending at 7, FindLevelOnRoad returns 2 and slot 3 becomes (7,
        ' interpolated level). The array is then shortened to 3 points.
        If Arr1(K).offset <= Arr2(J).offset Then
            'Add a point to road
            K = K + 1
            ReDim Preserve Arr1(K)
            Arr1(K) = Arr2(J)
        Else
            FindLevelOnRoad(Arr1, K, Arr2(J).offset, EndOffset, TopPosition)
            TopPosition = TopPosition + 1
            Arr1(TopPosition).offset = Arr2(J).offset
            Arr1(TopPosition).level = EndOffset
            ReDim Preserve Arr1(TopPosition)
            K = TopPosition
        End If

        If bbdebug Then
            Call printDebug("top surface data", False)
        End If
        For i = 1 To K
        Next i

        If bbdebug Then
            Call printDebug("  -----------------------------   ", False)
        End If

        ' Both lists start at the bottom's first offset, with the top list taking the top
        ' surface's level there, so the first region opens as a vertical edge.
        NumTop = 1
        NumBot = 1
        BotPosition = 1

        BottomList(NumBot) = Arr2(1)

        TopList(NumTop).offset = Arr2(1).offset
        FindLevelOnRoad(Arr1, K, Arr2(1).offset, EndOffset, TopPosition)
        TopList(NumTop).level = EndOffset
        ' The second entry of each list is the next vertex after the start on its own surface.
        IncrTop()
        IncrBot()
        TopList(NumTop) = Arr1(TopPosition + 1)
        BottomList(NumBot) = Arr2(BotPosition + 1)


        'Do until the table of top point is exhausted
1:      Dim t As LineIntersectResults = LineIntersect(TopList(NumTop - 1), TopList(NumTop), BottomList(NumBot - 1), BottomList(NumBot), PointsOut)

        If t = LineIntersectResults.dointersect Then
            ' The crossing point ends both lists, so the top and bottom boundaries meet and the
            ' polygon is closed before AreaRoutine stores it.
            TopList(NumTop) = PointsOut
            BottomList(NumBot) = PointsOut
            AreaRoutine(Area)
            If Area > 0 Then
                cut = cut + Area
            Else
                fill = fill + Area
            End If
            ' The next region starts at the same crossing point, so adjacent regions share that
            ' vertex.
            NumTop = 1
            NumBot = 1
            TopList(1) = PointsOut
            BottomList(1) = PointsOut
            IncrTop()
            ' If the current top vertex lies at or beyond the crossing, it is still ahead and
            ' becomes the next point. Otherwise the walk moves to the following vertex. Running
            ' out of vertices goes to the final region at label 2.
            If Arr1(TopPosition).offset >= PointsOut.offset Then
                TopList(NumTop) = Arr1(TopPosition)
            Else
                TopPosition = TopPosition + 1
                If TopPosition > K Then
                    NumTop = NumTop - 1
                    GoTo 2
                Else
                    TopList(NumTop) = Arr1(TopPosition)
                End If
            End If

            IncrBot()
            If Arr2(BotPosition).offset >= PointsOut.offset Then
                BottomList(NumBot) = Arr2(BotPosition)
            Else
                BotPosition = BotPosition + 1
                If BotPosition > J Then
                    NumBot = NumBot - 1
                    GoTo 2
                Else
                    BottomList(NumBot) = Arr2(BotPosition)
                End If
            End If
        End If

        ' Advances whichever surface's leading point has the smaller offset, or the top on a tie,
        ' so the two last segments keep overlapping in offset. For example, with the top leading
        ' point at 6 and the bottom at 4, the bottom gets its next vertex.
        If TopList(NumTop).offset > BottomList(NumBot).offset Then
            'Increment bottom Reading
            IncrBot()
            BotPosition = BotPosition + 1
            If BotPosition > J Then
                ' Removes the slot IncrBot just added, so NumBot counts only real points before
                ' the last region is closed.
                NumBot = NumBot - 1
                GoTo 2
            Else
                BottomList(NumBot) = Arr2(BotPosition)
            End If
        Else
            'Increment top reading
            IncrTop()
            TopPosition = TopPosition + 1
            If TopPosition > K Then
                NumTop = NumTop - 1
                GoTo 2
            Else
                TopList(NumTop) = Arr1(TopPosition)
            End If
        End If
        GoTo 1
2:      AreaRoutine(Area)
        If Area > 0 Then
            cut = cut + Area
        Else
            fill = fill + Area
        End If
    End Sub

    ''' <summary>
    ''' Copies the current top and bottom lists into a new region. Str puts a leading space before
    ''' positive numbers, and Trim removes it to give keys such as "3"; the area argument is not
    ''' assigned here.
    ''' </summary>
    Private Sub AreaRoutine(ByRef area As Double)
        Dim i As Integer
        i = Regions.Count + 1

        Dim region As clsXsectRegion
        region = New clsXsectRegion
        region.passinsurfaces(TopList, BottomList, NumTop, NumBot)
        Dim entryName As String
        entryName = Trim(Str(i))

        Regions.Add(entryName, region)

    End Sub

    ''' <summary>
    ''' Once the count passes the bound, the list grows to ten slots past it and keeps its contents.
    ''' </summary>
    Private Sub IncrTop()
        NumTop = NumTop + 1
        If NumTop > UBound(TopList) Then
            ReDim Preserve TopList(NumTop + 10)
        End If
    End Sub
    Private Sub IncrBot()
        NumBot = NumBot + 1
        If NumBot > UBound(BottomList) Then
            ReDim Preserve TopList(NumBot + 10)
        End If
    End Sub

    ''' <summary>
    ''' Searches sections(1..num) in order. An offset within SmallNum of vertex i gives that
    ''' vertex's level and index. An offset strictly between i and i+1 is interpolated and gives
    ''' index i. For example, (0,100),(10,102) at offset 5 gives level 101 and index 1. When num is
    ''' 0 or the offset is out of range, level is left unchanged and offsetHere is 0.
    ''' </summary>
    Private Sub FindLevelOnRoad(ByRef sections() As OLType, ByRef num As Integer, ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer)
        offsetHere = 0

        'To Obtain Level of road at a particular Offset

        Dim i As Integer
        Dim K As Integer

        With sections
            K = num
            If K = 0 Then Exit Sub
            If offset < sections(1).offset Then Exit Sub   'Warning
            If offset > sections(K).offset Then Exit Sub   'Warning
            For i = 1 To K - 1
                If Math.Abs(offset - sections(i).offset) < SmallNum Then
                    level = sections(i).level
                    offsetHere = i
                    Exit Sub
                End If
                If sections(i).offset < offset And sections(i + 1).offset > offset Then
                    RoadInterpolate(sections(i), sections(i + 1), offset, level)
                    offsetHere = i
                    Exit Sub
                End If
            Next i

            If Math.Abs(offset - sections(K).offset) < SmallNum Then
                level = sections(K).level
                offsetHere = K
                Exit Sub
            End If

            'error here
        End With
    End Sub

    ''' <summary>
    ''' Linear interpolation of a level at Px. For example, p1 (2,10), p2 (6,18) and Px 3 give m 4,
    ''' mY 8 and PY 10 + 1*8/4 = 12. A vertical segment (m = 0) returns p1's level.
    ''' </summary>
    Private Sub RoadInterpolate(ByRef p1 As OLType, ByRef p2 As OLType, ByRef Px As Double, ByRef PY As Double)
        Dim m As Double
        m = p2.offset - p1.offset
        If m = 0 Then
            PY = p1.level
            Exit Sub
        End If
        Dim mY As Double
        mY = p2.level - p1.level
        PY = p1.level + ((Px - p1.offset) * mY / m)
    End Sub
    Private Enum LineIntersectResults As Integer
        DontIntersect = -1
        dointersect = 0
        Collinear = 1
    End Enum

    ''' <summary>
    ''' Intersects two segments. First, bounding boxes that do not overlap are rejected. Then the
    ''' crossing is solved in parametric form. The result starts at the Integer default 0, which is
    ''' dointersect, and stays there unless a check changes it. With CalcRegardless set, a failed
    ''' check still records DontIntersect but the point is computed anyway.
    ''' </summary>
    Private Function LineIntersect(ByRef Line1P1 As OLType, ByRef Line1P2 As OLType, _
            ByRef Line2P1 As OLType, ByRef Line2P2 As OLType, ByRef ReturnCoords As OLType, _
            Optional ByRef CalcRegardless As Boolean = False) As Integer
        Dim RectX1 As Double
        Dim RectY1 As Double
        Dim RectX2 As Double
        Dim RectY2 As Double
        Dim Line1X1 As Double
        Dim Line1Y1 As Double
        Dim Line1X2 As Double
        Dim Line1Y2 As Double
        Dim Line2X1 As Double
        Dim Line2Y1 As Double
        Dim Line2X2 As Double
        Dim Line2Y2 As Double
        Dim XDiffL1 As Double
        Dim XDiffL2 As Double
        Dim YDiffL1 As Double
        Dim YDiffL2 As Double
        Dim slopeDiff As Double
        Dim slopeDiff1 As Double
        Dim slopeDiff2 As Double
        Dim Denominator As Double
        Dim Numerator1 As Double
        Dim Numerator2 As Double
        Dim xn As Double
        Dim YN As Double

        Line1X1 = Line1P1.offset
        Line1Y1 = Line1P1.level

        Line1X2 = Line1P2.offset
        Line1Y2 = Line1P2.level

        Line2X1 = Line2P1.offset
        Line2Y1 = Line2P1.level

        Line2X2 = Line2P2.offset
        Line2Y2 = Line2P2.level

        'Calculate boundary box for intersection area
        '''1.  Compare the X Coords for Segment 1, find the smaller and larger values
        'for line1 x difference
        XDiffL1 = Line1X2 - Line1X1
        'for the x difference of line2
        XDiffL2 = Line2X1 - Line2X2
        'find smaller of the x coundinates for line1 and line2
        ''2.  If XDiffseg1 < 0, then LI_XMin = X2.  If XDiffseg1 > 0, then LI_XMin = X1
        If XDiffL1 < 0 Then
            RectX1 = Line1X2
            RectX2 = Line1X1
        Else
            RectX1 = Line1X1
            RectX2 = Line1X2
        End If

        'determine of line two ends are to the right of line 1 and return -1 ( no intersection)
        If XDiffL2 > 0 Then
            If RectX2 < Line2X2 Or Line2X1 < RectX1 Then
                LineIntersect = LineIntersectResults.DontIntersect
                ReturnCoords.offset = 0
                ReturnCoords.level = 0
                If CalcRegardless = True Then
                Else
                    Exit Function
                End If
            End If
        Else
            If RectX2 < Line2X1 Or Line2X2 < RectX1 Then
                LineIntersect = LineIntersectResults.DontIntersect
                If CalcRegardless = True Then
                Else
                    ReturnCoords.offset = 0
                    ReturnCoords.level = 0
                    Exit Function
                End If
            End If
        End If
        'determine if line 2 is entirely above or below line ( no intersection)

        YDiffL1 = Line1Y2 - Line1Y1
        YDiffL2 = Line2Y1 - Line2Y2
        If YDiffL1 < 0 Then
            RectY1 = Line1Y2
            RectY2 = Line1Y1
        Else
            RectY1 = Line1Y1
            RectY2 = Line1Y2
        End If

        If YDiffL2 > 0 Then
            If RectY2 < Line2Y2 Or Line2Y1 < RectY1 Then
                LineIntersect = LineIntersectResults.DontIntersect
                If CalcRegardless = True Then
                Else
                    ReturnCoords.offset = 0
                    ReturnCoords.level = 0
                    Exit Function
                End If
            End If
        Else
            If RectY2 < Line2Y1 Or Line2Y2 < RectY1 Then
                LineIntersect = LineIntersectResults.DontIntersect
                If CalcRegardless = True Then
                Else
                    ReturnCoords.offset = 0
                    ReturnCoords.level = 0
                    Exit Function
                End If
            End If
        End If
        'line intersection
        slopeDiff1 = Line1X1 - Line2X1
        slopeDiff2 = Line1Y1 - Line2Y1
        ' A zero Denominator means the segments are parallel, whether or not they overlap. That is
        ' reported as Collinear with zeroed coordinates.
        Denominator = (YDiffL1 * XDiffL2) - (XDiffL1 * YDiffL2)
        Numerator1 = (YDiffL2 * slopeDiff1) - (XDiffL2 * slopeDiff2)
        If Denominator = 0 Then
            LineIntersect = LineIntersectResults.Collinear
            ReturnCoords.offset = 0
            ReturnCoords.level = 0
        Else
            ' determine if it is outside of line 1
            If Denominator > 0 Then
                If Numerator1 < 0 Or Numerator1 > Denominator Then
                    LineIntersect = LineIntersectResults.DontIntersect
                    If CalcRegardless = True Then
                    Else
                        ReturnCoords.offset = 0
                        ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            Else
                If Numerator1 > 0 Or Numerator1 < Denominator Then
                    LineIntersect = LineIntersectResults.DontIntersect
                    If CalcRegardless = True Then
                    Else
                        ReturnCoords.offset = 0
                        ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            End If
            ' determine if it is outside line 2
            Numerator2 = (XDiffL1 * slopeDiff2) - (YDiffL1 * slopeDiff1)
            If Denominator > 0 Then
                If Numerator2 < 0 Or Numerator2 > Denominator Then
                    LineIntersect = LineIntersectResults.DontIntersect
                    If CalcRegardless = True Then
                    Else
                        ReturnCoords.offset = 0
                        ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            Else
                If Numerator2 > 0 Or Numerator2 < Denominator Then
                    LineIntersect = LineIntersectResults.DontIntersect
                    If CalcRegardless = True Then
                    Else
                        ReturnCoords.offset = 0
                        ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            End If
            slopeDiff = Numerator1 * XDiffL1
            xn = Line1X1 + slopeDiff / Denominator
            slopeDiff = Numerator1 * YDiffL1
            YN = Line1Y1 + slopeDiff / Denominator
            ReturnCoords.offset = xn
            ReturnCoords.level = YN
            If LineIntersect = LineIntersectResults.dointersect Then
                LineIntersect = LineIntersectResults.dointersect
                Exit Function
            Else
            End If
        End If
    End Function

    ''' <summary>
    ''' Only strictly positive or strictly negative pairs count; a zero in either gives False.
    ''' </summary>
    Private Function Same_Signs(ByVal a As Double, ByVal B As Double) As Boolean

        If a > 0 And B > 0 Then
            Same_Signs = True
        ElseIf a < 0 And B < 0 Then
            Same_Signs = True
        Else
            Same_Signs = False
        End If

    End Function

    Private Sub Class_Initialize_Renamed()

        bbdebug = False
        Regions = New Dictionary(Of String, clsXsectRegion)
    End Sub

    Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' For each stored region, the hatch settings are copied from the dialog data and the polygon
    ''' points are passed to the hatch section. When isInCut is true the region is drawn as
    ''' HatchType.fill, otherwise as HatchType.cut.
    ''' </summary>
    Public Sub hatchingStuff(ByVal xsectAddHatching As clsXsectPlotHatching4, ByVal layoutname As String, ByVal chainage As Double)
        zdat.claytonsPlot = False

        For Each region As clsXsectRegion In Regions.Values

            Dim points() As OLType
            region.returnData(points)

            'plotting

            Dim hatchSection As clsHatchSection
            hatchSection = New clsHatchSection

            With hatchSection
                .cutLayer = xsectAddHatching.data.cboCutLayer
                .fillLayer = xsectAddHatching.data.cboFillLayer
                .cutPattern = xsectAddHatching.data.cboCutPattern
                .fillPattern = xsectAddHatching.data.cboFillPattern
                .fillScale = xsectAddHatching.data.txtDFillScale
                .cutScale = xsectAddHatching.data.txtDCutScale
            End With

            hatchSection.addPoints(points)
            'hatch the battar out of it here.

            If isInCut(points) Then
                hatchSection.hatchIt(HatchType.fill, layoutname, chainage)
            Else
                hatchSection.hatchIt(HatchType.cut, layoutname, chainage)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Same as hatchingStuff, except the points are converted with plotmm and the scaling values
    ''' first. isInCut is still given the unconverted points.
    ''' </summary>
    Public Sub hatchingStuffScaled(ByVal xsectAddHatching As clsXsectPlotHatching4, ByVal scaling As scaling, ByVal layoutname As String, ByVal chainage As Double)
        zdat.claytonsPlot = False

        For Each region As clsXsectRegion In Regions.Values

            Dim points() As OLType
            region.returnData(points)

            'rescale the points here

            Dim vPoints() As OLType
            ' vPoints matches the source bounds; slot 0 keeps its default value, as the loop
            ' starts at 1.
            ReDim vPoints(UBound(points))

            Dim i As Integer
            For i = 1 To UBound(points)
                vPoints(i).offset = plotmm(points(i).offset, scaling.xadjust, 0, scaling.xscale)
                vPoints(i).level = plotmm(points(i).level, scaling.yadjust, scaling.ydatum, scaling.yscale)
            Next

            'plotting

            Dim hatchSection As clsHatchSection
            hatchSection = New clsHatchSection

            With hatchSection
                .cutLayer = xsectAddHatching.data.cboCutLayer
                .fillLayer = xsectAddHatching.data.cboFillLayer
                .cutPattern = xsectAddHatching.data.cboCutPattern
                .fillPattern = xsectAddHatching.data.cboFillPattern
                .fillScale = xsectAddHatching.data.txtDFillScale
                .cutScale = xsectAddHatching.data.txtDCutScale
            End With

            hatchSection.addPoints(vPoints)
            'hatch the battar out of it here.

            If isInCut(points) Then
                hatchSection.hatchIt(HatchType.fill, layoutname, chainage)
            Else
                hatchSection.hatchIt(HatchType.cut, layoutname, chainage)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds a surface from its segments clipped to leftLimit..rightLimit. addPoint drops the
    ''' repeated shared endpoint between segments. For example, offsets 0, 5, 10 with limits 2..8
    ''' give points at 2, 5 and 8. The loop stops after reaching a vertex at or beyond rightLimit.
    ''' </summary>
    Private Sub trimSurface(ByRef sData() As OLType, ByRef leftLimit As Double, ByRef rightLimit As Double)

        'clips a surface so that it is within x1,y1 and x2,y2

        Dim temp() As OLType
        ReDim temp(UBound(sData))

        Dim counter As Integer
        counter = 0

        'check to see if the first point of the surface is right of the interception point

        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        Dim j As Integer
        For j = 1 To UBound(sData) - 1

            If clip(sData(j), sData(j + 1), leftLimit, rightLimit, x1, y1, x2, y2) Then
                addPoint(temp, counter, x1, y1)
                addPoint(temp, counter, x2, y2)
            End If


            If sData(j).offset >= rightLimit Then
                Exit For
            End If
        Next

        ReDim Preserve temp(counter)
        ' The trimmed copy replaces the caller's array through the ByRef parameter, and its bound
        ' is the number of points kept.
        sData = VB6.CopyArray(temp)


    End Sub

    ''' <summary>
    ''' Returns False, the Boolean default, for a segment starting at or after rightLimit or ending
    ''' at or before leftLimit. Otherwise each endpoint outside the limits is moved onto the limit
    ''' with an interpolated level. Endpoints within SmallNum outside a limit are kept as they are.
    ''' </summary>
    Private Function clip(ByRef p1 As OLType, ByRef p2 As OLType, _
    ByRef leftLimit As Double, ByRef rightLimit As Double, _
    ByRef x1 As Double, ByRef y1 As Double, _
    ByRef x2 As Double, ByRef y2 As Double _
    ) As Boolean

        'checks if the section is totally outside
        If p1.offset >= rightLimit Then Exit Function
        'if the secton is partially outside

        If p2.offset <= leftLimit Then Exit Function

        'modify the coordinates if necessary
        If p1.offset + SmallNum >= leftLimit Then
            'p1 is in range

            'assign the current point as x1 and y1
            x1 = p1.offset
            y1 = p1.level

        Else
            'recalculate editpoint 1
            x1 = leftLimit

            RoadInterpolate(p1, p2, x1, y1)


            'assign the end values as x2 and y2
        End If

        If p2.offset - SmallNum <= rightLimit Then
            'p2 is in range

            'we dont need to modify the points

            x2 = p2.offset
            y2 = p2.level

        Else
            'recalculate editpoint 2
            x2 = rightLimit

            RoadInterpolate(p1, p2, x2, y2)
        End If
        clip = True

    End Function

    ''' <summary>
    ''' Skips a point matching the last stored one within SmallNum and otherwise appends it at
    ''' counter + 1. The caller must have sized sData large enough.
    ''' </summary>
    Private Sub addPoint(ByRef sData() As OLType, ByRef counter As Integer, ByRef x1 As Double, ByRef y1 As Double)

        If counter >= 1 Then
            If Math.Abs(sData(counter).offset - x1) < SmallNum And _
            Math.Abs(sData(counter).level - y1) < SmallNum Then
                Exit Sub
            End If
        End If

        counter = counter + 1
        sData(counter).offset = x1
        sData(counter).level = y1

    End Sub

    ''' <summary>
    ''' Takes the midpoint of the polygon's first edge, then scans edges from the last back towards
    ''' the start for one whose offsets run from at least cx down to at most cx. It returns True
    ''' when the midpoint lies above the level myUtility.RoadPtsInterpolate gives at cx on that
    ''' edge. Polygons with a bound of 2 or less return False.
    ''' </summary>
    Private Function isInCut(ByRef data() As OLType) As Boolean
        isInCut = False

        If UBound(data) <= 2 Then
            Exit Function
        End If

        Dim cx = (data(1).offset + data(2).offset) / 2
        Dim cy = (data(1).level + data(2).level) / 2

        Dim i As Integer
        Dim y As Double

        For i = UBound(data) To 2 Step -1
            If cx <= data(i - 1).offset And cx >= data(i).offset Then

                myUtility.RoadPtsInterpolate(data(i - 1).offset, data(i - 1).level, data(i).offset, data(i).level, cx, y)

                If cy > y Then
                    Return True
                Else
                    Exit Function
                End If
            End If
        Next


    End Function

End Class

' Computes the cross-sectional area between two of three stored profiles of offset/level points,
' and splits it into positive (cut) and negative (fill) parts at each point where the profiles
' cross. Callers size the arrays with the SetUp methods, fill them point by point through
' AddLevels, then call GetAreas, which picks a pair and runs cVol. cVol fits the upper profile to
' the span of the lower one. It then walks both in offset order, building matching top and bottom
' point lists in shared fields and closing a region whenever LineIntersect finds a crossing.
' AreaRoutine measures each closed region, and when centroidCorrection is set it also records the
' region's area and centroid in centroids.
Option Strict Off
Option Explicit On


Public Class clsCalcVols
    ''' <summary>
    ''' Filled by AreaRoutine with one entry per closed region, only when centroidCorrection is
    ''' True; cVol clears it at the start of each calculation.
    ''' </summary>
    Public centroids As New List(Of clsVolCentroid)
    Public centroidCorrection As Boolean
    Public centroidStoreAsBack As Boolean
    Public averageRadiusAtZeroOffset As Double
    Public theta As Double
    Private bbdebug As Boolean = False
    ''' <summary>
    ''' Mirrors the return codes of LineIntersect: -1 no crossing within both segments, 0 crossing
    ''' found, 1 parallel or collinear.
    ''' </summary>
    Private Enum LineIntersectResults
        DontIntersect = -1
        dointersect = 0
        Collinear = 1
    End Enum
    ''' <summary>
    ''' Tolerance used by FindLevelOnRoad to treat an offset as landing exactly on a stored point.
    ''' </summary>
    Private Const SmallNum As Double = 0.000001
    ''' <summary>
    ''' The three profiles are used from index 1 upward; index 0 is allocated by the SetUp methods
    ''' but never read by cVol or makestr.
    ''' </summary>
    Private NS() As OLType '16-5-2004
    Private Des() As OLType
    Private SubGr() As OLType
    ''' <summary>
    ''' Working polylines for the region currently being closed, filled from index 1 to NumTop and
    ''' NumBot; cVol, AreaRoutine and IncrTop/IncrBot all share them.
    ''' </summary>
    Private TopList() As OLType
    Private BottomList() As OLType
    Private NumTop As Integer
    Private NumBot As Integer
    ''' <summary>
    ''' Indexes into the top and bottom source arrays of the point most recently copied into TopList
    ''' and BottomList.
    ''' </summary>
    Private TopPosition As Integer
    Private BotPosition As Integer
    Public chainage As Double
    Public entryNo As Integer
    Public Sub SetUpNS(ByVal Num As Integer)
        ' ReDim gives indexes 0 to Num, so AddLevels may use Index 1 to Num for real points.
        ReDim NS(Num)
    End Sub
    Public Sub SetUpDes(ByVal Num As Integer)
        ReDim Des(Num)
    End Sub
    Public Sub SetUpSub(ByVal Num As Integer)
        ReDim SubGr(Num)
    End Sub
    ''' <summary>
    ''' dType 1, 2 or 3 selects NS, Des or SubGr; any other value is ignored. Points must be added
    ''' in ascending offset order, because cVol and FindLevelOnRoad scan them as a sorted polyline.
    ''' </summary>
    Public Sub AddLevels(ByVal dType As Integer, ByVal Index As Integer, ByVal Offset As Double, ByVal Level As Double)
        Select Case dType
            Case 1 'NS
                NS(Index).offset = Offset 'offsets 16-5-2004
                NS(Index).level = Level
            Case 2 'Des
                Des(Index).offset = Offset
                Des(Index).level = Level
            Case 3 'Subbase
                SubGr(Index).offset = Offset
                SubGr(Index).level = Level
        End Select
    End Sub
    ''' <summary>
    ''' The first profile of each pair becomes the top, so Cut gathers positive area where it lies
    ''' above the second and Fill gathers negative area where it lies below. Any Index other than 1
    ''' to 3 leaves Cut, Fill and bError as the caller passed them.
    ''' </summary>
    Public Sub GetAreas(ByVal Index As Integer, ByRef Cut As Double, ByRef Fill As Double, ByRef bError As Boolean)
        Select Case Index
            Case 1 ' Difference DT
                cVol(NS, SubGr, Cut, Fill, bError)
            Case 2 ' Difference NT
                cVol(Des, SubGr, Cut, Fill, bError)
            Case 3 'Dt-DN
                cVol(NS, Des, Cut, Fill, bError)
        End Select
    End Sub
    Private Sub cVol(ByVal Arr1() As OLType, ByVal Arr2() As OLType, ByRef Cut As Double, ByRef Fill As Double, ByRef bError As Boolean)
        ' Centroids describe only the latest pair of profiles, so results from an earlier call are
        ' dropped first.
        If centroidCorrection Then centroids.Clear()

        Dim Found As Boolean
        Dim VolAdd As Double
        Dim NewLevel As Double
        Dim NumSections1 As Integer
        Dim NumSections2 As Integer
        Dim Index1 As Integer
        Dim Index2 As Integer

        Dim J As Integer
        Dim RetVal As Integer
        Dim NewPoint As OLType 'newpoint21-5-2004

        Cut = 0
        Fill = 0
        'calculate the number of sections
        If UBound(Arr1) <= 1 Then Exit Sub
        If UBound(Arr2) <= 1 Then Exit Sub
        ReDim TopList(100)
        ReDim BottomList(100)

        'Linesegintersect can only deal with upto 100 lines
        NumTop = 0
        NumBot = 0
        bError = False
        NumSections1 = UBound(Arr1)
        NumSections2 = UBound(Arr2)
        ' bError flags that the top profile does not cover the bottom one at its left end.
        If Arr1(1).offset > Arr2(1).offset Then
            bError = True
        End If
        'Check ends of list, If design falls off first, add a section to NS
        'NewPoint21-5-2004
        If Arr1(1).offset > Arr2(1).offset Then
            NumSections1 = NumSections1 + 1
            ReDim Preserve Arr1(NumSections1)
            For J = NumSections1 To 2 Step -1
                Arr1(J) = Arr1(J - 1)
            Next
            Arr1(1) = Arr2(1)
        End If
        ' bError also flags a top profile that stops short at the right end.
        If Arr1(NumSections1).offset < Arr2(NumSections2).offset Then
            bError = True
        End If
        ' If the top ends at or before the bottom, the bottom's last point is appended; otherwise
        ' the top is cut at the bottom's last offset using an interpolated level.
        If Arr1(NumSections1).offset <= Arr2(NumSections2).offset Then
            NumSections1 = NumSections1 + 1
            ReDim Preserve Arr1(NumSections1)
            Arr1(NumSections1) = Arr2(NumSections2)
        Else
            FindLevelOnRoad(Arr1, NumSections1, Arr2(NumSections2).offset, NewLevel, TopPosition)
            ' Clone gives this call its own array before an element is overwritten in place.
            Arr1 = CType(Arr1.Clone(), OLType())
            TopPosition = TopPosition + 1
            Arr1(TopPosition).offset = Arr2(NumSections2).offset
            Arr1(TopPosition).level = NewLevel
            ReDim Preserve Arr1(TopPosition)
            NumSections1 = TopPosition
        End If
        'Check start of list each list starts from the same chainage
        NumTop = 1
        NumBot = 1
        BotPosition = 1
        BottomList(NumBot) = Arr2(1)
        TopList(NumTop).offset = Arr2(1).offset
        FindLevelOnRoad(Arr1, NumSections1, Arr2(1).offset, NewLevel, TopPosition)
        TopList(NumTop).level = NewLevel
        IncrTop()
        IncrBot()
        TopList(NumTop) = Arr1(TopPosition + 1)
        BottomList(NumBot) = Arr2(BotPosition + 1)

        'Count the total area
        '21-5-2004
        Do
            Dim Line1P1 As OLType : Dim Line1P2 As OLType
            Dim Line2P1 As OLType : Dim Line2P2 As OLType
            Line1P1 = TopList(NumTop - 1)
            Line1P2 = TopList(NumTop)
            Line2P1 = BottomList(NumBot - 1)
            Line2P2 = BottomList(NumBot)
            Found = False
            RetVal = LineIntersect(Line1P1, Line1P2, Line2P1, Line2P2, NewPoint, Found)
            ' On a crossing both lists end at the crossing point, the closed region is measured
            ' and booked, and both lists restart from that point.
            If RetVal = 0 Then
                TopList(NumTop) = NewPoint
                BottomList(NumBot) = NewPoint
                AreaRoutine(VolAdd)
                ' Fill accumulates negative values, and a zero area also goes to Fill.
                If VolAdd > 0 Then
                    Cut = Cut + VolAdd
                Else
                    Fill = Fill + VolAdd
                End If
                NumTop = 1
                NumBot = 1
                TopList(1) = NewPoint
                BottomList(1) = NewPoint
                IncrTop()
                ' Keeps the current source point if it still lies at or right of the crossing;
                ' otherwise it moves to the next one and stops when the profile runs out.
                If Arr1(TopPosition).offset >= NewPoint.offset Then
                    TopList(NumTop) = Arr1(TopPosition)
                Else
                    TopPosition = TopPosition + 1
                    If TopPosition > NumSections1 Then
                        NumTop = NumTop - 1
                        Exit Do
                    End If
                    TopList(NumTop) = Arr1(TopPosition)
                End If
                IncrBot()
                If Arr2(BotPosition).offset >= NewPoint.offset Then
                    BottomList(NumBot) = Arr2(BotPosition)
                Else
                    BotPosition = BotPosition + 1
                    If BotPosition > NumSections2 Then
                        NumBot = NumBot - 1
                        Exit Do
                    End If
                    BottomList(NumBot) = Arr2(BotPosition)
                End If
            End If
            ' The list whose last point has the smaller offset is extended; on a tie the top list
            ' advances.
            If TopList(NumTop).offset > BottomList(NumBot).offset Then
                IncrBot()
                BotPosition = BotPosition + 1
                If BotPosition > NumSections2 Then
                    NumBot = NumBot - 1
                    Exit Do
                End If
                BottomList(NumBot) = Arr2(BotPosition)
            Else
                IncrTop()
                TopPosition = TopPosition + 1
                If TopPosition > NumSections1 Then
                    NumTop = NumTop - 1
                    Exit Do
                End If
                TopList(NumTop) = Arr1(TopPosition)
            End If
        Loop
        ' Books the region left open after the last crossing, or the whole section if the profiles
        ' never cross.
        AreaRoutine(VolAdd)
        If VolAdd > 0 Then
            Cut = Cut + VolAdd
        Else
            Fill = Fill + VolAdd
        End If
    End Sub

    Public Sub writeout(ByVal vout As List(Of String))
        ' Only the Des and NS profiles are written, Des first, one line each; SubGr is not.
        vout.Add(makestr(Des))
        vout.Add(makestr(NS))
    End Sub

    ''' <summary>
    ''' Emits offset then level for each point from index 1, using G17 so the doubles keep full
    ''' round-trip precision.
    ''' </summary>
    Public Function makestr(ByVal arr() As OLType) As String
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer

        For i = 1 To UBound(arr)
            appendItem(sb, arr(i).offset.ToString("G17"))
            appendItem(sb, arr(i).level.ToString("G17"))
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Area is positive when the top list lies above the bottom one. Example: top (0,2),(2,2) and
    ''' bottom (0,0),(2,0) give (2*4 - 2*0)*0.5 = 4.
    ''' </summary>
    Private Sub AreaRoutine(ByRef Area As Double)
        Dim a As Integer
        Dim xcen As Double, ycen As Double
        Dim Clipping() As OLType
        Dim nC As Integer 'newpoint21-5-2004
        If centroidCorrection Then
            'store also load clipping area into a line design create a dummy section
            ReDim Clipping(NumTop + NumBot + 2)
            nC = 0
            'From the most left to the most right
            For a = 1 To NumTop
                nC = nC + 1
                Clipping(nC) = TopList(a)
            Next
            'from the most right to the most left
            For a = NumBot To 1 Step -1
                nC = nC + 1
                Clipping(nC) = BottomList(a)
            Next
            nC = nC + 1
            Clipping(nC) = Clipping(1)
            'Redim preserve the array
            ReDim Preserve Clipping(nC)
            areaStr(xcen, ycen, Area, Clipping)
            Dim vc As New clsVolCentroid
            vc.x = xcen
            vc.y = ycen
            vc.area = Area
            centroids.Add(vc)

        Else
            ' Trapezoid rule: area under the top polyline minus area under the bottom one, each
            ' sum doubled and halved at the end.
            Area = 0
            For a = 1 To NumTop - 1
                Area = Area + (TopList(a + 1).offset - TopList(a).offset) * (TopList(a).level + TopList(a + 1).level)
            Next
            For a = NumBot To 2 Step -1
                Area = Area - (BottomList(a).offset - BottomList(a - 1).offset) * (BottomList(a).level + BottomList(a - 1).level)
            Next
            Area = Area * 0.5
        End If


    End Sub
    ''' <summary>
    ''' Shoelace area and centroid of the closed ring in c, from index 1 up to the repeated last
    ''' point. For the ring top-then-bottom the sign matches AreaRoutine's other branch. Example:
    ''' (0,2),(2,2),(2,0),(0,0),(0,2) sums co to 8, giving area 4 and centroid (1,1).
    ''' </summary>
    Private Sub areaStr(ByRef xmean As Double, ByRef ymean As Double, ByRef area As Double, ByRef c() As OLType)
        'The sections must be ordered in 'adjacency order'
        'input parent and an array of its children; assumes order of nodes in an object is clockwise
        'calculate surface area & centroid of a polygon
        'no holes allowed
        Dim co As Double
        Dim i, j As Integer

        xmean = 0
        ymean = 0
        area = 0
        For i = 2 To UBound(c)
            j = i - 1
            'calculate with reference to c(1) to reduce effect of rounding errors
            co = (c(j + 1).offset - c(1).offset) * (c(j).level - c(1).level) - (c(j).offset - c(1).offset) * (c(j + 1).level - c(1).level)
            xmean = xmean + ((c(j).offset - c(1).offset + (c(j + 1).offset - c(1).offset)) * co)
            ymean = ymean + ((c(j).level - c(1).level + (c(j + 1).level - c(1).level)) * co)
            area = area + co
        Next
        ' Centroid sums are divided by three times the doubled area before halving; for a zero
        ' area, xmean and ymean stay 0.
        If area <> 0 Then
            xmean = xmean / (3 * area) + c(1).offset
            ymean = ymean / (3 * area) + c(1).level
        End If
        area = area * 0.5
        'get area from area-related sum
    End Sub

    ''' <summary>
    ''' Lists grow ten slots past the needed index whenever they fill, so regions are not limited to
    ''' the initial 101 slots.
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
            ReDim Preserve BottomList(NumBot + 10)
        End If
    End Sub
    ''' <summary>
    ''' Finds the level on a sorted polyline at Offset and returns the index of the segment start,
    ''' or of the exact point matched within SmallNum. Offsets outside the polyline, or Num of 0,
    ''' return OffsetHere 0 and leave Level unchanged.
    ''' </summary>
    Private Sub FindLevelOnRoad(ByVal Sections() As OLType, ByVal Num As Integer, ByVal Offset As Double, ByRef Level As Double, ByRef OffsetHere As Integer)
        Dim j As Integer
        OffsetHere = 0
        Select Case Num
            Case 0
                Exit Sub
        End Select
        If Offset < Sections(1).offset Then Exit Sub
        If Offset > Sections(Num).offset Then Exit Sub
        'Linear interpolation
        For j = 1 To Num - 1
            'Check each road section for the require offset, if the offset is found return the level
            If System.Math.Abs(Offset - Sections(j).offset) < SmallNum Then
                Level = Sections(j).level
                OffsetHere = j
                Exit Sub
            ElseIf Sections(j).offset < Offset And Sections(j + 1).offset > Offset Then
                RoadInterpolate(Sections(j), Sections(j + 1), Offset, Level)
                OffsetHere = j
                Exit Sub
            End If
        Next
        ' The last point has no following segment, so an exact match on it is checked separately.
        If System.Math.Abs(Offset - Sections(Num).offset) < SmallNum Then
            Level = Sections(Num).level
            OffsetHere = Num
        Else
        End If

    End Sub

    ''' <summary>
    ''' Linear interpolation. Example: p1 (0,10), p2 (4,18), Px 1 gives 10 + 1*8/4 = 12.
    ''' FindLevelOnRoad only calls it when p2 lies strictly right of p1, so DeltaX is not zero
    ''' there.
    ''' </summary>
    Private Sub RoadInterpolate(ByVal p1 As OLType, ByVal p2 As OLType, ByRef Px As Double, ByRef Py As Double)
        Dim DeltaX As Double, DeltaY As Double
        DeltaX = p2.offset - p1.offset
        DeltaY = p2.level - p1.level
        Py = p1.level + (Px - p1.offset) * DeltaY / DeltaX
    End Sub

    ''' <summary>
    ''' Segment-segment intersection: a bounding-box rejection in x and then y, then determinant
    ''' tests that both crossing parameters lie in 0 to 1, endpoints included. Example: (0,0)-(2,2)
    ''' against (0,2)-(2,0) gives t = -4/-8 = 0.5 and the point (1,1). With CalcRegardless True, a
    ''' -1 result still goes on to compute coordinates.
    ''' </summary>
    Private Function LineIntersect(ByVal Line1P1 As OLType, ByVal Line1P2 As OLType, ByVal Line2P1 As OLType, ByVal Line2P2 As OLType, ByRef ReturnCoords As OLType, Optional ByRef CalcRegardless As Boolean = False) As Integer
        Dim Px1offset As Double, Px1level As Double, Px2 As Double, Py2 As Double, Px3 As Double, Py3 As Double, Px4 As Double, Py4 As Double
        Dim DefX1 As Double, DefY1 As Double, DefX2 As Double, DefY2 As Double, BoundX1 As Double, BoundY1 As Double, BoundX2 As Double, BoundY2 As Double
        Dim DefDeterminant As Double, LineDeterminant As Double, Det1 As Double, Det2 As Double, DefTemp1 As Double, DefTemp2 As Double, DefRetX As Double, DefRetY As Double
        With Line1P1
            Px1offset = .offset : Px1level = .level
        End With
        With Line1P2
            Px2 = .offset : Py2 = .level
        End With
        With Line2P1
            Px3 = .offset : Py3 = .level
        End With
        With Line2P2
            Px4 = .offset : Py4 = .level
        End With
        DefX1 = Px2 - Px1offset
        DefX2 = Px3 - Px4
        If DefX1 < 0 Then
            BoundX2 = Px2 : BoundX1 = Px1offset
        Else
            BoundX2 = Px1offset : BoundX1 = Px2
        End If
        If DefX2 > 0 Then
            If BoundX1 < Px4 Or Px3 < BoundX2 Then
                LineIntersect = -1
                ReturnCoords.offset = 0 : ReturnCoords.level = 0
                If CalcRegardless = False Then Exit Function
            End If
        Else
            If BoundX1 < Px3 Or Px4 < BoundX2 Then
                LineIntersect = -1
                If CalcRegardless = False Then
                    ReturnCoords.offset = 0 : ReturnCoords.level = 0
                    Exit Function
                End If
            End If
        End If
        DefY1 = Py2 - Px1level : DefY2 = Py3 - Py4
        If DefY1 < 0 Then
            BoundY2 = Py2 : BoundY1 = Px1level
        Else
            BoundY2 = Px1level : BoundY1 = Py2
        End If
        If DefY2 > 0 Then
            If BoundY1 < Py4 Or Py3 < BoundY2 Then
                LineIntersect = -1
                If CalcRegardless = False Then
                    ReturnCoords.offset = 0 : ReturnCoords.level = 0
                    Exit Function
                End If
            End If
        Else
            If BoundY1 < Py3 Or Py4 < BoundY2 Then
                LineIntersect = -1
                If CalcRegardless = False Then
                    ReturnCoords.offset = 0 : ReturnCoords.level = 0
                    Exit Function
                End If
            End If
        End If

        DefTemp1 = Px1offset - Px3
        DefTemp2 = Px1level - Py3

        ' DefDeterminant divided by LineDeterminant is the position along the first segment; the
        ' sign-dependent comparisons test its range without dividing.
        DefDeterminant = DefY2 * DefTemp1 - DefX2 * DefTemp2

        LineDeterminant = DefY1 * DefX2 - DefX1 * DefY2
        If LineDeterminant = 0 Then
            'Lines are collinear
            LineIntersect = 1
            ReturnCoords.offset = 0 : ReturnCoords.level = 0
        Else

            If LineDeterminant > 0 Then
                If DefDeterminant < 0 Or DefDeterminant > LineDeterminant Then
                    LineIntersect = -1
                    If CalcRegardless = False Then
                        ReturnCoords.offset = 0 : ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            Else
                If DefDeterminant > 0 Or DefDeterminant < LineDeterminant Then
                    LineIntersect = -1
                    If CalcRegardless = False Then
                        ReturnCoords.offset = 0 : ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            End If

            ' Det2 plays the same role for the position along the second segment.
            Det2 = DefX1 * DefTemp2 - DefY1 * DefTemp1

            If LineDeterminant > 0 Then
                If Det2 < 0 Or Det2 > LineDeterminant Then
                    LineIntersect = -1
                    If CalcRegardless = False Then
                        ReturnCoords.offset = 0 : ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            Else
                If Det2 > 0 Or Det2 < LineDeterminant Then
                    LineIntersect = -1
                    If CalcRegardless = False Then
                        ReturnCoords.offset = 0 : ReturnCoords.level = 0
                        Exit Function
                    End If
                End If
            End If

            DefRetX = DefDeterminant * DefX1

            DefRetX = Px1offset + DefRetX / LineDeterminant

            DefRetY = DefDeterminant * DefY1
            DefRetY = Px1level + DefRetY / LineDeterminant
            ReturnCoords.offset = DefRetX : ReturnCoords.level = DefRetY

            If LineIntersect = 0 Then LineIntersect = 0
        End If

    End Function
    ''' <summary>
    ''' True only when both values are strictly positive or both strictly negative; a zero gives
    ''' False.
    ''' </summary>
    Private Function Same_Signs(ByVal a As Double, ByVal B As Double) As Boolean

        If a > 0 And B > 0 Then Same_Signs = True : Exit Function
        If a < 0 And B < 0 Then Same_Signs = True : Exit Function
    End Function

    ''' <summary>
    ''' Writes a fixed identifying text into version.
    ''' </summary>
    Public Sub VersionNo(ByRef version As String)
        version = "prjCalcVols Version 2  20-5-2004"
    End Sub
End Class

' Holds road cross-section data at chainages along an alignment, and filters or merges the point
' strings that make up section profiles. clsSection2 pairs a centre-line geometry record
' (clssection2Geom) with design, existing and sub-datum profiles. clsSection3 keeps a list of
' these behind a placeholder at index 0 and passes chainage and offset coordinates to
' IComputeRoadCoords targets at matching indexes. clsProfileSegments and clsMergeProfileSegments
' cut overlapping profile pieces at each other's end offsets, keep the pieces whose middle is not
' yet covered, and join them into one profile. clsSectionFilter thins a point list by grade
' change, height step, offset spacing or chord deviation, and writes the result back into the
' caller's list.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Public Class clsSection2a
    Public chainage As Double
    Public bearingSquare As Double
    Public x As Double
    Public y As Double
    Public existingLevelAtCL As Double
    Public sinSq As Double
    Public cosSq As Double
    Public source As String
    Public inUse As Boolean
    Public section As clsSection1
    Public surfaceTime As clsDateString
    Public alignmentTime As clsDateString

End Class
''' <summary>
''' Centre-line position and bearing at one chainage. sinSq and cosSq are the x and y factors that
''' move a point square to the line by a signed offset.
''' </summary>
Public Class clssection2Geom
    Public chainage As Double
    Public bearingAhead As Double
    Public bearingSquare As Double
    Public x As Double
    Public y As Double
    Public radius As Double
    Public sinSq As Double
    Public cosSq As Double
    Public profileEndChainage As Double
    ''' <summary>
    ''' Worked example: x=100, y=200, sinSq=0.6, cosSq=0.8 and offset 5 give (103, 204). An offset
    ''' of -5 gives (97, 196) on the other side.
    ''' </summary>
    Public Sub computePoint(ByVal offset As Double, ByRef x1 As Double, ByRef y1 As Double)
        x1 = x + offset * sinSq
        y1 = y + offset * cosSq

    End Sub
End Class
''' <summary>
''' One cross section at a chainage, with its profiles, drainage, verge and batter settings.
''' Instances sort by gch.chainage through CompareTo.
''' </summary>
Public Class clsSection2
    Implements IComparable
    Implements IRoadSUrface
    Public xsectPlot As clsMySectionPlot99
    Public extendAlignNo As Integer
    Public extendChValue As Double
    Public associatedProfiles As clsAssociatedProfileCollection1
    Public profileLevelHasChanged As Boolean
    Public leftStringFlag As Integer
    Public rightStringFlag As Integer
    Public xsectCounterUnused As Integer
    Public gch As clssection2Geom
    Public sectionPlotWidth As clsSectionWidth
    Public requiredChainage As Boolean
    Public gradingItem As String
    Public angleDir As Double
    Public halfangle As Integer
    Public cosAngleIncrement As Double
    Public chamferOffsetAdjustment As Double
    Public designVCLevel As Double
    Public existingLevelAtCL As Double
    Public source As String
    Public inUse As Boolean
    Public firstBatLeft As clsFirstBatter
    Public firstBatRight As clsFirstBatter
    Public isInUse As Boolean
    Public sectionType As CrossSectionTypeEnum
    Public intersectionStatus As Integer
    Public design As clsSection1
    Public existing As clsSection1
    Public subDatum As clsSection1
    ''' <summary>
    ''' Holds the real design while savedDesignRoutine has swapped in an empty one.
    ''' </summary>
    Dim savedDesign As clsSection1
    Public xSurfaces As Dictionary(Of String, clsSection1)

    Public leftdrainTemplate As clsDrainShape0
    Public rightdrainTemplate As clsDrainShape0
    Public outOfDate As Boolean
    Public templateNoLeft As Integer
    Public templateNoRight As Integer
    Public template As List(Of clsTemplate)
    Public startOffset As Double
    Public tableDrainLeft As datTableDrains
    Public tableDrainRight As datTableDrains
    Public multiLegLeft As clsMultiLegDrainCalc
    Public multiLegRight As clsMultiLegDrainCalc
    Public vergeLeft As datVerges
    Public vergeRight As datVerges
    Public batterLeft As ICalculate
    Public batterRight As ICalculate
    Public bats2L(0 To 10) As ICalculate
    Public bats2R(0 To 10) As ICalculate
    Public editNumTemplate As Integer
    Public editNumLeftTableDrain As Integer
    Public editNumRightTableDrain As Integer
    Public editNumLeftVerge As Integer
    Public editNumRightVerge As Integer
    Public editNumLeftBatter As Integer
    Public editNumRightBatter As Integer
    Public leftChangeKnuckle As Boolean
    Public rightChangeKnuckle As Boolean
    Public noInFill As Boolean
    ''' <summary>
    ''' Calls must pair with restoreDesign. A second call before restoring stores the empty section
    ''' from the first call, and the original design is no longer held here.
    ''' </summary>
    Public Sub savedDesignRoutine()
        savedDesign = design
        design = New clsSection1
    End Sub
    Public Sub restoreDesign()
        ' Clearing savedDesign after restoring means a repeated restore leaves design as it is.
        If savedDesign Is Nothing Then Exit Sub
        design = savedDesign
        savedDesign = Nothing
    End Sub
    ''' <summary>
    ''' Creates empty profiles and geometry so callers can fill fields without null checks. template
    ''' stays Nothing until it is assigned.
    ''' </summary>
    Sub New()
        xSurfaces = New Dictionary(Of String, clsSection1)
        template = Nothing
        design = New clsSection1
        existing = New clsSection1
        subDatum = New clsSection1
        gch = New clssection2Geom
        ' The -1.0E+30 chainage makes a section that was never given a chainage sort before any
        ' real one.
        gch.chainage = -1.0E+30
        firstBatLeft = New clsFirstBatter
        firstBatRight = New clsFirstBatter
        source = ""

    End Sub
    ''' <summary>
    ''' Writes into plotsect's own gch, which its constructor has already created, and copies the
    ''' profiles through clsSection1.copyData, using different flags for design and existing.
    ''' plotsect is changed in place. Setting s to Nothing only clears the local reference.
    ''' </summary>
    Public Sub copyDataForPlotting(ByVal plotsect As clsSection2)
        Dim s As clsSection2 = plotsect
        s.gch.chainage = gch.chainage
        s.gch.bearingAhead = gch.bearingAhead
        s.gch.bearingSquare = gch.bearingSquare
        s.requiredChainage = requiredChainage
        s.gch.x = gch.x
        s.gch.y = gch.y
        s.designVCLevel = designVCLevel
        s.existingLevelAtCL = existingLevelAtCL
        s.gch.radius = gch.radius
        s.gch.sinSq = gch.sinSq
        s.gch.cosSq = gch.cosSq
        s.source = source
        design.copyData(s.design, False, False)
        existing.copyData(s.existing, False, True)
        s = Nothing
    End Sub
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        Else
            ' CType throws InvalidCastException when obj is not a clsSection2, so only sections
            ' may be mixed in a sorted collection.
            Dim other As clsSection2 = CType(obj, clsSection2)
            ' Equal chainages return 0. Nothing sorts after this
            ' one.
            If gch.chainage < other.gch.chainage Then
                Return -1
            ElseIf gch.chainage = other.gch.chainage Then
                Return 0
            Else
                Return 1
            End If
        End If
    End Function
    ''' <summary>
    ''' Fills a crossSectionType header from the centre-line geometry, mapping cosSq to cosBearing
    ''' and sinSq to sinBearing, then copies the design profile into its xsect.
    ''' </summary>
    Public Sub copyDesignData(ByVal section As crossSectionType)
        section.chainage = gch.chainage
        section.x = gch.x
        section.y = gch.y
        section.vcLevel = designVCLevel
        section.cosBearing = gch.cosSq
        section.sinBearing = gch.sinSq
        design.copyData(section.xsect, False)
    End Sub
    ''' <summary>
    ''' Same header as copyDesignData, including designVCLevel as vcLevel, but the profile copied
    ''' into xsect is the existing one.
    ''' </summary>
    Public Sub copyExistingData(ByVal section As crossSectionType)
        section.chainage = gch.chainage
        section.x = gch.x
        section.y = gch.y
        section.vcLevel = designVCLevel
        section.cosBearing = gch.cosSq
        section.sinBearing = gch.sinSq
        existing.copyData(section.xsect, False)
    End Sub

    ''' <summary>
    ''' Same formula as clssection2Geom.computePoint. When gch is Nothing, xpt and ypt keep whatever
    ''' values the caller passed in.
    ''' </summary>
    Public Sub computeXY(ByVal offset As Double, ByRef xpt As Double, ByRef ypt As Double)
        If gch Is Nothing Then Exit Sub
        xpt = gch.x + offset * gch.sinSq
        ypt = gch.y + offset * gch.cosSq
    End Sub
    ''' <summary>
    ''' An empty body is enough to satisfy IRoadSUrface.
    ''' </summary>
    Public Sub DummyHolder() Implements IRoadSUrface.DummyHolder

    End Sub


End Class
''' <summary>
''' Ordered set of sections. SL(0) is a placeholder, real sections sit at 1 to UboundSL, and every
''' loop here starts at 1.
''' </summary>
Public Class clsSection3
    Public SL As New List(Of clsSection2)
    Sub New()
        Dim dummy As New clsSection2
        dummy.gch.chainage = -1.0E+12
        SL.Add(dummy)
    End Sub
    ''' <summary>
    ''' Index i of sectList receives section i, so sectList needs at least UboundSL + 1 entries.
    ''' This method does not add any.
    ''' </summary>
    Public Sub storeCoords(ByVal sectList As List(Of IComputeRoadCoords))

        Dim ub As Integer = UboundSL()
        For i As Integer = 1 To ub
            sectList(i).passInChainage(SL(i).gch.chainage, SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare)
        Next i
    End Sub
    ''' <summary>
    ''' Offsets default to the design profile's outermost offsets, and a nonzero signed argument
    ''' replaces them. Example: leftOffsetSigned -12 with a design leftMostOffset of -8.5 uses -12.
    ''' With 0 it uses -8.5.
    ''' </summary>
    Public Sub computeCoords(ByVal sectList As List(Of IComputeRoadCoords), ByVal leftOffsetSigned As Double, ByVal rightOffsetSigned As Double, ByVal designwidthasdefault As Boolean)
        Dim xl As Double, yl As Double, xr As Double, yr As Double, leftoffset As Double, rightoffset As Double
        Dim ub As Integer = UboundSL()
        Dim pw As clsSectionWidth
        For i As Integer = 1 To ub
            ' sectList must hold at least its index-0 entry. Because i rises by one per pass, one
            ' append is enough to make index i exist.
            If i > sectList.Count - 1 Then
                pw = New clsSectionWidth
                sectList.Add(pw)
            End If
            sectList(i).passInChainage(SL(i).gch.chainage, SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare)
            leftoffset = SL(i).design.leftMostOffset
            rightoffset = SL(i).design.rightMostOffset
            If leftOffsetSigned <> 0 Then leftoffset = leftOffsetSigned
            If rightOffsetSigned <> 0 Then rightoffset = rightOffsetSigned

            ' The end points come from the section's centre point, its bearingSquare and each
            ' signed offset, and are passed on with the offsets they belong to.
            myUtility.sPBBandD(SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare, leftoffset, xl, yl)
            myUtility.sPBBandD(SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare, rightoffset, xr, yr)
            sectList(i).passInOffsetCoords(leftoffset, rightoffset, xl, yl, xr, yr)
        Next i
    End Sub
    ''' <summary>
    ''' Per-section plot limits come from widthList, or from the main-form values when there is no
    ''' widthList. The form offsets then narrow a limit that lies outside them, but only when both
    ''' form offsets are nonzero. Example: a stored left limit of -20 with form values -15 and 15
    ''' becomes -15. With a form right value of 0 it stays -20.
    ''' </summary>
    Public Sub computeCoords(ByVal sectList As List(Of IComputeRoadCoords), ByVal leftOffsetSignedFromForm As Double, ByVal rightOffsetSignedFromFOrm As Double, ByVal mainformleft As Double, ByVal mainformright As Double, ByVal widthList As clsFrmXsectPlotWidthsCalcs)
        Dim xl As Double, yl As Double, xr As Double, yr As Double, leftoffset As Double, rightoffset As Double
        Dim leftIndex As Integer = 1
        Dim rightIndex As Integer = 2
        Dim leftOS2 As Integer = 3
        Dim rightOS2 As Integer = 4
        Dim ub As Integer = UboundSL()
        Dim pw As clsSectionWidth
        For i As Integer = 1 To ub
            If i > sectList.Count - 1 Then
                pw = New clsSectionWidth
                sectList.Add(pw)
            End If
            sectList(i).passInChainage(SL(i).gch.chainage, SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare)
            If widthList IsNot Nothing Then
                leftoffset = widthList.dataList(i).getPlotLim(leftIndex)
            Else
                leftoffset = mainformleft
            End If
            ' A limit below -1.0E+29 counts as unset and falls back to the main-form value.
            If leftoffset < -1.0E+29 Then leftoffset = mainformleft
            If leftoffset < leftOffsetSignedFromForm Then  ' allow for plot width forced by other cell 2 or  cell 4
                If leftOffsetSignedFromForm <> 0 And rightOffsetSignedFromFOrm <> 0 Then leftoffset = leftOffsetSignedFromForm
            End If
            If widthList IsNot Nothing Then
                rightoffset = widthList.dataList(i).getPlotLim(leftOS2)
            Else
                rightoffset = mainformright
            End If
            If rightoffset < -1.0E+29 Then rightoffset = mainformright
            If rightoffset > rightOffsetSignedFromFOrm Then  ' allow for plot width forced by other cell 2 or  cell 4
                If leftOffsetSignedFromForm <> 0 And rightOffsetSignedFromFOrm <> 0 Then rightoffset = rightOffsetSignedFromFOrm
            End If


            myUtility.sPBBandD(SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare, leftoffset, xl, yl)
            myUtility.sPBBandD(SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare, rightoffset, xr, yr)
            sectList(i).passInOffsetCoords(leftoffset, rightoffset, xl, yl, xr, yr)
        Next i
    End Sub

    ''' <summary>
    ''' Uses the same two offsets for every section. sectList is not extended, so it must already
    ''' have UboundSL + 1 entries.
    ''' </summary>
    Public Sub computeCoords(ByVal sectList As List(Of IComputeRoadCoords), ByVal leftOffsetSigned As Double, ByVal rightOffsetSigned As Double)
        Dim xl As Double, yl As Double, xr As Double, yr As Double
        Dim ub As Integer = UboundSL()
        For i As Integer = 1 To ub
            sectList(i).passInChainage(SL(i).gch.chainage, SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare)
            myUtility.sPBBandD(SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare, leftOffsetSigned, xl, yl)
            myUtility.sPBBandD(SL(i).gch.x, SL(i).gch.y, SL(i).gch.bearingSquare, rightOffsetSigned, xr, yr)
            sectList(i).passInOffsetCoords(leftOffsetSigned, rightOffsetSigned, xl, yl, xr, yr)
        Next i
    End Sub
    ''' <summary>
    ''' No placeholder is added, so SL starts empty, UboundSL returns -1 and the loops above do not
    ''' run until sections are added.
    ''' </summary>
    Public Sub New(ByVal noDummy As Boolean)



    End Sub

    ''' <summary>
    ''' Highest index of SL, counting the placeholder. 0 means only the placeholder is present.
    ''' </summary>
    Public Function UboundSL() As Integer
        UboundSL = SL.Count - 1
    End Function
End Class
Public Class clsProfileSegments
    Public segList As New List(Of clsSection1)
    ''' <summary>
    ''' Only segments with at least two points contribute. Contains compares Doubles exactly, so
    ''' offsets that differ only slightly are both added.
    ''' </summary>
    Public Sub returnEndOffsets(ByRef offsets As List(Of Double))
        Dim thispt As Double
        For Each s1 As clsSection1 In segList
            With s1
                If .ptCount >= 2 Then

                    thispt = .leftMostOffset
                    If Not offsets.Contains(thispt) Then offsets.Add(thispt)
                    thispt = .rightMostOffset
                    If Not offsets.Contains(thispt) Then offsets.Add(thispt)
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' For each offset, the segments are tried in list order, and the first whose splitSection
    ''' reports a split ends the search. The cut-off piece returned in s1 is appended if it has two
    ''' or more points. Later offsets see the longer list, so appended pieces can be cut again.
    ''' </summary>
    Public Sub split(ByVal offsets As List(Of Double))
        Dim splitList As List(Of clsSection1)
        Dim s1 As clsSection1 = Nothing
        Dim dontContinue As Boolean = False
        Dim haveSplit As Boolean
        For Each offset As Double In offsets
            haveSplit = False
            For Each seg As clsSection1 In segList
                haveSplit = seg.splitSection(offset, s1)
                If haveSplit Then Exit For
            Next
            If haveSplit Then
                If s1.ptCount >= 2 Then
                    segList.Add(s1)
                End If

            End If

        Next
    End Sub
    ''' <summary>
    ''' A segment from mergeList is added by reference when its middle offset falls in no existing
    ''' segment's range. Pieces that overlap what is already held are dropped.
    ''' </summary>
    Public Sub merge(ByVal mergeList As clsProfileSegments)
        Dim mergeOffset As Double
        For Each s1 As clsSection1 In mergeList.segList
            If s1.ptCount >= 2 Then
                mergeOffset = s1.midOffset
                If Not offsetInRange(mergeOffset) Then
                    segList.Add(s1)
                End If
            End If
        Next
    End Sub
    Private Function offsetInRange(ByVal offset As Double) As Boolean
        For Each s1 As clsSection1 In segList
            If s1.offsetInRange(offset) Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' After sorting, all points are joined into a new clsSection1 returned through combinedList. A
    ''' point within 0.001 of the previous point's offset is pushed to previous + 0.001. Example:
    ''' after 5.000, a point at 5.0004 becomes 5.001. The -1.0E+30 start leaves the first point
    ''' unchanged.
    ''' </summary>
    Public Sub combine(ByRef combinedList As clsSection1)
        Dim changingOffset As Double = -1.0E+30
        Dim sPtCls As sectionTYPEQZ
        segList.Sort()
        combinedList = New clsSection1
        For Each s1 As clsSection1 In segList
            Dim ub As Integer = s1.ptCount
            For i As Integer = 1 To ub
                sPtCls = s1.xsectCLS(i)
                If Math.Abs(sPtCls.offsetQZ - changingOffset) < 0.001 Then sPtCls.offsetQZ = changingOffset + 0.001
                combinedList.addPoint(sPtCls)
                changingOffset = sPtCls.offsetQZ
            Next
        Next s1

    End Sub

End Class
''' <summary>
''' Usage: fill mergeList, call mergeLists, then read singleProfile. finalList persists between
''' calls, so a later call merges into the earlier result.
''' </summary>
Public Class clsMergeProfileSegments
    Dim finalList As New clsProfileSegments
    Public mergeList As New List(Of clsProfileSegments)
    Public singleProfile As New clsSection1
    Public Sub mergeLists()
        ' With nothing to merge, singleProfile is left as it was. Otherwise an empty base takes
        ' the first list, which is removed from mergeList so it is not merged into itself.
        If finalList.segList.Count = 0 And mergeList.Count = 0 Then
            Return
        ElseIf finalList.segList.Count = 0 Then
            finalList = mergeList(0)
            mergeList.RemoveAt(0)
        End If


        Dim offsets As List(Of Double)
        ' End offsets are collected again on each pass, so each list is cut at the ends of the
        ' base plus every piece added from earlier lists. Where ranges overlap, earlier lists keep
        ' precedence.
        For i As Integer = 0 To mergeList.Count - 1
            offsets = New List(Of Double)
            finalList.returnEndOffsets(offsets)
            mergeList(i).split(offsets)
            finalList.merge(mergeList(i))

        Next
        finalList.combine(singleProfile)
    End Sub
End Class

Public Class clssectionsAtChainage0
    Public sectType As String
    Public section As IUSClipData
End Class
Public Class clsSectionsAtChainage
    Public sectionlist As New List(Of clssectionsAtChainage0)
End Class
''' <summary>
''' Thins a point string in place. Each check runs only when its flag string is "1" and its
''' tolerance exceeds 0.0001.
''' </summary>
Public Class clsSectionFilter
    ''' <summary>
    ''' Working copy of a point. offset and level are the two coordinates used by the grade, height
    ''' and chord tests, and x is used by the spacing test and the final ordering.
    ''' </summary>
    Private Class xyzoffset
        Public x As Double
        Public y As Double
        Public z As Double
        Public offset As Double
        Public level As Double
    End Class
    Public pts As List(Of clsSectionPoint0)
    Public chkUseChordOffsetTol4 As String
    Public chkUseGradeCH1 As String
    Public minGradeCh1 As Double
    Private checkGrade1 As Boolean
    Public chkCheckOffsetSeparation3 As String
    Public distTol3 As Double
    Public minOffsetDist4 As Double
    Private checkChordOffsetTol4 As Boolean
    Private checkOffset3 As Boolean
    Public chkHeightDiff2 As String
    Public checkHeight2 As Boolean
    Public minHeightDiff2 As Double
    Public cboProcess As String
    Private offsetLevel As List(Of xyzoffset)
    Private leftSide As List(Of xyzoffset)
    Private rightSide As List(Of xyzoffset)
    ''' <summary>
    ''' Keeps the caller's list itself, and filterIt clears and refills that same list.
    ''' </summary>
    Sub New(ByVal thepts As List(Of clsSectionPoint0))
        pts = thepts
    End Sub
    Public Sub filterIt(ByVal convertToOffsetLevel As Boolean)
        ' checkHeight2 is public and is only ever set to True here, so a True from the caller or
        ' from an earlier call stays in force.
        If minHeightDiff2 > 0.0001 And chkHeightDiff2 = "1" Then checkHeight2 = True
        If minGradeCh1 > 0.0001 And chkUseGradeCH1 = "1" Then checkGrade1 = True Else checkGrade1 = False
        If distTol3 > 0.0001 And chkCheckOffsetSeparation3 = "1" Then checkOffset3 = True Else checkOffset3 = False
        If minOffsetDist4 > 0.0001 And chkUseChordOffsetTol4 = "1" Then checkChordOffsetTol4 = True Else checkChordOffsetTol4 = False

        ' pts is left untouched when no check is enabled or when it holds exactly two points.
        If Not checkGrade1 And Not checkChordOffsetTol4 And Not checkOffset3 And Not checkHeight2 Then
            Exit Sub
        ElseIf pts.Count = 2 Then
            Exit Sub
        End If

        ' Offsets become plan distances from the first point, so none are negative. Example:
        ' points at (10,0) and (13,4) get offsets 0 and 5.
        If convertToOffsetLevel Then
            offsetLevel = New List(Of xyzoffset)
            Dim thexyz, thex1 As xyzoffset, sx, s1 As xyzoffset, p0 As clsSectionPoint0
            thexyz = New xyzoffset
            sx = thexyz
            sx.x = pts(0).x
            sx.y = pts(0).y
            sx.z = pts(0).z
            sx.level = sx.z
            sx.offset = 0
            sx = Nothing
            For Each p0 In pts
                thex1 = New xyzoffset
                s1 = thex1
                s1.x = p0.x
                s1.y = p0.y
                s1.z = p0.z

                s1.level = p0.z
                s1.offset = myUtility.distance(thexyz.x, thexyz.y, p0.x, p0.y)
                offsetLevel.Add(thex1)
                s1 = Nothing
            Next

        Else
            ' Here x is taken directly as the offset across the section.
            offsetLevel = New List(Of xyzoffset)
            Dim thex1 As xyzoffset, s1 As xyzoffset, p0 As clsSectionPoint0
            For Each p0 In pts
                thex1 = New xyzoffset

                offsetLevel.Add(thex1)
                s1 = thex1
                s1.x = p0.x
                s1.y = p0.y
                s1.z = p0.z
                s1.offset = p0.x
                s1.level = p0.z
                s1 = Nothing
            Next
        End If
        ' The checks run in a fixed order, and each works on the lists left by the one before.
        separateLeftRight()
        If checkGrade1 Then
            checkGrades1(leftSide)
            checkGrades1(rightSide)
        End If
        If checkHeight2 Then
            checkHeights2(leftSide)
            checkHeights2(rightSide)
        End If
        If checkOffset3 Then
            checkOffsets3()
        End If
        If checkChordOffsetTol4 Then
            checkChordMaxHeightOffset4(leftSide)
            checkChordMaxHeightOffset4(rightSide)

        End If
        ' Each side is put in increasing x order, judged from its first two points only, then left
        ' points are written before right points.
        pts.Clear()
        If leftSide.Count >= 2 Then
            If leftSide(0).x > leftSide(1).x Then leftSide.Reverse()

        End If
        If rightSide.Count >= 2 Then
            If rightSide(0).x > rightSide(1).x Then rightSide.Reverse()

        End If
        Dim p01 As clsSectionPoint0
        For Each xypt As xyzoffset In leftSide
            p01 = New clsSectionPoint0
            With p01
                .x = xypt.x
                .y = xypt.y
                .z = xypt.z
            End With
            pts.Add(p01)
        Next
        ' Right points not past the last left x by more than 0.0005 are skipped, which drops the
        ' centre-line point that separateLeftRight puts on both sides. With leftSide empty, every
        ' right point is kept.
        Dim tol As Double = If(leftSide.Count > 0, leftSide(leftSide.Count - 1).x + 0.0005, -1.0E+30)
        For Each xypt As xyzoffset In rightSide
            If xypt.x > tol Then
                p01 = New clsSectionPoint0
                With p01
                    .x = xypt.x
                    .y = xypt.y
                    .z = xypt.z
                End With
                pts.Add(p01)
            End If
        Next

    End Sub
    ''' <summary>
    ''' LtoR and RtoL put every point on leftSide, in the given order or reversed, and leave
    ''' rightSide empty. Otherwise points split by offset sign, and those within 0.001 of zero go to
    ''' both sides.
    ''' </summary>
    Public Sub separateLeftRight()
        leftSide = New List(Of xyzoffset)
        rightSide = New List(Of xyzoffset)
        Select Case cboProcess
            Case "LtoR"
                For Each xyz1 As xyzoffset In offsetLevel
                    leftSide.Add(xyz1)
                Next
            Case "RtoL"
                For Each xyz1 As xyzoffset In offsetLevel
                    leftSide.Add(xyz1)
                Next
                leftSide.Reverse()
            Case Else
                For Each xyz1 As xyzoffset In offsetLevel
                    If xyz1.offset < -0.001 Then
                        leftSide.Add(xyz1)
                    ElseIf xyz1.offset > 0.001 Then
                        rightSide.Add(xyz1)
                    Else
                        leftSide.Add(xyz1)
                        rightSide.Add(xyz1)
                    End If
                Next
                Select Case cboProcess
                    ' With points arriving in increasing offset order, fromCL makes the left side
                    ' run from the centre outward, and fromOutside makes the right side run from
                    ' its outer end inward.
                    Case "fromCL"
                        leftSide.Reverse()
                    Case "fromOutside"
                        rightSide.Reverse()
                    Case Else
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Lists of two points or fewer are left unchanged.
    ''' </summary>
    Private Sub checkHeights2(ByRef currentside As List(Of xyzoffset))
        If currentside.Count > 2 Then checkHeights(currentside, minHeightDiff2)
    End Sub
    Public Sub checkOffsets3()
        If rightSide.Count > 2 Then checkOffsets(rightSide, distTol3)
        If leftSide.Count > 2 Then checkOffsets(leftSide, distTol3)
    End Sub
    ''' <summary>
    ''' Greedy thinning. From the last kept point, the span is extended while findGradeCh stays
    ''' within minGradeCh1. When it fails, the point just before the failing end (secondPt - 1) is
    ''' kept and becomes the new start. The final point is appended unless it was the last one kept.
    ''' </summary>
    Private Sub checkGrades1(ByRef currentList As List(Of xyzoffset))
        If currentList.Count <= 2 Then Exit Sub
        Dim thelist As New List(Of xyzoffset)
        thelist.Add(currentList(0))
        Dim firstPt As Integer = 0
        Dim secondPt As Integer
        Dim finishedCh As Boolean = False
        Dim gradeCh As Double
        Dim firstPtUsed As Integer = 0

        secondPt = firstPt + 2
        Do Until finishedCh
            gradeCh = findGradeCh(firstPt, secondPt, currentList)
            If gradeCh <= minGradeCh1 Then
                secondPt = secondPt + 1
            ElseIf secondPt - 1 > currentList.Count - 1 Then
                finishedCh = True
            Else
                thelist.Add(currentList(secondPt - 1))
                firstPtUsed = secondPt - 1
                firstPt = secondPt - 1
                secondPt = firstPt + 2
                If firstPt >= currentList.Count - 2 Then
                    finishedCh = True
                End If
            End If
        Loop
        If firstPtUsed < currentList.Count - 1 Then thelist.Add(currentList(currentList.Count - 1))
        currentList = thelist
    End Sub
    ''' <summary>
    ''' Same greedy scheme as checkGrades1, with the test being the largest vertical gap between the
    ''' intermediate points and the chord. Example with tolerance 0.05: levels 0, 0.02, 0 at offsets
    ''' 0, 1, 2 give a gap of 0.02, so the span keeps growing.
    ''' </summary>
    Private Sub checkChordMaxHeightOffset4(ByRef currentList As List(Of xyzoffset))

        If currentList.Count <= 2 Then Exit Sub
        Dim thelist As New List(Of xyzoffset)
        thelist.Add(currentList(0))
        Dim firstPt As Integer = 0
        Dim secondPt As Integer
        Dim finishedCh As Boolean = False
        Dim dist As Double
        Dim firstPtUsed As Integer = 0

        secondPt = firstPt + 2
        Do Until finishedCh
            dist = findDist(firstPt, secondPt, currentList)
            If dist <= minOffsetDist4 Then
                secondPt = secondPt + 1
            Else

                thelist.Add(currentList(secondPt - 1))
                firstPtUsed = secondPt - 1

                firstPt = secondPt - 1
                secondPt = firstPt + 2
                ' Stopping once the start reaches the second-to-last point leaves only the last
                ' point to add, which the line below does.
                If firstPt >= currentList.Count - 2 Then
                    finishedCh = True
                End If
            End If
        Loop

        If firstPtUsed < currentList.Count - 1 Then thelist.Add(currentList(currentList.Count - 1))
        currentList = thelist
    End Sub

    ''' <summary>
    ''' Keeps a point when its level differs from the last kept level by more than heightdist, and
    ''' always ends with the original last point. Example with 0.1: levels 10.00, 10.05, 10.20,
    ''' 10.25 keep 10.00 and 10.20, then append 10.25.
    ''' </summary>
    Private Sub checkHeights(ByRef currentlist As List(Of xyzoffset), ByVal heightdist As Double)
        If currentlist.Count <= 2 Then Exit Sub
        Dim newlist As New List(Of xyzoffset), currentlistub As Integer
        newlist.Add(currentlist(0))
        currentlistub = newlist.Count - 1
        Dim tol As Double
        Dim phaseone As Boolean = False
        Dim phasetwo As Boolean = False
        Dim crunchedlast As Boolean = False
        Dim startPt As Integer = 1, endPt As Integer
        Do Until phasetwo
            If startPt > currentlist.Count - 1 Then
                Exit Do
            Else
                For i As Integer = startPt To currentlist.Count - 1
                    If i = currentlist.Count - 1 Then phasetwo = True
                    tol = Math.Abs(currentlist(i).level - newlist(currentlistub).level)

                    If tol > heightdist Then
                        newlist.Add(currentlist(i))
                        currentlistub = newlist.Count - 1
                        startPt = i
                        If i = currentlist.Count - 1 Then crunchedlast = True
                    End If
                Next
            End If
        Loop
        If Not crunchedlast Then newlist.Add(currentlist(currentlist.Count - 1))
        currentlist = newlist

    End Sub

    Private Sub checkOffsets(ByRef currentlist As List(Of xyzoffset), ByVal offsetdist As Double)
        If currentlist.Count <= 2 Then Exit Sub
        Dim newlist As New List(Of xyzoffset), currentlistub As Integer
        newlist.Add(currentlist(0))
        currentlistub = newlist.Count - 1
        Dim tol As Double
        Dim phaseone As Boolean = False
        Dim phasetwo As Boolean = False
        Dim crunchedlast As Boolean = False
        ' A point is kept when its x is more than offsetdist from the last kept x.
        For i As Integer = 1 To currentlist.Count - 1
            tol = Math.Abs(currentlist(i).x - newlist(currentlistub).x)
            If tol > offsetdist Then
                newlist.Add(currentlist(i))
                currentlistub = newlist.Count - 1
                If i = currentlist.Count - 1 Then crunchedlast = True
            End If
        Next
        If Not crunchedlast Then
            ' When the last point was not kept, it takes the place of the last kept point rather
            ' than being appended. Example with offsetdist 1.0 and x of 0, 0.3, 1.2, 1.5: 0 and
            ' 1.2 are kept, then 1.2 is replaced by 1.5. If only the first point was kept, the
            ' last point is appended, so the first is not lost.
            If currentlistub = 0 Then
                newlist.Add(currentlist(currentlist.Count - 1))
            Else
                newlist(currentlistub) = currentlist(currentlist.Count - 1)
            End If
        End If

        currentlist = newlist
    End Sub

    ''' <summary>
    ''' Builds the line through the start and end points in (offset, level) and returns the largest
    ''' vertical distance of the points between them. Example: ends (0,10) and (4,12), middle point
    ''' (2,11.3) gives 0.3. It returns early once the distance passes minOffsetDist4, and returns
    ''' 1.0E+30 past the list end so the caller closes the span.
    ''' </summary>
    Private Function findDist(ByVal startPt As Integer, ByVal endPt As Integer, ByVal currentlist As List(Of xyzoffset)) As Double
        Dim dist As Double = 0, grade As Double
        If endPt > currentlist.Count - 1 Then

            Return 1.0E+30
        End If
        Dim gra As Double, int As Double
        myUtility.createLineEquation(currentlist(startPt).offset, currentlist(startPt).level, currentlist(endPt).offset, currentlist(endPt).level, gra, int)
        For i As Integer = startPt + 1 To endPt - 1
            grade = Math.Abs(currentlist(i).level - (gra * currentlist(i).offset + int))
            dist = Math.Max(grade, dist)
            If dist > minOffsetDist4 Then Return dist

        Next
        Return dist
    End Function

    ''' <summary>
    ''' Returns 1.0E+30 when the span cannot be accepted: when endPt is past the end, when the last
    ''' two segments bend by more than minGradeCh1, or when any slope from startPt differs from the
    ''' start-to-end slope by more than that. Otherwise it returns the largest such difference.
    ''' Example: slopes 0.02 and 0.025 against 0.022 give 0.003.
    ''' </summary>
    Private Function findGradeCh(ByVal startPt As Integer, ByVal endPt As Integer, ByVal currentList As List(Of xyzoffset)) As Double
        Dim grade As Double, grade1 As Double
        If endPt > currentList.Count - 1 Then
            Return 1.0E+30
        End If
        Dim maxGrade As Double = 0
        Dim gradeChange As Double = gradeCh(currentList, endPt)
        If gradeChange > minGradeCh1 Then Return 1.0E+30
        grade1 = myUtility.calcSlope(currentList(startPt).offset, currentList(startPt).level, currentList(endPt).offset, currentList(endPt).level)
        For i As Integer = startPt + 1 To endPt
            grade = myUtility.calcSlope(currentList(startPt).offset, currentList(startPt).level, currentList(i).offset, currentList(i).level)
            gradeChange = Math.Abs(grade1 - grade)
            If gradeChange > minGradeCh1 Then
                maxGrade = 1.0E+30
                Return maxGrade
            End If
            maxGrade = Math.Max(gradeChange, maxGrade)
        Next
        Return maxGrade
    End Function
    ''' <summary>
    ''' Absolute difference between the slopes of the two segments ending at endpt. endpt must be at
    ''' least 2, which holds because callers start it two past the first point.
    ''' </summary>
    Private Function gradeCh(ByVal currentList As List(Of xyzoffset), ByVal endpt As Integer) As Double
        Dim grade As Double = myUtility.calcSlope(currentList(endpt).offset, currentList(endpt).level, currentList(endpt - 1).offset, currentList(endpt - 1).level)
        Dim grade1 As Double = myUtility.calcSlope(currentList(endpt - 1).offset, currentList(endpt - 1).level, currentList(endpt - 2).offset, currentList(endpt - 2).level)
        gradeCh = Math.Abs(grade - grade1)
    End Function


End Class

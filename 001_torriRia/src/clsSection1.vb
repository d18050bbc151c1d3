' Models one road cross-section as a run of points ordered by offset, each with a level, plan x
' and y, a label and a string number, and answers geometric questions about it. Builders such as
' addPoint, addpoints, addPointsInBulk and workOffsetLevelFromXYZ fill the point array. Lookups
' such as FindLevelOnSection, the intersect overloads, maxminlevels, yRange and
' computeSlopeDistance walk adjacent point pairs and expect offsets to rise with index. The table
' xStrings is indexed by string number and records where each string's point sits on this section,
' so builders that place or move points also rewrite those entries. Plan coordinates everywhere
' are x plus offset times sine and y plus offset times cosine. Option Compare Text makes label
' comparisons done with = or Select Case, such as against "C.L." or "NS", ignore case.
Option Compare Text

Public Class clsSection1
    Implements System.IComparable, IUSClipData, IMaxMinBoxes, IBucket, IRoadSUrface
    ''' <summary>
    ''' Live points sit at indices 1 to ptCounter and index 0 is not part of the section. The upper
    ''' bound is often above ptCounter because growth adds 25 spare slots, so loops must stop at
    ''' ptCounter, not UBound.
    ''' </summary>
    Public xsectCLS As sectionTYPEQZ()
    ''' <summary>
    ''' Count of live points. Many readers clamp it to the array's upper bound before indexing.
    ''' newCalculation and deleteSection empty the section by zeroing it and leave the old entries
    ''' in the array.
    ''' </summary>
    Private ptCounter As Integer
    ''' <summary>
    ''' Indexed by string number (stringNumQZ, from zdat.templateIDS.IDNumber). Each entry holds the
    ''' latest point written for that string, plus positionOfPointOnXsect and sectionFlag.
    ''' sectionFlag 1 marks the string as placed on this section, and copyData with checkTrim drops
    ''' points whose entry has flag 0.
    ''' </summary>
    Public xStrings As sectionTYPEQZ()
    Public leftPointDontUse As Integer
    Public rightPointDontUse As Integer

    Public leftProperty As Double
    Public rightProperty As Double
    ''' <summary>
    ''' Plan box of this section, rebuilt from the first and last live points by updateMaxMin or
    ''' returnMaxMin.
    ''' </summary>
    Public maxmin As clsMaxMinVals
    Public maxminboxwithnext As clsMaxMinVals
    Public plottingCode As String

    ''' <summary>
    ''' Rebuilds maxminboxwithnext from lastmax and then folds in this section's maxmin. maxmin must
    ''' already be current (updateMaxMin or returnMaxMin), or the combined box carries stale
    ''' extents.
    ''' </summary>
    Public Sub computemaxminboxwithnext(lastmax As clsMaxMinVals)
        maxminboxwithnext.clear(lastmax)
        maxminboxwithnext.maxMin(maxmin)

    End Sub
    ''' <summary>
    ''' Serialises live points as offset, level, label triplets in index order through appendItem.
    ''' "G17" writes enough digits for each Double to parse back to the same value.
    ''' </summary>
    Public Function makeString() As String

        Dim sbx As New System.Text.StringBuilder
        For i As Integer = 1 To ptCount
            appendItem(sbx, xsectCLS(i).offsetQZ.ToString("G17"))
            appendItem(sbx, xsectCLS(i).levelQZ.ToString("G17"))
            appendItem(sbx, xsectCLS(i).desLabelQZ)

        Next
        Return sbx.ToString


    End Function
    ''' <summary>
    ''' Finds the offset on one side of the centreline where the section reaches a given level. It
    ''' locates the first point labelled "C.L." and walks segments outward: leftward for side "L"
    ''' (pairs j-1, j going down), rightward for "R". The first segment whose level span holds the
    ''' level within 0.0002 is interpolated with level as input and offset as output. Example: C.L.
    ''' at offset 0, level 100, and the next point left at -5, level 98; asking for 99 on "L"
    ''' returns an offset between -5 and 0. False means no C.L. point, another side string, or no
    ''' spanning segment.
    ''' </summary>
    Public Function OffsetAtLevel(level As Double, side As String, ByRef offset As Double) As Boolean
        Dim i As Integer
        Dim off1, lev1 As Double

        If findCODE("C.L.", i, off1, lev1) Then
            Select Case side
                Case "L"
                    For j As Integer = i To 2 Step -1
                        ' The two levels are put in ascending order only for the range test. The
                        ' interpolation still uses the segment's real endpoints, so the offset
                        ' keeps the right orientation.
                        Dim a = xsectCLS(j).levelQZ
                        Dim b = xsectCLS(j - 1).levelQZ
                        If a > b Then
                            swapDouble(a, b)
                        End If
                        If inBetweenWithTolerance(level, a, b, 0.0002) Then
                            myUtility.RoadPtsInterpolate(xsectCLS(j).levelQZ, xsectCLS(j).offsetQZ,
                                                         xsectCLS(j - 1).levelQZ, xsectCLS(j - 1).offsetQZ,
                                                         level, offset)
                            Return True
                        End If
                    Next
                Case "R"
                    ' Stops at ptCounter - 1 so that j + 1 is still a live point.
                    For j As Integer = i To ptCounter - 1
                        Dim a = xsectCLS(j).levelQZ
                        Dim b = xsectCLS(j + 1).levelQZ
                        If a > b Then
                            swapDouble(a, b)
                        End If
                        If inBetweenWithTolerance(level, a, b, 0.0002) Then
                            myUtility.RoadPtsInterpolate(xsectCLS(j).levelQZ, xsectCLS(j).offsetQZ,
                                                         xsectCLS(j + 1).levelQZ, xsectCLS(j + 1).offsetQZ,
                                                         level, offset)
                            Return True
                        End If
                    Next

            End Select

        End If
        Return False
    End Function
    ''' <summary>
    ''' Inclusive test against the end offsets with no tolerance. With fewer than two points both
    ''' ends read as 0, so only offset 0 passes.
    ''' </summary>
    Public Function offsetInRange(offset As Double) As Boolean
        If offset < leftMostOffset() Then Return False
        If offset > rightMostOffset() Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Horizontal width of the first segment, or 1.0 when there are fewer than two points. rbdist
    ''' below does the same for the last segment.
    ''' </summary>
    Public Function lbdist() As Double
        If Not ptCounter > 1 Then Return 1.0
        Return Math.Abs(xsectCLS(1).offsetQZ - xsectCLS(2).offsetQZ)

    End Function
    Public Function rbdist() As Double
        If Not ptCounter > 1 Then Return 1.0
        Return Math.Abs(xsectCLS(ptCounter).offsetQZ - xsectCLS(ptCounter - 1).offsetQZ)

    End Function
    ''' <summary>
    ''' Adds the x of every crossing between the horizontal line at level (from leftxval to
    ''' rightxval) and each section segment, in left-to-right segment order. The list is appended
    ''' to, not cleared, so crossings from several sections can be gathered in one list.
    ''' </summary>
    Public Sub intersect(leftxval As Double, rightxval As Double, level As Double, intersects As List(Of Double)) Implements IUSClipData.intersect
        Dim x5 As Double
        Dim y5 As Double

        For i As Integer = 1 To ptCount - 1
            If myUtility.LineIntersectPts(leftxval, level, rightxval, level, xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                      xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, x5, y5, False, 0.001) Then
                intersects.Add(x5)

            End If
        Next


    End Sub
    ''' <summary>
    ''' Returns the first crossing of the given line with the section, scanning segments from the
    ''' left, with x5 and y5 holding the hit. Running off the end of the loop returns the Function
    ''' default, False.
    ''' </summary>
    Public Function intersect(leftxval As Double, leftlevel As Double, rightxval As Double, rightlevel As Double,
                          ByRef x5 As Double, ByRef y5 As Double) As Boolean

        For i As Integer = 1 To ptCount - 1
            If myUtility.LineIntersectPts(leftxval, leftlevel, rightxval, rightlevel, xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                      xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, x5, y5, False, 0.001) Then
                Return True

            End If
        Next


    End Function
    ''' <summary>
    ''' Like the previous overload, but with the final LineIntersectPts flag set to True and a scan
    ''' direction. Side zero or negative scans segments from the left. Side positive walks point
    ''' pairs (i, i - 1) for i from ptCount - 1 down to 2, so the first hit found is the one met
    ''' first from that end.
    ''' </summary>
    Public Function intersect(side As Integer, x1 As Double, y1 As Double, x2 As Double, y2 As Double,
                          ByRef x5 As Double, ByRef y5 As Double) As Boolean

        If side <= 0 Then
            For i As Integer = 1 To ptCount - 1
                If myUtility.LineIntersectPts(x1, y1, x2, y2, xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                      xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, x5, y5, True, 0.001) Then
                    Return True

                End If
            Next

        Else
            For i As Integer = ptCount - 1 To 2 Step -1
                If myUtility.LineIntersectPts(x1, y1, x2, y2, xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                      xsectCLS(i - 1).offsetQZ, xsectCLS(i - 1).levelQZ, x5, y5, True, 0.001) Then
                    Return True

                End If
            Next
        End If

    End Function
    ''' <summary>
    ''' Intersects a line with the section shifted by xoffset and yoffset, pruning by x range and
    ''' assuming ascending offsets. For side zero or negative it walks segments from the right. It
    ''' returns False as soon as a segment's right point is at or left of the line's smaller x, and
    ''' tests a segment only once its left point is at or left of the line's larger x. Side positive
    ''' mirrors this, walking left to right.
    ''' </summary>
    Public Function intersect(side As Integer, x1 As Double, y1 As Double, x2 As Double, y2 As Double,
                          ByRef x5 As Double, ByRef y5 As Double,
                          xoffset As Double, yoffset As Double) As Boolean
        Dim xmax As Double
        Dim xmin As Double
        If side <= 0 Then
            xmax = Math.Max(x1, x2)
            xmin = Math.Min(x1, x2)

            For i As Integer = ptCount To 2 Step -1
                If leftOf(xmin, xsectCLS(i).offsetQZ - xoffset) Then Return False
                If leftOf(xmax, xsectCLS(i - 1).offsetQZ - xoffset) Then
                    If myUtility.LineIntersectPts(x1, y1, x2, y2,
                                      xsectCLS(i).offsetQZ - xoffset, xsectCLS(i).levelQZ - yoffset,
                                      xsectCLS(i - 1).offsetQZ - xoffset, xsectCLS(i - 1).levelQZ - yoffset, x5, y5, False, 0.001) Then
                        Return True

                    End If
                End If
            Next

        Else
            ' xmin1 holds the line's larger x and xmax1 its smaller x. The loop returns False once
            ' a segment's left point is at or beyond the larger x, and tests only segments whose
            ' right point reaches the smaller x.
            Dim xmin1 As Double = Math.Max(x1, x2)
            Dim xmax1 As Double = Math.Min(x1, x2)
            For i As Integer = 2 To ptCount
                If rightOf(xmin1, xsectCLS(i - 1).offsetQZ - xoffset) Then Return False
                If rightOf(xmax1, xsectCLS(i).offsetQZ - xoffset) Then
                    If myUtility.LineIntersectPts(x1, y1, x2, y2,
                                                  xsectCLS(i).offsetQZ - xoffset, xsectCLS(i).levelQZ - yoffset,
                                  xsectCLS(i - 1).offsetQZ - xoffset, xsectCLS(i - 1).levelQZ - yoffset, x5, y5, False, 0.001) Then
                        Return True

                    End If
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' True when rightmostpoint is at or right of rightStartPt, allowing 0.0001. For rightStartPt
    ''' 5.0, the value 4.99995 passes and 4.9998 does not.
    ''' </summary>
    Public Function rightOf(rightStartPt As Double, rightmostpoint As Double) As Boolean
        If rightmostpoint >= rightStartPt - 0.0001 Then Return True
        Return False

    End Function
    ''' <summary>
    ''' Mirror of rightOf: true when leftmostpoint is at or left of leftStartPt plus 0.0001.
    ''' </summary>
    Public Function leftOf(leftStartPt As Double, leftmostpoint As Double) As Boolean
        If leftmostpoint <= leftStartPt + 0.0001 Then Return True
        Return False

    End Function
    ''' <summary>
    ''' Adds a point before the current first point. The array grows if needed, and each live point
    ''' moves up one index with its xStrings position updated. Slot 1, which still carries the old
    ''' first point's values, becomes the new point 0.001 further left at the same level, with plan
    ''' x and y from that offset and label and string number from code. Example: a first point at
    ''' -12.0, level 54.3 gives a new point at -12.001, level 54.3. Exceptions are caught and
    ''' dropped, by which time ptCounter has already been raised.
    ''' </summary>
    Public Sub insertAtStart(code As String, x As Double, y As Double, sina As Double, cosa As Double)
        Dim stringID As Integer
        Try
            ptCounter += 1
            ' Growing whenever the upper bound is not above the new count leaves at least 25 spare
            ' slots, so repeated inserts rarely reallocate.
            If Not UBound(xsectCLS) > ptCounter Then
                ReDim Preserve xsectCLS(ptCounter + 25)
            End If

            For i As Integer = ptCounter - 1 To 1 Step -1
                xsectCLS(i + 1) = xsectCLS(i)
                stringID = xsectCLS(i + 1).stringNumQZ
                ' xStrings is widened on demand so that a string number past its end does not
                ' throw.
                If stringID > UBound(xStrings) Then ReDim Preserve xStrings(stringID)
                xStrings(stringID).positionOfPointOnXsect = i + 1
                xStrings(stringID).sectionFlag = 1

            Next
            xsectCLS(1).offsetQZ -= 0.001
            xsectCLS(1).xQZ = x + xsectCLS(1).offsetQZ * sina
            xsectCLS(1).yQZ = y + xsectCLS(1).offsetQZ * cosa
            xsectCLS(1).desLabelQZ = code
            stringID = zdat.templateIDS.IDNumber(code)
            If stringID > UBound(xStrings) Then ReDim Preserve xStrings(stringID)
            xsectCLS(1).stringNumQZ = stringID
            xStrings(stringID) = xsectCLS(1)
            xStrings(stringID).positionOfPointOnXsect = 1
            xStrings(stringID).sectionFlag = 1


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Appends a point 0.001 right of the current last point, at that point's level. Its plan x and
    ''' y follow the bearing, and its xStrings entry gets flag 1 and position ptCounter. Example: a
    ''' last point at 15.0, level 52.1 gives a new point at 15.001, level 52.1. Exceptions are
    ''' swallowed.
    ''' </summary>
    Public Sub insertAtEnd(code As String, x As Double, y As Double, sina As Double, cosa As Double)
        Dim stringID As Integer
        Try
            ptCounter += 1
            If Not UBound(xsectCLS) > ptCounter Then
                ReDim Preserve xsectCLS(ptCounter + 25)
            End If

            xsectCLS(ptCounter).offsetQZ = xsectCLS(ptCounter - 1).offsetQZ + 0.001
            xsectCLS(ptCounter).levelQZ = xsectCLS(ptCounter - 1).levelQZ
            xsectCLS(ptCounter).xQZ = x + xsectCLS(ptCounter).offsetQZ * sina
            xsectCLS(ptCounter).yQZ = y + xsectCLS(ptCounter).offsetQZ * cosa
            xsectCLS(ptCounter).desLabelQZ = code
            stringID = zdat.templateIDS.IDNumber(code)
            If stringID > UBound(xStrings) Then ReDim Preserve xStrings(stringID)
            xsectCLS(ptCounter).stringNumQZ = stringID
            xStrings(stringID) = xsectCLS(ptCounter)
            xStrings(stringID).positionOfPointOnXsect = ptCounter
            xStrings(stringID).sectionFlag = 1

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Sets deleteLink to 1 on every live point and to 0 on each one's xStrings entry. deletelinks
    ''' below sets both to 1.
    ''' </summary>
    Public Sub resetlinks()
        Dim pointer As Integer

        For i As Integer = 1 To ptCount
            'Return whole string
            xsectCLS(i).deleteLink = 1
            pointer = xsectCLS(i).stringNumQZ
            xStrings(pointer).deleteLink = 0

        Next

    End Sub
    Public Sub deletelinks()
        Dim pointer As Integer

        For i As Integer = 1 To ptCount
            'Delete whole string
            xsectCLS(i).deleteLink = 1
            pointer = xsectCLS(i).stringNumQZ
            xStrings(pointer).deleteLink = 1

        Next
    End Sub
    ''' <summary>
    ''' Default property, so section(3) reads or writes the level of index 3. The index is cast from
    ''' Object to Integer and is not checked against ptCounter.
    ''' </summary>
    Default Public Property xsectLevel(ByVal position As Object) As Double
        Get
            'This returns the level at the position in the array. Position is the index, not the offset.
            Return xsectCLS(CType(position, Integer)).levelQZ
        End Get
        Set(ByVal Value As Double)
            xsectCLS(CType(position, Integer)).levelQZ = Value
        End Set
    End Property
    ''' <summary>
    ''' Suits arrays already cut to exactly the live points, as copyData's trim branch does.
    ''' </summary>
    Public Sub setPtCountToUbound()
        ptCounter = UBound(xsectCLS)
    End Sub

    Public Property ptCount() As Integer
        Get
            Return ptCounter
        End Get
        Set(ByVal Value As Integer)
            ptCounter = Value
        End Set
    End Property
    ''' <summary>
    ''' Gives the highest and lowest level between two offsets given in either order. It gathers
    ''' levels of points inside the window (0.001 tolerance), plus interpolated levels where each
    ''' window end falls within a segment. It stops once a segment's right point passes offset2,
    ''' which relies on ascending offsets. Example: offsets 0, 5, 10 with window 2 to 7 collect the
    ''' point at 5 and values interpolated at 2 and 7. False when nothing is collected, and the
    ''' outputs are then untouched.
    ''' </summary>
    Public Function maxminlevels(offset1 As Double, offset2 As Double,
                             ByRef maxLev As Double, ByRef minLev As Double) As Boolean
        Dim listOfLevels As New List(Of Double)
        Dim level As Double

        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        If offset1 > offset2 Then swapDouble(offset1, offset2)

        Dim leftpos As Integer = 0

        For i As Integer = 1 To ptCounter
            If inBetweenWithTolerance(xsectCLS(i).offsetQZ, offset1, offset2, 0.001) Then
                listOfLevels.Add(xsectCLS(i).levelQZ)
            End If
            If i < ptCounter Then
                If inBetweenWithTolerance(offset1, xsectCLS(i).offsetQZ, xsectCLS(i + 1).offsetQZ, 0.001) Then
                    myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                                 xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, offset1, level)
                    listOfLevels.Add(level)
                End If
                If inBetweenWithTolerance(offset2, xsectCLS(i).offsetQZ, xsectCLS(i + 1).offsetQZ, 0.001) Then
                    myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                                 xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, offset2, level)
                    listOfLevels.Add(level)
                End If

                If offset2 < xsectCLS(i + 1).offsetQZ Then Exit For

            End If
        Next

        If listOfLevels.Count = 0 Then Return False
        maxLev = listOfLevels.Max
        minLev = listOfLevels.Min
        Return True


    End Function
    ''' <summary>
    ''' Copies live points into a fresh array sized ptCounter, leaving slot 0 at its default so the
    ''' result keeps the 1-based layout.
    ''' </summary>
    Public Sub returnsections(ByRef sectiondata As sectionTYPEQZ())
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        ReDim sectiondata(ptCounter)

        For i As Integer = 1 To ptCounter
            sectiondata(i) = xsectCLS(i)

        Next

    End Sub
    ''' <summary>
    ''' Fills thisIsACopy's points from this section. With checkTrim, a point is kept only if its
    ''' string number is inside xStrings, that entry's sectionFlag is not 0 and the entry is not
    ''' trimmed; survivors are packed from index 1 and the array is cut to their number. Without
    ''' checkTrim every live point is copied, and with addNumericToNS each "NS" label becomes "1",
    ''' "2" and so on in index order, so NS, EP, NS becomes 1, EP, 2. Only offset, level, label,
    ''' string number and Plot are carried over.
    ''' </summary>
    Public Sub copyData(ByRef thisIsACopy As clsSection1, checkTrim As Boolean, addNumericToNS As Boolean)
        Dim pointer As Integer
        Dim ok As Boolean
        Dim counter As Integer = 0

        If checkTrim Then
            Dim newpt As Integer = 0
            If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
            ReDim thisIsACopy.xsectCLS(ptCounter)

            For i As Integer = 1 To ptCounter
                pointer = xsectCLS(i).stringNumQZ
                ok = False

                If pointer > UBound(xStrings) Then
                    ok = False
                ElseIf xStrings(pointer).sectionFlag = 0 Then
                    ok = False
                Else
                    ok = Not xStrings(pointer).trimmed
                End If
                If ok Then
                    newpt = newpt + 1
                    thisIsACopy.xsectCLS(newpt).offsetQZ = xsectCLS(i).offsetQZ
                    thisIsACopy.xsectCLS(newpt).levelQZ = xsectCLS(i).levelQZ
                    thisIsACopy.xsectCLS(newpt).desLabelQZ = xsectCLS(i).desLabelQZ
                    thisIsACopy.xsectCLS(newpt).stringNumQZ = xsectCLS(i).stringNumQZ
                    thisIsACopy.xsectCLS(newpt).Plot = xsectCLS(i).Plot

                End If
            Next
            ReDim Preserve thisIsACopy.xsectCLS(newpt)
            thisIsACopy.setPtCountToUbound()

        Else
            If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
            ReDim thisIsACopy.xsectCLS(ptCounter)
            thisIsACopy.ptCount = ptCounter
            For i As Integer = 1 To ptCounter
                thisIsACopy.xsectCLS(i).offsetQZ = xsectCLS(i).offsetQZ
                thisIsACopy.xsectCLS(i).levelQZ = xsectCLS(i).levelQZ
                If addNumericToNS Then
                    If xsectCLS(i).desLabelQZ = "NS" Then
                        counter += 1

                        thisIsACopy.xsectCLS(i).desLabelQZ = counter.ToString
                    Else
                        thisIsACopy.xsectCLS(i).desLabelQZ = xsectCLS(i).desLabelQZ

                    End If
                Else
                    thisIsACopy.xsectCLS(i).desLabelQZ = xsectCLS(i).desLabelQZ
                End If
                thisIsACopy.xsectCLS(i).stringNumQZ = xsectCLS(i).stringNumQZ
                thisIsACopy.xsectCLS(i).Plot = xsectCLS(i).Plot

            Next


        End If
    End Sub
    Public Function leftSection() As sectionTYPEQZ
        Return xsectCLS(1)

    End Function
    Public Function rightSection() As sectionTYPEQZ
        Return xsectCLS(ptCounter)
    End Function
    ''' <summary>
    ''' Midpoint of the end offsets, or 0 for sections with fewer than two points.
    ''' </summary>
    Public Function midOffset() As Double
        Return (leftMostOffset() + rightMostOffset()) / 2.0
    End Function
    ''' <summary>
    ''' Plan coordinates of the first and last live points. An empty section gets -1.0E+30 in all
    ''' four outputs as a sentinel.
    ''' </summary>
    Public Sub returnExtents(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
        If ptCounter < 1 Then
            x1 = -1.0E+30
            y1 = -1.0E+30
            x2 = -1.0E+30
            y2 = -1.0E+30
        Else
            x1 = xsectCLS(1).xQZ
            y1 = xsectCLS(1).yQZ
            x2 = xsectCLS(ptCounter).xQZ
            y2 = xsectCLS(ptCounter).yQZ

        End If

    End Sub
    ''' <summary>
    ''' Offset of the first point, or 0.0 when there are fewer than two points, so a one-point
    ''' section reports 0 rather than its own offset. rightMostOffset behaves the same way, while
    ''' leftMostLevel and rightMostLevel return -1.0E+30 in that case.
    ''' </summary>
    Public Function leftMostOffset() As Double Implements IUSClipData.leftMostOffset
        If Not ptCounter > 1 Then
            Return 0.0
        End If
        Return xsectCLS(1).offsetQZ

    End Function
    Public Function leftMostLevel() As Double
        If Not ptCounter > 1 Then
            Return -1.0E+30
        End If
        Return xsectCLS(1).levelQZ

    End Function
    Public Function rightMostOffset() As Double Implements IUSClipData.rightMostOffset
        If Not ptCounter > 1 Then
            Return 0.0
        End If
        Return xsectCLS(ptCounter).offsetQZ

    End Function
    ''' <summary>
    ''' Level range over all live points. An empty section leaves minY and maxY as the caller passed
    ''' them.
    ''' </summary>
    Public Sub yRange(ByRef minY As Double, ByRef maxY As Double)
        If ptCount = 0 Then Exit Sub
        minY = 1.0E+30
        maxY = -1.0E+30

        For i As Integer = 1 To ptCount
            minY = Math.Min(xsectCLS(i).levelQZ, minY)
            maxY = Math.Max(xsectCLS(i).levelQZ, maxY)

        Next

    End Sub
    ''' <summary>
    ''' Level range over the part of the section between xmin and xmax. Levels of points inside the
    ''' window (0.001 tolerance) count, plus interpolated levels at xmin or xmax when either lies in
    ''' the segment leading up to such a point. If no point falls inside, minY stays at its 1.0E+30
    ''' start, above the 1.0E+16 threshold, and the two ends are looked up with FindLevelOnSection
    ''' instead; this covers a window inside a single segment. The outputs are written only when
    ''' some level was found.
    ''' </summary>
    Public Sub yRange(ByRef aminY As Double, ByRef amaxY As Double, xmin As Double, xmax As Double)
        Dim minY As Double = 1.0E+30
        Dim maxY As Double = -1.0E+30
        Dim lev As Double
        Dim pos As Integer

        For i As Integer = 1 To ptCount
            If inBetweenWithTolerance(xsectCLS(i).offsetQZ, xmin, xmax, 0.001) Then
                minY = Math.Min(xsectCLS(i).levelQZ, minY)
                maxY = Math.Max(xsectCLS(i).levelQZ, maxY)
                If i > 1 Then
                    If inBetweenWithTolerance(xmin, xsectCLS(i - 1).offsetQZ, xsectCLS(i).offsetQZ, 0.001) Then
                        myUtility.RoadPtsInterpolate(xsectCLS(i - 1).offsetQZ, xsectCLS(i - 1).levelQZ, xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ, xmin, lev)
                        minY = Math.Min(lev, minY)
                        maxY = Math.Max(lev, maxY)
                    End If
                    If inBetweenWithTolerance(xmax, xsectCLS(i - 1).offsetQZ, xsectCLS(i).offsetQZ, 0.001) Then
                        myUtility.RoadPtsInterpolate(xsectCLS(i - 1).offsetQZ, xsectCLS(i - 1).levelQZ, xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ, xmax, lev)
                        minY = Math.Min(lev, minY)
                        maxY = Math.Max(lev, maxY)
                    End If

                End If


            End If
        Next

        If minY > 1.0E+16 Then
            If FindLevelOnSection(xmin, lev, pos) Then
                minY = Math.Min(lev, minY)
                maxY = Math.Max(lev, maxY)

            End If
            If FindLevelOnSection(xmax, lev, pos) Then
                minY = Math.Min(lev, minY)
                maxY = Math.Max(lev, maxY)

            End If


        End If

        If minY < 1.0E+16 Then
            aminY = minY
            amaxY = maxY
        End If

    End Sub

    Public Function rightMostLevel() As Double
        If Not ptCounter > 1 Then
            Return -1.0E+30
        End If
        Return xsectCLS(ptCounter).levelQZ

    End Function

    ''' <summary>
    ''' Array form of copyData. It uses the same trim filter, but also copies profileStuff, and
    ''' without checkTrim also the trimmed flag. There is no NS renumbering, and the caller's array
    ''' ends sized to exactly the copied points.
    ''' </summary>
    Public Sub copyData(ByRef thisIsACopy As sectionTYPEQZ(), Optional checkTrim As Boolean = False)
        Dim pointer As Integer
        Dim ok As Boolean

        If checkTrim Then
            Dim newCounter As Integer = 0
            If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
            ReDim thisIsACopy(ptCounter)


            For i As Integer = 1 To ptCounter
                pointer = xsectCLS(i).stringNumQZ
                ok = False

                If pointer > UBound(xStrings) Then
                    ok = False
                ElseIf xStrings(pointer).sectionFlag = 0 Then
                    ok = False
                Else
                    ok = Not xStrings(pointer).trimmed
                End If
                If ok Then
                    newCounter = newCounter + 1
                    thisIsACopy(newCounter).offsetQZ = xsectCLS(i).offsetQZ
                    thisIsACopy(newCounter).levelQZ = xsectCLS(i).levelQZ
                    thisIsACopy(newCounter).desLabelQZ = xsectCLS(i).desLabelQZ
                    thisIsACopy(newCounter).stringNumQZ = xsectCLS(i).stringNumQZ
                    thisIsACopy(newCounter).Plot = xsectCLS(i).Plot
                    thisIsACopy(newCounter).profileStuff = xsectCLS(i).profileStuff

                End If
            Next
            ReDim Preserve thisIsACopy(newCounter)

        Else
            If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
            ReDim thisIsACopy(ptCounter)

            For i As Integer = 1 To ptCounter
                thisIsACopy(i).offsetQZ = xsectCLS(i).offsetQZ
                thisIsACopy(i).levelQZ = xsectCLS(i).levelQZ
                thisIsACopy(i).desLabelQZ = xsectCLS(i).desLabelQZ
                thisIsACopy(i).stringNumQZ = xsectCLS(i).stringNumQZ
                thisIsACopy(i).Plot = xsectCLS(i).Plot
                thisIsACopy(i).trimmed = xsectCLS(i).trimmed
                thisIsACopy(i).profileStuff = xsectCLS(i).profileStuff

            Next


        End If

    End Sub

    ''' <summary>
    ''' Starts empty with one-slot arrays (index 0 only), so UBound-based growth in the builders
    ''' works from the first point.
    ''' </summary>
    Public Sub New()
        ptCounter = 0
        ReDim xsectCLS(0)
        ReDim xStrings(0)
        maxmin = New clsMaxMinVals
        maxminboxwithnext = New clsMaxMinVals
    End Sub

    ''' <summary>
    ''' Empties the section by count only. Stored points stay in the array until later adds
    ''' overwrite them.
    ''' </summary>
    Public Sub newCalculation()
        ptCounter = 0

    End Sub
    ''' <summary>
    ''' Sorts the live points by ascending offset in place. The positionOfPointOnXsect values in
    ''' xStrings are not updated.
    ''' </summary>
    Public Sub sortXsect()
        PBSortX(xsectCLS, ptCounter, 1)
    End Sub
    ''' <summary>
    ''' Gapped exchange sort on offsetQZ over indices minRow to MaxRow. Each pass compares elements
    ''' step_value apart and repeats until a pass makes no swap, then the step is halved, the last
    ''' pass using a step of 1. The comparison uses strict &gt;, so equal offsets are never swapped
    ''' with each other directly.
    ''' </summary>
    Private Sub PBSortX(ByRef SortArray As sectionTYPEQZ(), ByVal MaxRow As Integer,
                    Optional ByVal minRow As Integer = 1)

        ' This part of the procedure sets up the step value,
        ' which decreases by half with each pass.
        Dim step_value As Integer = (MaxRow - minRow + 1) \
            2

        ' This loop continues as long as the step value is
        ' greater than zero.
        Do While step_value > 0
            ' Set boundary limit.
            Dim boundary As Integer = MaxRow - step_value

            ' Set switch value to reset when needed.
            Dim switch As Integer

            ' The following loop repeats until no more
            ' switches are made for the boundary value.
            Do
                ' Reset switch value.
                switch = 0

                ' Scan all elements below boundary.
                For i As Integer = minRow To boundary
                    ' Perform switch if elements are out
                    ' of order.
                    If SortArray(i).offsetQZ >
                                 SortArray(
                                 i +
                                 step_value).offsetQZ Then

                        Dim hold As sectionTYPEQZ =
                                SortArray(i)
                        SortArray(i) =
                                SortArray(
                                i +
                                step_value)
                        SortArray(
                            i +
                            step_value) =
                                hold

                        ' Set switch value. This indicates
                        ' a switch was made and sorting
                        ' is not yet complete.
                        switch = i
                    End If
                Next

                ' Create new smaller boundary.
                boundary = switch - step_value

            Loop Until switch = 0

            ' Reset for next pass.
            step_value = step_value \ 2
        Loop

    End Sub
    ''' <summary>
    ''' Appends a point unless its offset is within 0.0001 of the current last point, in which case
    ''' it is ignored; adding 5.00005 after 5.0 does nothing. Only the last point is checked, so
    ''' points must arrive in ascending offset order to keep the section ordered.
    ''' </summary>
    Public Sub addPoint(newPt As sectionTYPEQZ)
        If ptCounter > 0 Then
            If Math.Abs(xsectCLS(ptCounter).offsetQZ - newPt.offsetQZ) < 0.0001 Then Exit Sub
        End If

        ptCounter += 1
        ' The < means the slot at the upper bound is never filled here; reaching it triggers
        ' growth by 25.
        If ptCounter < UBound(xsectCLS) Then
            xsectCLS(ptCounter) = newPt
        Else
            ReDim Preserve xsectCLS(ptCounter + 25)
            xsectCLS(ptCounter) = newPt
        End If

    End Sub

    ''' <summary>
    ''' Replaces each live level with its absolute value, so -3.2 becomes 3.2.
    ''' </summary>
    Public Sub absoluteValues()
        For i As Integer = 1 To ptCounter
            xsectCLS(i).levelQZ = Math.Abs(xsectCLS(i).levelQZ)
        Next i
    End Sub

    ''' <summary>
    ''' Replaces the section with the list's points in an array sized to the list plus 10. A point
    ''' is kept only if its offset exceeds the last kept one by more than 0.001, so the list must
    ''' already be ascending; out-of-order and near-duplicate points are dropped. Example: offsets
    ''' 0, 0.0005, 2, 1.5 keep only 0 and 2. xStrings is not touched.
    ''' </summary>
    Public Sub addpoints(sectlist As List(Of sectionTYPEQZ))
        Dim newPt As sectionTYPEQZ
        ReDim xsectCLS(sectlist.Count + 10)
        ptCounter = 0
        Dim lastdist As Double = -1.0E+30

        For Each newPt In sectlist
            If newPt.offsetQZ > lastdist + 0.001 Then
                lastdist = newPt.offsetQZ
                ptCounter += 1
                xsectCLS(ptCounter) = newPt
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same filter as addpoints, applied to profile points with chainage as the offset. Each kept
    ''' point takes the source's level and plan x and y, is marked Plot "Y", and keeps the source
    ''' point in profileStuff.
    ''' </summary>
    Public Sub addpointsProfile(sectlist As List(Of clsProfilePlotOnePt0))
        Dim sectnew As sectionTYPEQZ
        ReDim xsectCLS(sectlist.Count + 10)
        ptCounter = 0
        Dim lastdist As Double = -1.0E+30

        For Each newPt As clsProfilePlotOnePt0 In sectlist
            If newPt.chainage > lastdist + 0.001 Then
                lastdist = newPt.chainage
                ptCounter += 1
                sectnew = New sectionTYPEQZ
                sectCheck(169) = 1

                sectnew.profileStuff = newPt
                sectnew.offsetQZ = newPt.chainage
                sectnew.levelQZ = newPt.level
                sectnew.xQZ = newPt.x
                sectnew.yQZ = newPt.y
                sectnew.Plot = "Y"
                xsectCLS(ptCounter) = sectnew
            End If

        Next

    End Sub
    ''' <summary>
    ''' Rebuilds the section from calcs(leftPoint to rightPoint). Each copied point gets plan x and
    ''' y along the bearing from (x, y) and is registered in xStrings (flag 1, position) and in
    ''' usedStringList by string number. Both tables are widened to the template's label count, and
    ''' all sectionFlags from index 1 up are first reset to 0, so only strings placed in this pass
    ''' read as present. The x and y written into calcs change the caller's array too. Errors are
    ''' logged through debugPrintException, and the points added so far remain.
    ''' </summary>
    Public Sub addPointsInBulk(leftPoint As Integer, rightPoint As Integer,
                               calcs() As sectionTYPEQZ, x As Double, y As Double, cosA As Double, sinA As Double,
                               ByRef usedStringList As Integer(), funnyStuff As clsSubGradeFunnyStuff)
        Dim stringNo As Integer
        Dim offsetDistance As Double
        Dim doFunny As Boolean

        If funnyStuff Is Nothing Then
            doFunny = False
        Else
            doFunny = True
        End If
        Try

            ptCounter = 0
            If UBound(usedStringList) < zdat.templateIDS.numberOfLabels() Then
                ReDim Preserve usedStringList(zdat.templateIDS.numberOfLabels())
            End If

            If UBound(xStrings) < zdat.templateIDS.numberOfLabels() Then
                ReDim Preserve xStrings(zdat.templateIDS.numberOfLabels())
            End If

            For j As Integer = 1 To UBound(xStrings)
                xStrings(j).sectionFlag = 0
            Next

            Dim leftFlag As Boolean = False
            Dim rightFlag As Boolean = False
            For j As Integer = leftPoint To rightPoint
                ' When funnyStuff is supplied, funnyStuff.omitForMinWidth may skip a point based
                ' on its label, its neighbour's label and their offset gap. From index 200 up,
                ' each point is checked against the next one until the first omission, and all
                ' later points are kept. Below 200, every point is checked against the previous
                ' one. This reads calcs(j + 1) and calcs(j - 1), so calcs needs an entry one
                ' beyond the range on each side that is checked.
                If doFunny Then
                    If j >= 200 Then
                        If Not rightFlag Then
                            offsetDistance = Math.Abs(calcs(j).offsetQZ - calcs(j + 1).offsetQZ)
                            If funnyStuff.omitForMinWidth(calcs(j).desLabelQZ, calcs(j + 1).desLabelQZ, offsetDistance) Then
                                'don't include
                                rightFlag = True
                                Continue For
                            End If
                        End If
                    Else
                        If Not leftFlag Then
                            offsetDistance = Math.Abs(calcs(j).offsetQZ - calcs(j - 1).offsetQZ)
                            If funnyStuff.omitForMinWidth(calcs(j).desLabelQZ, calcs(j - 1).desLabelQZ,
                                                          offsetDistance) Then
                                Continue For
                            End If
                        End If
                    End If
                End If
                ' The count rises only for points that survive, so the positions stored in
                ' xStrings match xsectCLS indices.
                ptCounter += 1
                calcs(j).xQZ = x + calcs(j).offsetQZ * sinA
                calcs(j).yQZ = y + calcs(j).offsetQZ * cosA
                stringNo = calcs(j).stringNumQZ
                usedStringList(stringNo) = 1
                xStrings(stringNo) = calcs(j)
                xStrings(stringNo).sectionFlag = 1
                xStrings(stringNo).positionOfPointOnXsect = ptCounter
                If ptCounter < UBound(xsectCLS) Then
                    xsectCLS(ptCounter) = calcs(j)
                Else
                    ReDim Preserve xsectCLS(ptCounter + 25)
                    xsectCLS(ptCounter) = calcs(j)
                End If
            Next

        Catch ex As Exception
            debugPrintException(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Plain variant that copies calcs(leftPoint to rightPoint) into the section with plan x and y
    ''' along the bearing. It writes those x and y back into calcs as well and leaves xStrings
    ''' untouched.
    ''' </summary>
    Public Sub addPointsInBulk(leftPoint As Integer, rightPoint As Integer,
                               calcs() As sectionTYPEQZ, x As Double, y As Double, cosA As Double, sinA As Double)
        Try
            ptCounter = 0
            For j As Integer = leftPoint To rightPoint
                ptCounter += 1
                calcs(j).xQZ = x + calcs(j).offsetQZ * sinA
                calcs(j).yQZ = y + calcs(j).offsetQZ * cosA
                If ptCounter < UBound(xsectCLS) Then
                    xsectCLS(ptCounter) = calcs(j)
                Else
                    ReDim Preserve xsectCLS(ptCounter + 25)
                    xsectCLS(ptCounter) = calcs(j)
                End If
            Next

        Catch ex As Exception
            debugPrintException(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the section from the points where a section line cuts a triangulated surface. Each
    ''' offset is myUtility.distance from (p1(0), p1(1)) to the point, minus leftwidth, so a
    ''' distance of 35 with leftwidth 20 gives offset 15. With no cut points, a three-point
    ''' placeholder is appended instead: "NoData" at offsets -40 and 40 at level 96, "C.L." at 0 at
    ''' level 100, with centreLevel set to 100. Otherwise centreLevel gets the centreline level,
    ''' either from a cut point at offset 0 or interpolated where offsets pass from negative to
    ''' positive.
    ''' </summary>
    Public Sub workOffsetLevelFromXYZ(surface As clsDelaunay, sectXYZ As clsSectionPoint1, p1() As Double,
                                      x As Double, y As Double, leftwidth As Double,
                                      ByRef centreLevel As Double,
                                      findCode As Boolean, lookupCodes As clsCodePlotItem1, isDatum As Boolean)
        Dim dist As Double
        Dim plotSection As sectionTYPEQZ
        Dim numberOfPoints As Integer
        Dim codesBit As String
        Dim bit() As String

        numberOfPoints = sectXYZ.cutPts.Count
        If numberOfPoints = 0 Then
            plotSection = New sectionTYPEQZ
            sectCheck(170) = 1

            plotSection.levelQZ = 96.0
            plotSection.offsetQZ = -40.0
            plotSection.desLabelQZ = "NoData"
            addPoint(plotSection)

            plotSection = New sectionTYPEQZ
            sectCheck(171) = 1

            plotSection.levelQZ = 100.0
            plotSection.offsetQZ = 0.0
            plotSection.desLabelQZ = "C.L."
            addPoint(plotSection)

            plotSection = New sectionTYPEQZ
            sectCheck(172) = 1

            plotSection.levelQZ = 96.0
            plotSection.offsetQZ = 40.0
            plotSection.desLabelQZ = "NoData"
            addPoint(plotSection)

            centreLevel = 100.0


        Else
            ' The starting size is only an estimate, since addPoint grows the array as needed.
            ' newCalculation then resets the count.
            ReDim xsectCLS(CInt(2 + numberOfPoints / 3))
            Me.newCalculation()
            For i As Integer = 0 To numberOfPoints - 1

                dist = myUtility.distance(p1(0), p1(1), sectXYZ.cutPts(i).x, sectXYZ.cutPts(i).y) - leftwidth

                If ptCounter > 0 Then
                    ' When the walk passes offset 0 between two cut points, a "C.L." point is
                    ' inserted at offset 0 with a level interpolated between them, and that level
                    ' becomes centreLevel. Its Plot is "Y" only when codes are being looked up.
                    If xsectCLS(ptCounter).offsetQZ < 0.0 And dist > 0.0 Then
                        myUtility.RoadPtsInterpolate(xsectCLS(ptCounter).offsetQZ,
                                                     xsectCLS(ptCounter).levelQZ,
                                                     dist,
                                                     sectXYZ.cutPts(i).z,
                                                     0.0,
                                                     centreLevel)

                        plotSection = New sectionTYPEQZ
                        sectCheck(173) = 1

                        plotSection.offsetQZ = 0.0
                        plotSection.levelQZ = centreLevel
                        plotSection.desLabelQZ = "C.L."
                        plotSection.Plot = "N"
                        If findCode Then
                            plotSection.Plot = "Y"
                        End If

                        Me.addPoint(plotSection)

                    End If

                End If

                plotSection = New sectionTYPEQZ
                sectCheck(174) = 1

                plotSection.xQZ = sectXYZ.cutPts(i).x
                plotSection.yQZ = sectXYZ.cutPts(i).y
                plotSection.offsetQZ = dist
                plotSection.levelQZ = sectXYZ.cutPts(i).z
                plotSection.desLabelQZ = "NS"
                plotSection.Plot = "N"

                ' The surface code comes back as "code*flags". A Y in the flags part sets Plot
                ' "Y", and the Y or N is stripped before the label is rebuilt from the first two
                ' parts, so "EP*Y" becomes "EP*" with Plot "Y". Any parts after a second star are
                ' dropped.
                If findCode Then
                    plotSection.desLabelQZ = surface.findCodeFromTriangle(sectXYZ.cutPts(i).triangleNo,
                             sectXYZ.cutPts(i).x, sectXYZ.cutPts(i).y, 0.003)

                    bit = Split(plotSection.desLabelQZ, "*")
                    plotSection.Plot = "N"
                    If UBound(bit) >= 1 Then
                        If InStr(bit(1), "Y") > 0 Then ' if OK to plot has already been set
                            plotSection.Plot = "Y"
                            bit(1) = Replace(bit(1), "Y", "")

                        Else
                            bit(1) = Replace(bit(1), "N", "")
                        End If
                        plotSection.desLabelQZ = bit(0) & "*" & bit(1)

                    End If

                End If

                ' A cut point on the centreline sets centreLevel, and if it has no code or only
                ' "NS" it is relabelled "C.L.".
                If Math.Abs(plotSection.offsetQZ) < 0.00001 Then
                    centreLevel = plotSection.levelQZ
                    If plotSection.desLabelQZ = "" Or plotSection.desLabelQZ = "NS" Then
                        plotSection.desLabelQZ = "C.L."
                        plotSection.Plot = "N"
                        If findCode Then
                            plotSection.Plot = "Y"
                        End If
                    End If
                End If

                Me.addPoint(plotSection)

            Next
            ' When codes are looked up, both end points plot. If lookupCodes is supplied, each
            ' interior point plots only when lookupCodes.checkSetting accepts its upper-cased
            ' label for this datum setting.
            If findCode Then
                xsectCLS(1).Plot = "Y"
                xsectCLS(ptCounter).Plot = "Y"

                If lookupCodes IsNot Nothing Then
                    For i As Integer = 2 To ptCounter - 1
                        codesBit = UCase(xsectCLS(i).desLabelQZ)
                        If lookupCodes.checkSetting(codesBit, isDatum) Then
                            xsectCLS(i).Plot = "Y"
                        Else
                            xsectCLS(i).Plot = "N"
                        End If

                    Next
                    ' For datum sections, neighbours closer than 0.015 in offset where either
                    ' plots are reduced to one plotted point, the lower one. Example: level 10.2
                    ' at 4.000 and 10.5 at 4.010 leave only the first plotted, and equal levels
                    ' keep the right-hand point. The pass runs left to right, so a chain of close
                    ' points is settled pairwise in that order.
                    If isDatum Then
                        For i As Integer = 2 To ptCounter
                            Dim var = Math.Abs(xsectCLS(i).offsetQZ - xsectCLS(i - 1).offsetQZ)
                            If var < 0.015 Then
                                If xsectCLS(i - 1).Plot = "Y" Or xsectCLS(i).Plot = "Y" Then
                                    If xsectCLS(i - 1).levelQZ < xsectCLS(i).levelQZ Then
                                        xsectCLS(i - 1).Plot = "Y"
                                        xsectCLS(i).Plot = "N"
                                    Else
                                        xsectCLS(i - 1).Plot = "N"
                                        xsectCLS(i).Plot = "Y"
                                    End If
                                End If

                            End If
                        Next


                    End If

                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds newSect as the stretch of section from DlEFT to DrIGHT, 1-based, with newnum as its
    ''' count; each point is marked Plot "Y" and given a string number from its label. An end point
    ''' labelled "--" is added only where FindLevelOnSection finds that offset on the section. With
    ''' bCopyMiddle, points between the ends are copied in order, skipping any within 0.0005 of the
    ''' previous added point and stopping at the first point past DrIGHT. Example: offsets -10, -5,
    ''' 0, 5, 10 with ends -7 and 3 give -7 (--), -5, 0, 3 (--).
    ''' </summary>
    Public Sub CopySectionTwo(ByRef newSect() As sectionTYPEQZ, ByRef newnum As Integer, ByRef DlEFT As Double,
                          ByRef DrIGHT As Double, ByRef bCopyMiddle As Boolean)

        Dim pos As Integer
        Dim ptr As Integer
        Dim upper As Integer = ptCounter

        ' bCopyMiddle tells whether to copy all points in middle, including OGL or just left and right points.

        newnum = 0
        ReDim newSect(upper + 2)


        Dim level As Double
        If FindLevelOnSection(DlEFT, level, pos) Then
            newnum += 1
            newSect(newnum).levelQZ = level
            newSect(newnum).offsetQZ = DlEFT
            newSect(newnum).desLabelQZ = "--"
            newSect(newnum).stringNumQZ = zdat.templateIDS.IDNumber(newSect(newnum).desLabelQZ)
            newSect(newnum).Plot = "Y"


        End If

        If bCopyMiddle Then
            ' Slot 0 gets a huge offset so that, when no left end was added, the first spacing
            ' check against newSect(newnum) still passes.
            newSect(0).offsetQZ = 1.0E+30
            For ptr = 1 To upper
                If DlEFT <= xsectCLS(ptr).offsetQZ Then
                    If DrIGHT >= xsectCLS(ptr).offsetQZ Then ' ensures correct values off LHS for first time flag
                        If Math.Abs(xsectCLS(ptr).offsetQZ - newSect(newnum).offsetQZ) > 0.0005 Then
                            newnum += 1
                            newSect(newnum).levelQZ = xsectCLS(ptr).levelQZ
                            newSect(newnum).offsetQZ = xsectCLS(ptr).offsetQZ
                            newSect(newnum).desLabelQZ = xsectCLS(ptr).desLabelQZ
                            newSect(newnum).stringNumQZ = zdat.templateIDS.IDNumber(newSect(newnum).desLabelQZ)
                            newSect(newnum).Plot = "Y"

                        End If

                    Else
                        Exit For ' beyond RHS
                    End If
                End If
            Next


        End If

        ' The right end is skipped when the last added point is already within 0.001 of DrIGHT,
        ' and also when nothing at all was added.
        If newnum > 0 Then
            If Math.Abs(DrIGHT - newSect(newnum).offsetQZ) > 0.001 Then
                If FindLevelOnSection(DrIGHT, level, pos) Then
                    newnum += 1
                    newSect(newnum).levelQZ = level
                    newSect(newnum).offsetQZ = DrIGHT
                    newSect(newnum).desLabelQZ = "--"
                    newSect(newnum).stringNumQZ = zdat.templateIDS.IDNumber(newSect(newnum).desLabelQZ)
                    newSect(newnum).Plot = "Y"
                End If

            End If

        End If
        ReDim Preserve newSect(newnum)

    End Sub

    Public Sub deleteSection()
        ptCounter = 0

    End Sub

    ''' <summary>
    ''' Linear scan for the live point nearest the offset, with ties going to the lowest index. An
    ''' empty section returns position 0 and an empty label and leaves nearestOffset unchanged.
    ''' </summary>
    Public Sub findNearestToOffset(offset As Double, ByRef nearestOffset As Double, ByRef position As Integer, ByRef label As String)

        Dim ptr As Integer
        label = ""
        position = 0
        If ptCounter = 0 Then Exit Sub
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        Dim upper As Integer = ptCounter
        Dim dist As Double
        Dim nearestptr As Integer
        Dim nearestdist As Double = 1.0E+30
        For ptr = 1 To upper
            dist = Math.Abs(offset - xsectCLS(ptr).offsetQZ)
            If dist < nearestdist Then
                nearestdist = dist
                nearestptr = ptr
            End If

        Next
        nearestOffset = xsectCLS(nearestptr).offsetQZ
        position = nearestptr
        label = xsectCLS(nearestptr).desLabelQZ

    End Sub
    ''' <summary>
    ''' Index of the point that starts the segment strictly containing the offset. It returns 0 when
    ''' none does, including when the offset equals a point's offset exactly.
    ''' </summary>
    Private Function findLastOffset(ByRef offset As Double) As Integer
        Dim ptr As Integer
        findLastOffset = 0
        For ptr = 1 To ptCounter - 1
            If xsectCLS(ptr).offsetQZ < offset And xsectCLS(ptr + 1).offsetQZ > offset Then
                findLastOffset = ptr
                Exit Function
            End If
        Next

    End Function
    ''' <summary>
    ''' Inserts a plotted point before the first live point whose offset is at or beyond the given
    ''' one, or at the end if there is none. Inserting 5 into 0, 5, 10 gives 0, 5 (new), 5, 10. The
    ''' list's first entry is the new point only to fill slot 0, so the rebuilt array keeps the
    ''' 1-based layout. Plan x and y and xStrings are not set.
    ''' </summary>
    Public Sub insertOffset(offset As Double, level As Double, code As String)

        Dim inserted As Boolean
        Dim newList As New List(Of sectionTYPEQZ)
        Dim newPt As sectionTYPEQZ
        newPt.offsetQZ = offset
        newPt.levelQZ = level
        newPt.desLabelQZ = code
        newPt.Plot = "Y"
        newList.Add(newPt)
        inserted = False

        For i As Integer = 1 To ptCounter
            If Not inserted Then
                If newPt.offsetQZ <= xsectCLS(i).offsetQZ Then
                    inserted = True
                    newList.Add(newPt)
                    newList.Add(xsectCLS(i))
                Else
                    newList.Add(xsectCLS(i))

                End If
            Else
                newList.Add(xsectCLS(i))
            End If
        Next

        If Not inserted Then
            newList.Add(newPt)
        End If

        xsectCLS = newList.ToArray
        ' The upper bound equals the live count because slot 0 holds the placeholder, so the array
        ' ends with no spare slots.
        ptCounter = UBound(xsectCLS)

    End Sub
    ''' <summary>
    ''' Sums the length along the section, in the offset-level plane, between two offsets given in
    ''' either order. The first segment is the one holding offset1, or segment 1 when offset1 is at
    ''' or left of the left end. Whole segments inside the range add their full length, and partial
    ''' ones add the piece from the interpolated point. Example, if myUtility.distance is the plane
    ''' distance: points (0, 0), (3, 4), (6, 4) from 0 to 6 give 5 + 3 = 8. A start at or past the
    ''' right end, or one that fits no segment, returns 0.
    ''' </summary>
    Public Function computeSlopeDistance(offset1 As Double, offset2 As Double) As Double

        Dim total As Double = 0
        If offset1 > offset2 Then swapDouble(offset1, offset2)
        Dim level1 As Double, level2 As Double
        Dim found As Integer = 0
        Dim ok1 As Boolean
        Dim ok2 As Boolean

        ' An offset1 left of the section starts at the first point, so the stretch outside the
        ' section adds nothing.
        If offset1 <= leftMostOffset() Then
            found = 1
        Else
            If offset1 >= rightMostOffset() Then Return 0.0
            For i As Integer = 1 To ptCounter - 1
                If inBetweenWithTolerance(offset1, xsectCLS(i).offsetQZ, xsectCLS(i + 1).offsetQZ, 0.001) Then
                    found = i
                    Exit For
                End If
            Next
        End If

        If found = 0 Then Return 0.0
        For i As Integer = found To ptCounter - 1
            If xsectCLS(i).offsetQZ >= offset1 And xsectCLS(i + 1).offsetQZ <= offset2 Then
                total += myUtility.distance(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ, xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ)
            Else
                ok1 = inBetweenWithTolerance(offset1, xsectCLS(i).offsetQZ, xsectCLS(i + 1).offsetQZ, 0.0001)
                ok2 = inBetweenWithTolerance(offset2, xsectCLS(i).offsetQZ, xsectCLS(i + 1).offsetQZ, 0.0001)
                ' When both range ends lie in one segment, the straight line between the two
                ' interpolated points is added and the sum ends. A segment holding only offset2
                ' adds from its left point to offset2 and also ends the sum.
                If ok1 Or ok2 Then
                    If ok1 And ok2 Then
                        myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                                 xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, offset1, level1)
                        myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                                 xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, offset2, level2)
                        total += myUtility.distance(offset1, level1, offset2, level2)
                        Return total

                    ElseIf ok1 Then
                        myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                                 xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, offset1, level1)
                        total += myUtility.distance(offset1, level1, xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ)
                    Else
                        myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                                 xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ, offset2, level2)
                        total += myUtility.distance(offset2, level2, xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ)
                        Return total
                    End If


                End If

            End If
            If offset1 >= xsectCLS(i + 1).offsetQZ Then

                Exit For
            End If
        Next
        Return total


    End Function

    ''' <summary>
    ''' Same lookup as the fixed-tolerance form below, but using the caller's tolerance for both the
    ''' outside test and the on-point match.
    ''' </summary>
    Public Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer, tolerance As Double) As Boolean

        'This returns the level of the section at the offset and the offset position if on the section
        'if not will return the level of the interpolated point at that offset. The function returns 
        'The function returns true if interpolate was successful, false if offset is outside offsets of the section

        offsetHere = 0
        If ptCounter = 0 Then Return False
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        Dim a As Integer = ptCounter
        If a > UBound(xsectCLS) Then
            ptCounter = UBound(xsectCLS)
            a = ptCounter
        End If

        If offset + tolerance < xsectCLS(1).offsetQZ Then
            'break out as outside section
            Return False

        ElseIf offset - tolerance > xsectCLS(a).offsetQZ Then
            'break out as outside section
            Return False

        End If

        'Do Routine for finding if within a section
        For i As Integer = 1 To a - 1
            If Math.Abs(offset - xsectCLS(i).offsetQZ) < tolerance Then
                'Offset is on the section and it is an actual point on the XS line
                level = xsectCLS(i).levelQZ
                offsetHere = i
                Return True

            ElseIf Math.Abs(offset - xsectCLS(i + 1).offsetQZ) < tolerance Then
                'Offset is on the section and it is an actual point on the XS line
                level = xsectCLS(i + 1).levelQZ
                offsetHere = i + 1
                Return True

            ElseIf xsectCLS(i).offsetQZ < offset And xsectCLS(i + 1).offsetQZ > offset Then
                'interpolate to get levels for this offset
                myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                             xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ,
                                             offset, level)
                Return True

            End If

        Next

        'still to do end points
        If Math.Abs(offset - xsectCLS(a).offsetQZ) < tolerance Then
            'Offset is on the section and it is an actual point on the XS line
            level = xsectCLS(a).levelQZ
            offsetHere = a
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' offsetHere is the point index when the offset matches a point within 0.0001. It stays 0 when
    ''' the level was interpolated, which splitSection relies on to tell the cases apart. Offsets up
    ''' to 0.0001 beyond either end still count as inside, so -10.00005 is found on a section
    ''' starting at -10. The first bracketing segment wins, so offsets are expected to be ascending.
    ''' </summary>
    Public Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean Implements IUSClipData.FindLevelOnSection

        'This returns the level of the section at the offset and the offset position if on the section
        'if not will return the level of the interpolated point at that offset. The function returns 
        'The function returns true if interpolate was successful, false if offset is outside offsets of the section

        offsetHere = 0
        If ptCounter = 0 Then Return False
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        Dim a As Integer = ptCounter
        If a > UBound(xsectCLS) Then
            ptCounter = UBound(xsectCLS)
            a = ptCounter
        End If

        If offset + 0.0001 < xsectCLS(1).offsetQZ Then
            'break out as outside section
            Return False

        ElseIf offset - 0.0001 > xsectCLS(a).offsetQZ Then
            'break out as outside section
            Return False

        End If

        'Do Routine for finding if within a section
        For i As Integer = 1 To a - 1
            If Math.Abs(offset - xsectCLS(i).offsetQZ) < 0.0001 Then
                'Offset is on the section and it is an actual point on the XS line
                level = xsectCLS(i).levelQZ
                offsetHere = i
                Return True

            ElseIf Math.Abs(offset - xsectCLS(i + 1).offsetQZ) < 0.0001 Then
                'Offset is on the section and it is an actual point on the XS line
                level = xsectCLS(i + 1).levelQZ
                offsetHere = i + 1
                Return True

            ElseIf xsectCLS(i).offsetQZ < offset And xsectCLS(i + 1).offsetQZ > offset Then
                'interpolate to get levels for this offset
                myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                             xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ,
                                             offset, level)
                Return True

            End If

        Next

        'still to do end points
        If Math.Abs(offset - xsectCLS(a).offsetQZ) < 0.0001 Then
            'Offset is on the section and it is an actual point on the XS line
            level = xsectCLS(a).levelQZ
            offsetHere = a
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Variant that refuses trimmed points. It returns False when the matched point or either end
    ''' of the bracketing segment is trimmed, though for a matched point level and offsetHere are
    ''' already filled in. Unlike the plain form, it matches a point only when that point starts a
    ''' segment or is the last point.
    ''' </summary>
    Public Function FindLevelOnSectionWithTrim(ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean

        'This returns the level of the section at the offset and the offset position if on the section
        'if not will return the level of the interpolated point at that offset. The function returns 
        'The function returns true if interpolate was successful, false if offset is outside offsets of the section

        offsetHere = 0
        If ptCounter = 0 Then Return False
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        Dim a As Integer = ptCounter
        If a > UBound(xsectCLS) Then
            ptCounter = UBound(xsectCLS)
            a = ptCounter
        End If

        If offset + 0.0001 < xsectCLS(1).offsetQZ Then
            'break out as outside section
            Return False

        ElseIf offset - 0.0001 > xsectCLS(a).offsetQZ Then
            'break out as outside section
            Return False

        End If

        'Do Routine for finding if within a section
        For i As Integer = 1 To a - 1
            If Math.Abs(offset - xsectCLS(i).offsetQZ) < 0.0001 Then
                'Offset is on the section and it is an actual point on the XS line
                level = xsectCLS(i).levelQZ
                offsetHere = i
                If xsectCLS(i).trimmed Then Return False
                Return True

            ElseIf xsectCLS(i).offsetQZ < offset And xsectCLS(i + 1).offsetQZ > offset Then
                'interpolate to get levels for this offset
                If xsectCLS(i).trimmed Or xsectCLS(i + 1).trimmed Then
                    Return False
                End If
                myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                             xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ,
                                             offset, level)
                Return True

            End If

        Next

        'still to do end points
        If Math.Abs(offset - xsectCLS(a).offsetQZ) < 0.0001 Then
            'Offset is on the section and it is an actual point on the XS line
            If xsectCLS(a).trimmed Then Return False
            level = xsectCLS(a).levelQZ
            offsetHere = a
            Return True
        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Variant that reports labels instead of a position. code1 and code2 are the labels of the
    ''' bracketing segment's left and right points, or both are the matched point's label when the
    ''' offset lies on a point.
    ''' </summary>
    Public Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef code1 As String, ByRef code2 As String) As Boolean Implements IUSClipData.FindLevelOnSection

        'This returns the level of the section at the offset and the offset position if on the section
        'if not will return the level of the interpolated point at that offset. The function returns 
        'The function returns true if interpolate was successful, false if offset is outside offsets of the section

        If ptCounter = 0 Then Return False
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        Dim a As Integer = ptCounter
        If a > UBound(xsectCLS) Then
            ptCounter = UBound(xsectCLS)
            a = ptCounter
        End If

        If offset + 0.0001 < xsectCLS(1).offsetQZ Then
            'break out as outside section
            Return False

        ElseIf offset - 0.0001 > xsectCLS(a).offsetQZ Then
            'break out as outside section
            Return False

        End If

        'Do Routine for finding if within a section
        For i As Integer = 1 To a - 1
            If Math.Abs(offset - xsectCLS(i).offsetQZ) < 0.0001 Then
                'Offset is on the section and it is an actual point on the XS line
                level = xsectCLS(i).levelQZ
                code1 = xsectCLS(i).desLabelQZ
                code2 = code1
                Return True

            ElseIf xsectCLS(i).offsetQZ < offset And xsectCLS(i + 1).offsetQZ > offset Then
                'interpolate to get levels for this offset
                myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                             xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ,
                                             offset, level)
                code1 = xsectCLS(i).desLabelQZ
                code2 = xsectCLS(i + 1).desLabelQZ
                Return True

            End If

        Next

        'still to do end points
        If Math.Abs(offset - xsectCLS(a).offsetQZ) < 0.0001 Then
            'Offset is on the section and it is an actual point on the XS line
            level = xsectCLS(a).levelQZ
            code1 = xsectCLS(a).desLabelQZ
            code2 = code1
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Classifies where an offset sits among the points. It returns 0 outside the section or when
    ''' empty, and 99 when on a point (code1 equals code2; offset1 and offset2 are set only when
    ''' that point is not the last). Otherwise it returns 1 or 2 as the left or right point of the
    ''' bracketing segment is nearer, with ties giving 2. Example: offset 3 between points at 0 and
    ''' 10 returns 1, with those two points' labels and offsets.
    ''' </summary>
    Public Function findnearestCodePairs(offset As Double, ByRef code1 As String, ByRef offset1 As Double,
                         ByRef code2 As String, ByRef offset2 As Double) As Integer

        If ptCounter = 0 Then Return 0
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        Dim a As Integer = ptCounter
        If a > UBound(xsectCLS) Then
            ptCounter = UBound(xsectCLS)
            a = ptCounter
        End If

        code1 = ""
        code2 = ""

        If offset + 0.0001 < xsectCLS(1).offsetQZ Then
            'break out as outside section
            Return 0

        ElseIf offset - 0.0001 > xsectCLS(a).offsetQZ Then
            'break out as outside section
            Return 0

        End If

        'Do Routine for finding if within a section
        For i As Integer = 1 To a - 1
            If Math.Abs(offset - xsectCLS(i).offsetQZ) < 0.0001 Then
                'Offset is on the section and it is an actual point on the XS line
                offset1 = xsectCLS(i).offsetQZ
                code1 = xsectCLS(i).desLabelQZ
                offset2 = offset1
                code2 = code1
                Return 99

            ElseIf xsectCLS(i).offsetQZ < offset And xsectCLS(i + 1).offsetQZ > offset Then
                'interpolate to get levels for this offset
                Dim dummy As Double
                myUtility.RoadPtsInterpolate(xsectCLS(i).offsetQZ, xsectCLS(i).levelQZ,
                                             xsectCLS(i + 1).offsetQZ, xsectCLS(i + 1).levelQZ,
                                             offset, dummy)
                code1 = xsectCLS(i).desLabelQZ
                code2 = xsectCLS(i + 1).desLabelQZ
                offset1 = xsectCLS(i).offsetQZ
                offset2 = xsectCLS(i + 1).offsetQZ
                Dim v1 = Math.Abs(offset - offset1)
                Dim v2 = Math.Abs(offset - offset2)
                If v1 < v2 Then
                    Return 1
                Else
                    Return 2
                End If


            End If

        Next

        'still to do end points
        If Math.Abs(offset - xsectCLS(a).offsetQZ) < 0.0001 Then
            'Offset is on the section and it is an actual point on the XS line
            code1 = xsectCLS(a).desLabelQZ
            code2 = code1
            Return 99
        Else
            Return 0

        End If

    End Function
    ''' <summary>
    ''' Finds the outermost points to keep when trimming for a corridor. From the left, leftPosition
    ''' is the first point that is untrimmed, labelled "C.L." or within 0.001 of offset 0, so the
    ''' search never goes past the centreline. The right-hand search mirrors this. The defaults are
    ''' 1 and ptCount when no point qualifies.
    ''' </summary>
    Public Sub findTrimExtentsForCorridor(ByRef leftPosition As Integer, ByRef rightPosition As Integer)

        leftPosition = 1
        rightPosition = ptCount

        For i As Integer = 1 To ptCounter
            If Not xsectCLS(i).trimmed Then
                leftPosition = i
                Exit For
            End If
            If xsectCLS(i).desLabelQZ = "C.L." Then
                leftPosition = i
                Exit For

            End If
            If Math.Abs(xsectCLS(i).offsetQZ) < 0.001 Then
                leftPosition = i
                Exit For
            End If
        Next

        For i As Integer = ptCounter To 1 Step -1
            If Not xsectCLS(i).trimmed Then
                rightPosition = i
                Exit For
            End If
            If xsectCLS(i).desLabelQZ = "C.L." Then
                rightPosition = i
                Exit For
            End If
            If Math.Abs(xsectCLS(i).offsetQZ) < 0.001 Then
                rightPosition = i
                Exit For
            End If
        Next


    End Sub
    ''' <summary>
    ''' Returns the index, offset and level of the first live point whose label equals code,
    ''' ignoring case under Option Compare Text. Outputs are untouched when nothing matches. code is
    ''' ByRef but only read; the next overload does the same without the index.
    ''' </summary>
    Public Function findCODE(ByRef code As String, ByRef position As Integer, ByRef offset As Double, ByRef level As Double) As Boolean
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        For i As Integer = 1 To ptCounter
            If code = xsectCLS(i).desLabelQZ Then
                offset = xsectCLS(i).offsetQZ
                level = xsectCLS(i).levelQZ
                position = i
                Return True
            End If
        Next
        Return False
    End Function
    Public Function findCODE(ByRef code As String, ByRef offset As Double, ByRef level As Double) As Boolean
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)
        For i As Integer = 1 To ptCounter
            If code = xsectCLS(i).desLabelQZ Then
                offset = xsectCLS(i).offsetQZ
                level = xsectCLS(i).levelQZ
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Shifts each live level by adjustBy. With adjustStrings it also shifts every xStrings entry
    ''' from index 1 up, whether or not that string is on this section.
    ''' </summary>
    Public Sub adjustLevels(adjustBy As Double, adjustStrings As Boolean)
        For i As Integer = 1 To ptCount
            xsectCLS(i).levelQZ += adjustBy
        Next
        If adjustStrings Then
            For i As Integer = 1 To UBound(xStrings)
                xStrings(i).levelQZ += adjustBy
            Next
        End If

    End Sub
    ''' <summary>
    ''' Moves the first point whose upper-cased label equals matchingCode to newOffset and newLevel,
    ''' recomputes its plan x and y along the bearing, and copies it into its xStrings entry with
    ''' flag 1. Points are not re-sorted, so moving one past a neighbour leaves offsets out of order
    ''' until sortXsect runs.
    ''' </summary>
    Public Sub adjustSection(ByRef newOffset As Double, ByRef newLevel As Double, ByRef matchingCode As String,
                             x As Double, y As Double, cosA As Double, sinA As Double)
        Dim code As String
        If ptCounter > UBound(xsectCLS) Then ptCounter = UBound(xsectCLS)

        For i As Integer = 1 To ptCount

            With xsectCLS(i)
                code = UCase(.desLabelQZ)
                If code = matchingCode Then
                    .levelQZ = newLevel
                    .offsetQZ = newOffset
                    .xQZ = x + .offsetQZ * sinA
                    .yQZ = y + .offsetQZ * cosA
                    xStrings(.stringNumQZ) = xsectCLS(i)
                    xStrings(.stringNumQZ).sectionFlag = 1
                    Exit For
                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' Cuts the section at splitOffset, keeping the left part here and returning the right part in
    ''' newSection; it returns False when the offset is off the section. On an existing point both
    ''' parts share that point: offsets 0, 5, 10 split at 5 leave 0, 5 here and give 5, 10. Between
    ''' points, an unlabelled point at the interpolated level goes into both parts: splitting at 7
    ''' leaves 0, 5, 7 and gives 7, 10. xStrings is not updated.
    ''' </summary>
    Public Function splitSection(splitOffset As Double, ByRef newSection As clsSection1) As Boolean
        Dim level As Double
        Dim offsetHere As Integer

        If Not FindLevelOnSection(splitOffset, level, offsetHere) Then Return False

        If offsetHere > 0 Then
            newSection = New clsSection1
            For i As Integer = offsetHere To ptCounter
                newSection.addPoint(xsectCLS(i))
            Next
            ptCounter = offsetHere
            Return True


        Else
            offsetHere = findLastOffset(splitOffset)
            newSection = New clsSection1
            Dim point0 As New sectionTYPEQZ
            point0.offsetQZ = splitOffset
            point0.levelQZ = level
            newSection.addPoint(point0)
            For i As Integer = offsetHere + 1 To ptCounter
                newSection.addPoint(xsectCLS(i))
            Next
            ptCounter = offsetHere
            addPoint(point0)
            Return True

        End If


    End Function

    ''' <summary>
    ''' Orders sections by leftmost offset; equal offsets give 0.
    ''' Nothing sorts after this section.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' DirectCast throws if obj is not a clsSection1. Sections with fewer than two points
        ' compare as if they start at offset 0, since leftMostOffset reports 0 for them.
        If obj Is Nothing Then Return -1
        Dim otherSection As clsSection1 = DirectCast(obj, clsSection1)
        If leftMostOffset() < otherSection.leftMostOffset() Then
            Return -1
        ElseIf leftMostOffset() = otherSection.leftMostOffset() Then
            Return 0
        Else
            Return 1
        End If

    End Function

    ''' <summary>
    ''' Draws the section as connected straight lines through wd.Geometry.WorldLine. Each offset and
    ''' level is mapped to plot coordinates by scales.xplot and scales.yplot, relative to the
    ''' centreline offset, datum level and origin. Fewer than two points draw nothing.
    ''' </summary>
    Public Sub draw(scales As clsMySectionPlotScale0, xClOffset As Double, datumLevel As Double, xorigin As Double,
                                      yorigin As Double, wd As Teigha.GraphicsInterface.WorldDraw, br As Teigha.DatabaseServices.Mline)

        Dim pts As New List(Of Teigha.Geometry.Point3d)
        Dim x1 As Double
        Dim y1 As Double

        Dim i As Integer
        Dim upper As Integer = ptCounter
        For i = 1 To upper

            x1 = scales.xplot(xsectCLS(i).offsetQZ, xClOffset, xorigin)
            y1 = scales.yplot(xsectCLS(i).levelQZ, datumLevel, yorigin)
            pts.Add(New Teigha.Geometry.Point3d(x1, y1, 0.0))

        Next
        For i = 0 To pts.Count - 2
            wd.Geometry.WorldLine(pts(i), pts(i + 1))
        Next


    End Sub
    Public Sub initialiseMaxMin() Implements IMaxMinBoxes.initialiseMaxMin

    End Sub
    Public Function overlapswith(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Boolean Implements IMaxMinBoxes.overlapswith

    End Function

    Public Sub updateMaxMin(maxminitem As clsMaxMinVals) Implements IMaxMinBoxes.updateMaxMin

    End Sub

    ''' <summary>
    ''' The box covers only the plan positions of the first and last live points; interior points
    ''' are not visited. At least one point must be present.
    ''' </summary>
    Public Sub updateMaxMin() Implements IMaxMinBoxes.updateMaxMin
        maxmin.clear(xsectCLS(1).xQZ, xsectCLS(1).yQZ, 0.0)
        maxmin.maxMin(xsectCLS(ptCount).xQZ, xsectCLS(ptCount).yQZ)

    End Sub
    ''' <summary>
    ''' Recomputes the box the same way as updateMaxMin and returns the shared maxmin instance.
    ''' </summary>
    Public Function returnMaxMin() As clsMaxMinVals
        maxmin.clear(xsectCLS(1).xQZ, xsectCLS(1).yQZ, 0.0)
        maxmin.maxMin(xsectCLS(ptCount).xQZ, xsectCLS(ptCount).yQZ)
        Return maxmin

    End Function
    Public Sub BucketRoutine() Implements IBucket.BucketRoutine

    End Sub

    Public Sub DummyHolder() Implements IRoadSUrface.DummyHolder


    End Sub

End Class

''' <summary>
''' Holds a road profile as an ordered list of line segments in chainage and level. The profile is
''' built point by point, searched by chainage, clipped to a chainage range, rescaled vertically and
''' written out. addPoint and finishSegment build the list in chainage order, and findLocation
''' depends on that order. findLocation also keeps a cached index, lastSearch, between calls, and
''' createPlottedLineForRange uses it to find both ends of a range. rescale takes its limits from
''' maxMinY, which looks only at visible segments; plot passes the one shared output list to each
''' segment's drawLine.
''' </summary>
Public Class clsCSDPlotLine
    Public name As String
    Public roadName As String
    Public roadCode As String
    Public roadOffset As Double
    Public shiftAlignment As String
    Public surfaceName As String
    Public profileType As String
    ''' <summary>
    ''' While true, the next addPoint starts a new run instead of closing the pending segment held
    ''' in newPt.
    ''' </summary>
    Dim firstPt As Boolean = True
    ''' <summary>
    ''' Index that findLocation last returned, or -1 before any hit; the next search starts from it.
    ''' </summary>
    Dim lastSearch As Integer
    Dim newPt As clsRoadLineSegment
    Public lineSegs As List(Of clsRoadLineSegment)
    Public interpolateFrom As String

    ''' <summary>
    ''' Maps visible levels linearly so the lowest becomes lowval and the highest becomes lowval +
    ''' rescale. For example, miny 10, maxy 20, rescale 50 and lowval 100 give mult 5, so level 14
    ''' becomes 120. When all visible levels are equal, mult stays 0 and each becomes lowval.
    ''' </summary>
    Public Sub rescale(ByVal rescale As Double, ByVal lowval As Double)
        Dim maxy As Double
        Dim miny As Double
        maxMinY(miny, maxy)
        Dim mult As Double = 0
        If maxy > miny Then mult = rescale / (maxy - miny)
        For Each thisSeg In lineSegs
            With thisSeg
                If .visible Then
                    .p1.level = lowval + (.p1.level - miny) * mult
                    .p2.level = lowval + (.p2.level - miny) * mult
                End If
            End With
        Next
    End Sub
    Public Sub plot(ByVal output As List(Of String))
        For Each thisLineSeg In lineSegs
            With thisLineSeg
                If Not .drawLine Is Nothing Then
                    .drawLine.plot(output)
                End If
            End With
        Next
    End Sub
    Public Function firstChainage() As Double
        ' An empty profile reports chainage 0 at both ends, the same value as a profile that
        ' really starts at 0.
        If lineSegs.Count = 0 Then Return 0

        Return lineSegs(0).p1.pegged.chainage
    End Function
    Public Function lastChainage() As Double
        If lineSegs.Count = 0 Then Return 0
        Dim last As Integer = lineSegs.Count - 1
        Return lineSegs(last).p2.pegged.chainage
    End Function
    Public Sub New(ByVal capacityNeeded As Integer)
        lineSegs = New List(Of clsRoadLineSegment)
        ' Capacity only reserves room; the list starts empty.
        lineSegs.Capacity = capacityNeeded
        lastSearch = -1
    End Sub
    ''' <summary>
    ''' Writes one line per segment. A blank line is added wherever myutilities.distance finds more
    ''' than 0.001 between one segment's end chainage and the next segment's start.
    ''' </summary>
    Public Sub logEachProfile(ByVal output As List(Of String))
        Dim last As Integer = lineSegs.Count - 1
        For i = 0 To last
            output.Add(lineSegs(i).makeString())
            If i <> lineSegs.Count - 1 Then
                Dim distMetres As Double
                distMetres = myutilities.distance(lineSegs(i).p2.pegged.chainage, lineSegs(i).p2.pegged.chainage,
                                      lineSegs(i + 1).p1.pegged.chainage, lineSegs(i + 1).p1.pegged.chainage)
                If distMetres > 0.001 Then
                    output.Add("")
                End If

            End If
        Next
    End Sub

    Public Sub maxMinY(ByRef miny As Double, ByRef maxY As Double)
        ' Both limits start at ±1e30 so the first visible point replaces them. With no visible
        ' segments they stay reversed (maxY < miny), and rescale then leaves mult at 0.
        miny = 10 ^ 30
        maxY = -miny

        For Each thisSeg In lineSegs
            With thisSeg
                If .visible Then
                    miny = Math.Min(miny, .p1.level)
                    maxY = Math.Max(maxY, .p1.level)

                    miny = Math.Min(miny, .p2.level)
                    maxY = Math.Max(maxY, .p2.level)
                End If
            End With
        Next

    End Sub

    Public Sub plotHeading()

    End Sub
    Public Sub computeZeroInsertion()

    End Sub
    ''' <summary>
    ''' Copies the segments that overlap startCh to endCh into a new line and trims the outer two to
    ''' that range. findLocation clamps chainages outside the profile to the first or last index, so
    ''' the loop stays in bounds. Only an empty profile gives -1, and then an empty line is
    ''' returned.
    ''' </summary>
    Public Function createPlottedLineForRange(ByVal startCh As Double, ByVal endCh As Double) As clsCSDPlotLine
        Dim startIdx As Integer = -1
        Dim endIdx As Integer = -1
        Dim startRange As Integer = findLocation(startCh, True)
        Dim endRange As Integer = findLocation(endCh, True)

        Dim quantity As Integer = endRange - startRange + 10
        Dim ans As New clsCSDPlotLine(quantity)
        If startRange < 0 Then Return ans
        Dim tmpSeg As clsRoadLineSegment
        For i = startRange To endRange
            If lineSegs(i).overLaps(startCh, endCh) Then
                tmpSeg = New clsRoadLineSegment(lineSegs(i))
                ans.lineSegs.Add(tmpSeg)
            End If
        Next i

        If ans.lineSegs.Count > 0 Then
            ' For example, a range of 15 to 35 over segments 10-20, 20-30 and 30-40 trims the
            ' first segment to start at 15 and the last to end at 35.
            If ans.lineSegs(0).p1.pegged.chainage < startCh Then
                ans.lineSegs(0).fixX1(startCh)
            End If

            Dim length As Integer = ans.lineSegs.Count - 1
            If ans.lineSegs(length).p2.pegged.chainage > endCh Then
                ans.lineSegs(length).fixX2(endCh)
            End If

        End If


        Return ans
    End Function


    ''' <summary>
    ''' The first call after finishSegment opens a zero-length pending segment at the point. Each
    ''' later call closes that segment at the new point, stores it, and opens a new one there.
    ''' Points (0,5), (10,6) and (20,4) give segments 0-10 and 10-20; a single point gives none.
    ''' </summary>
    Public Sub addPoint(ByVal chainage As Double, ByVal level As Double)
        If firstPt Then
            firstPt = False
            newPt = New clsRoadLineSegment
            newPt.visible = True
            newPt.p1.pegged.chainage = chainage
            newPt.p1.level = level
            newPt.p1.x = chainage
            newPt.p1.y = level
            newPt.p2.pegged.chainage = chainage
            newPt.p2.level = level
            newPt.p2.x = chainage
            newPt.p2.y = level
            Return
        End If
        newPt.p2.pegged.chainage = chainage
        newPt.p2.level = level
        newPt.p2.x = chainage
        newPt.p2.y = level
        lineSegs.Add(newPt)

        newPt = New clsRoadLineSegment
        newPt.visible = True
        newPt.p1.pegged.chainage = chainage
        newPt.p1.level = level
        newPt.p2.pegged.chainage = chainage
        newPt.p2.level = level

        newPt.p1.x = chainage
        newPt.p1.y = level
        newPt.p2.x = chainage
        newPt.p2.y = level
    End Sub

    Public Sub finishSegment()
        ' The pending segment is dropped, and the next addPoint starts a separate run. Any
        ' chainage gap between runs stays in the list.
        firstPt = True

    End Sub

    ''' <summary>
    ''' Returns the index of the segment containing chainage. It returns 0 for chainages before the
    ''' start, the last index for chainages past the end, and -1 when the list is empty. It starts
    ''' with interpolation guesses from RoadPtsInterpolate and switches to bisection once a guess
    ''' repeats.
    ''' </summary>
    Public Function findLocation(ByVal chainage As Double, ByVal useLinear As Boolean) As Integer
        If lineSegs.Count = 0 Then Return -1
        If chainage <= lineSegs(0).p1.pegged.chainage Then
            Return 0
        End If

        Dim last As Integer = lineSegs.Count - 1
        If chainage >= lineSegs(last).p2.pegged.chainage Then
            Return last
        End If

        Dim lowerBound As Integer = 0
        Dim mid As Integer = -1
        Dim upperBound As Integer = last

        ' A cached segment containing the chainage within 0.0001 is returned at once. Otherwise
        ' that segment becomes one bound, which shortens lookups made in increasing or decreasing
        ' order.
        If lastSearch > 0 Then
            If myutilities.inBetweenWithTolerance(chainage, lineSegs(lastSearch).p1.pegged.chainage, lineSegs(lastSearch).p2.pegged.chainage, 0.0001) Then
                Return lastSearch
            End If
            If chainage < lineSegs(lastSearch).p1.pegged.chainage Then
                upperBound = lastSearch
            Else
                lowerBound = lastSearch

            End If
        End If

        Dim prevMid As Integer = 0
        Dim prevIdximate As Integer = -1
        While (True)
            If useLinear Then
                mid = myutilities.RoadPtsInterpolate(lineSegs(lowerBound).p1.pegged.chainage, lowerBound, lineSegs(upperBound).p2.pegged.chainage, upperBound, chainage)
                If mid = prevIdximate Then
                    useLinear = False
                    Continue While
                Else
                    prevIdximate = mid
                End If

            Else
                ' Assigning the Double to an Integer rounds halves to even: (0+3)/2 = 1.5 gives 2,
                ' and (2+3)/2 = 2.5 gives 2.
                mid = (lowerBound + upperBound) / 2
            End If
            prevMid += 1
            If prevMid > 100 Then
                Debug.Print("error")
            End If
            If lineSegs(mid).inRange(chainage) Then
                lastSearch = mid
                Return mid
            End If
            If lineSegs(lowerBound).inRange(chainage) Then
                lastSearch = lowerBound
                Return lowerBound
            End If
            If lineSegs(upperBound).inRange(chainage) Then
                lastSearch = upperBound
                Return upperBound
            End If

            ' A chainage lying in the gap between two adjacent segments resolves to the earlier
            ' segment.
            If mid = lowerBound + 1 Then
                If myutilities.inBetweenWithTolerance(chainage, lineSegs(lowerBound).p2.pegged.chainage, lineSegs(mid).p1.pegged.chainage, 0.0001) Then
                    lastSearch = lowerBound
                    Return lowerBound
                End If

            End If
            If upperBound = mid + 1 Then
                If myutilities.inBetweenWithTolerance(chainage, lineSegs(mid).p2.pegged.chainage, lineSegs(upperBound).p1.pegged.chainage, 0.0001) Then
                    lastSearch = mid
                    Return mid
                End If
            End If

            ' mid stays as a bound because only its range, not its index, has been ruled out.
            If chainage < lineSegs(mid).p1.pegged.chainage Then
                upperBound = mid
            Else
                lowerBound = mid
            End If

            If lowerBound = upperBound Then
                lastSearch = lowerBound
                Return lowerBound
            End If
        End While
    End Function
    Sub New(ByVal oldPt As clsRoadLineSegment)
        firstPt = True
    End Sub
End Class

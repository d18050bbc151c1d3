' Collects cross-section points from one or more sections, merges points at almost the same
' offset, and works out where each label sits along the plot so neighbouring labels keep a minimum
' gap. Callers append points with addInOffsets, then call computePlotPosition (which sorts and
' merges) and computeDatum, and afterwards read the results through returnPlotted,
' findPlottedOffset and the chainage lists. All arrays here are 1-based with slot 0 unused, so
' UBound equals the entry count.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsOffsets
    ''' <summary>
    ''' One point to plot. offset and level come from the section. plottedPosition is the label
    ''' position after spacing and originalPosition the position before it. maxLevel is the highest
    ''' level that counts for the plot, and is -1E+30 when only ignored levels fall at this offset.
    ''' </summary>
    Private Structure offsetsListTYPE
        Dim offset As Double
        Dim plottedPosition As Double
        Dim originalPosition As Double
        Dim level As Double
        Dim label As String
        Dim PlotIt As String
        Dim ignoreLevelForMax As Boolean
        Dim maxLevel As Double
        Dim leftDatum As Double
        Dim rightDatum As Double

    End Structure

    Private offsets() As offsetsListTYPE
    ''' <summary>
    ''' Index at which findPlottedOffset starts scanning; it is set back to 1 whenever the sought
    ''' offset is below the entry there.
    ''' </summary>
    Private lastPosition As Integer


    Private Sub Class_Initialize_Renamed()
        ReDim offsets(0)
        lastPosition = 1
    End Sub


    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Appends the points of xsect whose offset lies in xLeft..xRight, widened by 0.0001 at each
    ''' end. The array is first grown by the whole section size and then trimmed to what was kept,
    ''' so 3 existing entries plus 2 of 5 points in range gives UBound 5. New entries are unsorted
    ''' and have no plot positions until computePlotPosition runs.
    ''' </summary>
    Public Sub addInOffsets(ByRef xsect() As sectionTYPEQZ, ByRef xLeft As Double, ByRef xRight As Double, ByRef ignorelevel As Boolean)
        '''ignorelevel if true dont set the maximum level for plot to this level. 

        Dim r As Integer
        Dim s As Integer
        Dim j As Integer
        Dim ss As Integer

        j = UBound(offsets)
        ss = UBound(xsect)
        ReDim Preserve offsets(j + ss)

        r = j
        For s = 1 To ss

            If xsect(s).offsetQZ >= xLeft - 1 / 10000 And xsect(s).offsetQZ <= xRight + 1 / 10000 Then
                r = r + 1
                offsets(r).offset = xsect(s).offsetQZ
                offsets(r).level = xsect(s).levelQZ
                offsets(r).label = xsect(s).desLabelQZ
                offsets(r).PlotIt = xsect(s).Plot
                offsets(r).ignoreLevelForMax = ignorelevel
            End If

        Next s
        ReDim Preserve offsets(r)
    End Sub

    Public Function offset(ByVal atPosition As Integer) As Double

        offset = offsets(atPosition).offset

    End Function

    ''' <summary>
    ''' Equals the entry count, since slot 0 is never filled.
    ''' </summary>
    Public Function numOffsets() As Integer
        numOffsets = UBound(offsets)
    End Function

    ''' <summary>
    ''' Reads the values stored by computePlotPosition and computeDatum; position must lie in
    ''' 1..numOffsets.
    ''' </summary>
    Public Sub returnPlotted(ByRef position As Integer, ByRef plottedPosition As Double, ByRef originalPosition As Double, ByRef maximumlevel As Double, ByRef leftDatum As Double, ByRef rightDatum As Double, ByRef actualChainage As Double)
        actualChainage = offsets(position).offset
        plottedPosition = offsets(position).plottedPosition
        originalPosition = offsets(position).originalPosition
        maximumlevel = offsets(position).maxLevel
        leftDatum = offsets(position).leftDatum
        rightDatum = offsets(position).rightDatum
    End Sub

    Public Sub computeDatum()
        Dim i As Integer
        Dim left As Double
        Dim right As Double
        Dim ofs() As Double
        ' Copies the offsets into a plain 1-based array for datumSplit.alignDatum, then asks
        ' datumSplit.returnDatum for each offset's left and right values. It works on the entries
        ' as they stand, whether merged or not.
        ReDim ofs(UBound(offsets))
        For i = 1 To UBound(offsets)
            ofs(i) = offsets(i).offset
        Next

        datumSplit.alignDatum(ofs)

        For i = 1 To UBound(offsets)
            datumSplit.returnDatum(offsets(i).offset, left, right)
            offsets(i).leftDatum = left
            offsets(i).rightDatum = right
        Next
    End Sub


    Public Sub computePlotPosition(ByRef xScale As Double, ByRef xOffset As Double, ByRef xshift As Double, ByRef maxtextsize As Double)


        ' Sorts by offset first; the merge below and the ascending scans in findPlottedOffset and
        ' returnChainagesInRange rely on this order.
        SortOffsets(offsets, UBound(offsets))


        Dim i, j As Integer
        Dim myOffsets() As offsetsListTYPE

        ReDim myOffsets(UBound(offsets))

        j = 1
        ' With no entries it stops after the sort, leaving nothing to place.
        If UBound(offsets) = 0 Then Exit Sub
        myOffsets(1) = offsets(1)

        If myOffsets(1).ignoreLevelForMax = True Then
            myOffsets(1).maxLevel = -1.0E+30
        Else
            myOffsets(1).maxLevel = myOffsets(1).level
        End If

        ' Merges each entry lying within 0.0008 of the current group's first offset into that
        ' group. The level becomes the larger of the two, labels and PlotIt strings are
        ' concatenated, and maxLevel takes the level only if that entry is not flagged to ignore
        ' it.
        For i = 2 To UBound(offsets)
            If Math.Abs(offsets(i).offset - myOffsets(j).offset) < 1 / 1250 Then
                myOffsets(j).level = Math.Max(myOffsets(j).level, offsets(i).level)
                myOffsets(j).label = myOffsets(j).label & offsets(i).label
                myOffsets(j).PlotIt = myOffsets(j).PlotIt & offsets(i).PlotIt
                If offsets(i).ignoreLevelForMax = False Then
                    myOffsets(j).maxLevel = Math.Max(myOffsets(j).maxLevel, offsets(i).level)
                End If
            Else
                j = j + 1
                myOffsets(j).offset = offsets(i).offset
                myOffsets(j).level = offsets(i).level
                myOffsets(j).label = offsets(i).label
                myOffsets(j).PlotIt = offsets(i).PlotIt
                myOffsets(j).ignoreLevelForMax = offsets(i).ignoreLevelForMax

                If myOffsets(j).ignoreLevelForMax Then
                    myOffsets(j).maxLevel = -1.0E+30
                Else
                    myOffsets(j).maxLevel = offsets(i).level
                End If

            End If
        Next
        ' Trims to the number of merged groups and replaces the stored entries with them.
        ReDim Preserve myOffsets(j)
        offsets = VB6.CopyArray(myOffsets)

        ' Both positions start from xp's result; originalPosition keeps it, while plottedPosition
        ' may be moved below.
        For i = 1 To UBound(offsets)
            offsets(i).plottedPosition = xp(offsets(i).offset, xshift, xOffset, xScale)
            offsets(i).originalPosition = offsets(i).plottedPosition
        Next

        Dim current As Integer
        current = UBound(offsets)
        If current = 1 Then Exit Sub
        Dim firstPosition As Double
        Dim lastpositionx As Double
        Dim ddd As Double
        Dim limitt As Double
        Dim l As Double
        ' ddd is the minimum gap between neighbouring labels: the text size plus the clearance on
        ' both sides. The first gap, limitt, is double that.
        ddd = maxtextsize + 2 * zdat.plotClearances.plotDistanceAboveLine
        limitt = ddd + ddd
        firstPosition = offsets(1).originalPosition + limitt
        lastpositionx = offsets(current).originalPosition

        ' The forward pass pushes each position right until it is at least l past the previous
        ' one. For example, with ddd 3 the positions 0, 1, 2, 10 become 0, 6, 9, 12.
        For i = 2 To current
            If (i = 2) Then
                l = limitt
            Else
                l = ddd
            End If

            If offsets(i).plottedPosition - l < offsets(i - 1).plottedPosition Then
                offsets(i).plottedPosition = offsets(i - 1).plottedPosition + l
            End If

        Next

        ' With only two entries there is nothing to pull back.
        If current = 2 Then Exit Sub

        ' If the last label was pushed past its own position by more than 0.001, it goes back
        ' there. The pass then walks left, pulling earlier labels in to keep the gap but never
        ' below firstPosition + (i-2)*ddd. In the example the last returns to 10, the third would
        ' go to 7 but is held at 6 + 3 = 9, and the second stays at 6.
        If offsets(current).plottedPosition > lastpositionx + 1 / 1000 Then
            offsets(current).plottedPosition = lastpositionx
            For i = current - 1 To 2 Step -1
                l = ddd
                If offsets(i).plottedPosition + l > offsets(i + 1).plottedPosition Then
                    Dim newpos As Double
                    newpos = offsets(i + 1).plottedPosition - l
                    If i >= 4 And newpos < firstPosition + (i - 2) * ddd Then newpos = firstPosition + (i - 2) * ddd
                    If i = 3 And newpos < firstPosition + ddd Then newpos = firstPosition + ddd
                    If i = 2 And newpos < firstPosition Then newpos = firstPosition

                    offsets(i).plottedPosition = newpos
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sorts rows minRow..MaxRow ascending by offset. It compares rows a gap apart and repeats a
    ''' pass until no swap occurs, each repeat ending just before the last swap found. It then
    ''' halves the gap, so the final passes compare adjacent rows.
    ''' </summary>
    Private Sub SortOffsets(ByRef SortArray() As offsetsListTYPE, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        Dim tHold As offsetsListTYPE
        Dim NR As Integer
        Dim lr As Integer
        Dim sSteps As Integer

        ' Sort SortArray to ascending order. SortArray is an array of structures

        sSteps = (MaxRow - minRow + 1) \ 2
        Do Until sSteps <= 0
            lr = MaxRow - sSteps
            Do
                NR = 0
                For r As Integer = minRow To lr
                    If SortArray(r).offset > SortArray(r + sSteps).offset Then
                        tHold = SortArray(r)
                        SortArray(r) = SortArray(r + sSteps)
                        SortArray(r + sSteps) = tHold
                        NR = r
                    End If
                Next r
                lr = NR - sSteps
            Loop While NR <> 0
            sSteps = sSteps \ 2
        Loop
    End Sub

    Public Function findPlottedOffset(ByRef offset As Double, ByRef yValueHere As Double, ByRef xPlotPos As Double, ByRef offsetLocation As Integer, ByRef leftDatum As Double, ByRef rightDatum As Double) As Double


        ' With no entries it returns 0 and leaves the ByRef outputs unchanged.
        If UBound(offsets) = 0 Then
        Else
            If offset < offsets(lastPosition).offset Then
                lastPosition = 1
            End If
            For i As Integer = lastPosition To UBound(offsets)
                ' Matches within 0.0009, just wider than the 0.0008 merge tolerance, and returns
                ' the first match in sorted order.
                If Math.Abs(offset - offsets(i).offset) < 0.0009 Then
                    findPlottedOffset = offsets(i).plottedPosition
                    yValueHere = offsets(i).level
                    xPlotPos = offsets(i).originalPosition
                    offsetLocation = i
                    leftDatum = offsets(i).leftDatum
                    rightDatum = offsets(i).rightDatum
                    Exit Function
                End If
            Next
            ' When nothing matches, -1E+30 and location 0 signal the miss.
            findPlottedOffset = -1.0E+30
            offsetLocation = 0
        End If
    End Function

    Public Function returnFirstPosition() As Double
        ' Needs at least one entry and gives the spaced position only after computePlotPosition.
        returnFirstPosition = offsets(1).plottedPosition
    End Function

    Public Sub returnChainages(ByRef ch() As Double)
        ReDim ch(UBound(offsets))
        For i As Integer = 1 To UBound(offsets)
            ch(i) = offsets(i).offset
        Next

    End Sub

    ''' <summary>
    ''' Returns the offsets within startCh..endCh inclusive in ch(1..count). The scan stops at the
    ''' first offset past endCh, relying on the ascending order set by computePlotPosition.
    ''' </summary>
    Public Sub returnChainagesInRange(ByRef startCh As Double, ByRef endCh As Double, ByRef ch() As Double)
        ReDim ch(UBound(offsets))
        Dim ncount As Integer = 0
        For i As Integer = 1 To UBound(offsets)
            If offsets(i).offset >= startCh And offsets(i).offset <= endCh Then
                ncount += 1
                ch(ncount) = offsets(i).offset
            End If
            If offsets(i).offset > endCh Then
                Exit For
            End If
        Next
        ReDim Preserve ch(ncount)
    End Sub


End Class

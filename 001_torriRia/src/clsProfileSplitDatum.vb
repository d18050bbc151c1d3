' Stores split-datum entries for all profile pages in datum(), 1-based, and filters one page into
' pageDatum through setCurrentPage. returnDatum and makeRanges read only pageDatum, so the page
' must be set first, and both expect its startChain values ascending. makeRanges fills ranges,
' which returnRanges reads and addShiftToRanges extends with shifted chainages. The entries
' persist either through the disk stream or through a comma string.
Option Compare Text
Public Class clsProfileSplitDatum
    Public ranges() As rangeTYPE
    Public datum() As datumTYPE
    Public pageDatum() As datumTYPE
    ''' <summary>
    ''' -10^30 stands for "no datum" until setDefaultDatum replaces it.
    ''' </summary>
    Dim defaultDatum As Double
    Dim currentPage As Integer
    Dim lastSpot As Integer
    Public autoHeightSetting As Double

    Private Sub Class_Initialize_Renamed()
        ReDim ranges(0)
        ReDim pageDatum(0)
        ReDim datum(0)
        currentPage = 0
        defaultDatum = -10 ^ 30
        lastSpot = 0
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Sorts by startChain ascending between minRow and MaxRow inclusive, using halving gaps. Each
    ''' pass shrinks bound to the last swap and repeats until no swap is made.
    ''' </summary>
    Public Sub sortDatum(ByRef SortArray() As datumTYPE, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        Dim inc As Integer
        Dim h As datumTYPE = Nothing
        Dim i As Integer
        Dim bound As Integer
        Dim t As Integer

        inc = (MaxRow - minRow + 1) \ 2
        Do While inc > 0
            bound = MaxRow - inc
            Do
                t = 0
                For i = minRow To bound
                    If SortArray(i).startChain > SortArray(i + inc).startChain Then
                        h = SortArray(i)
                        SortArray(i) = SortArray(i + inc)
                        SortArray(i + inc) = h
                        t = i
                    End If
                Next i
                bound = t - inc
            Loop Until t = 0
            inc = inc \ 2
        Loop
    End Sub


    ''' <summary>
    ''' Writes the count, then startChain, endChain, setDatum and pageNum per entry, then
    ''' autoHeightSetting; readFromDisk reads in exactly this order.
    ''' </summary>
    Public Sub writeToDisk(ByRef fnum As List(Of String))
        Dim I As Integer
        filePutASC(fnum, UBound(datum))
        For I = 1 To UBound(datum)
            filePutASC(fnum, datum(I).startChain)
            filePutASC(fnum, datum(I).endChain)
            filePutASC(fnum, datum(I).setDatum)
            filePutASC(fnum, datum(I).pageNum)
        Next

        filePutASC(fnum, autoHeightSetting)

    End Sub
    Public Sub readFromDisk(ByRef fnum As clsMyFileRead, ByRef fileVersionNumber As Double)
        Dim i As Integer
        Dim num As Integer
        ' Older file versions skip these blocks and keep the current datum and autoHeightSetting.
        If fileVersionNumber > 33 Then
            fileGetASC(fnum, num)
            ReDim datum(num)
            For i = 1 To UBound(datum)
                fileGetASC(fnum, datum(i).startChain)
                fileGetASC(fnum, datum(i).endChain)
                fileGetASC(fnum, datum(i).setDatum)
                fileGetASC(fnum, datum(i).pageNum)
            Next
        End If

        If fileVersionNumber > 34 Then
            fileGetASC(fnum, autoHeightSetting)
        End If

    End Sub

    ''' <summary>
    ''' Copies entries whose pageNum equals the page into pageDatum in datum order, leaving element
    ''' 0 unused.
    ''' </summary>
    WriteOnly Property setCurrentPage() As Integer
        Set(value As Integer)
            Dim hit As Integer
            Dim i As Integer

            currentPage = value

            ReDim pageDatum(UBound(datum))
            hit = 0
            For i = 1 To UBound(datum)
                If (datum(i).pageNum = currentPage) Then
                    hit = hit + 1
                    pageDatum(hit) = datum(i)
                End If
            Next
            ReDim Preserve pageDatum(hit)

        End Set
    End Property

    WriteOnly Property setDefaultDatum() As Double
        Set(value As Double)
            defaultDatum = value
        End Set
    End Property
    Public Sub returnHighestDatum(ByRef chainage As Double, ByRef highest As Double)
        Dim leftDatum As Double
        Dim rightYDatum As Double

        Call returnDatum(chainage, leftDatum, rightYDatum)

        highest = Math.Max(leftDatum, rightYDatum)
    End Sub
    Public Sub returnLowestDatum(ByRef chainage As Double, ByRef lowest As Double)
        Dim leftDatum As Double
        Dim rightYDatum As Double

        Call returnDatum(chainage, leftDatum, rightYDatum)

        lowest = Math.Min(leftDatum, rightYDatum)
    End Sub
    ''' <summary>
    ''' Gives the datum on each side of a chainage. Example: page starts 100 (datum 50) and 200
    ''' (datum 60) give left 50 and right 60 at 200, both 50 at 150, both 60 at 250, and the default
    ''' at 50.
    ''' </summary>
    Public Sub returnDatum(ByRef chainage As Double, ByRef leftVal As Double, ByRef rightVal As Double)
        Dim i As Integer
        Dim count As Integer


        leftVal = defaultDatum
        rightVal = defaultDatum

        If UBound(pageDatum) = 0 Then Exit Sub

        count = UBound(pageDatum)

        For i = 1 To UBound(pageDatum)
            If Math.Abs(chainage - pageDatum(i).startChain) < 0.0001 Then
                If i > 1 Then
                    leftVal = pageDatum(i - 1).setDatum
                Else
                    leftVal = pageDatum(i).setDatum
                End If
                rightVal = pageDatum(i).setDatum
                Exit Sub
            End If
        Next

        ' Before the first break no datum applies, so both sides keep the default.
        If chainage < pageDatum(1).startChain Then Exit Sub
        If chainage > pageDatum(count).startChain Then
            leftVal = pageDatum(count).setDatum
            rightVal = pageDatum(count).setDatum
            Exit Sub
        End If

        For i = 1 To count - 1
            If chainage > pageDatum(i).startChain And chainage < pageDatum(i + 1).startChain Then
                leftVal = pageDatum(i).setDatum
                rightVal = pageDatum(i).setDatum
                Exit Sub
            End If
        Next


    End Sub
    ''' <summary>
    ''' Moves each page start onto the nearest value in the 1-based chainages array.
    ''' </summary>
    Public Sub alignDatum(ByRef chainages() As Double)
        Dim i As Integer
        Dim chain As Double

        For i = 1 To UBound(pageDatum)
            chain = findNearest(pageDatum(i).startChain, chainages)
            pageDatum(i).startChain = chain
        Next
    End Sub
    ''' <summary>
    ''' Stops at the first rise in distance, so chainList must be ascending. Example: for list
    ''' 0,10,20,30 and target 12 the distances are 12,2,8, so it returns 10.
    ''' </summary>
    Private Function findNearest(ByRef chainage As Double, ByRef chainList() As Double) As Double
        Dim a As Integer = 1
        Dim bestGuess As Integer = 1
        Dim bestPick As Double = Math.Abs(chainList(1) - chainage)
        Dim thispick As Double

        For a = 2 To UBound(chainList)
            thispick = Math.Abs(chainList(a) - chainage)
            If thispick < bestPick Then
                bestPick = thispick
                bestGuess = a
            Else
                Return chainList(bestGuess)
            End If
        Next

        Return chainList(bestGuess)
    End Function

    ''' <summary>
    ''' Field order here is startChain, endChain, pageNum, setDatum (unlike the disk order), ending
    ''' in autoHeightSetting and a trailing comma.
    ''' </summary>
    Public Function makeARDString() As String
        Dim result As String
        Dim i As Integer

        result = "SplitDatum,"
        For i = 1 To UBound(datum)
            result = result & Trim(Str(datum(i).startChain)) & ","
            result = result & Trim(Str(datum(i).endChain)) & ","
            result = result & Trim(Str(datum(i).pageNum)) & ","
            result = result & Trim(Str(datum(i).setDatum)) & ","
        Next

        result = result & Trim(Str(autoHeightSetting)) & ","

        Return result
    End Function
    ''' <summary>
    ''' Element 0 is the "SplitDatum" tag and entries follow in fours. Example:
    ''' "SplitDatum,100,200,1,50,2.5," splits into elements 0..6. That gives one entry, and
    ''' autoHeightSetting comes from element 5, because the trailing comma leaves element 6 empty.
    ''' </summary>
    Public Sub breakString(ByRef param As String)
        Dim testAR() As String
        Dim i As Integer
        Dim count As Integer

        testAR = Split(param, ",")
        If UBound(testAR) < 0 Then
            ReDim datum(0)
            Exit Sub
        End If
        ReDim datum(CInt(UBound(testAR) / 3))
        count = 0

        For i = 1 To UBound(testAR) - 2 Step 4
            count = count + 1
            datum(count).startChain = Val(testAR(i))
            datum(count).endChain = Val(testAR(i + 1))
            datum(count).pageNum = CInt(Val(testAR(i + 2)))
            datum(count).setDatum = Val(testAR(i + 3))
        Next
        ReDim Preserve datum(count)

        autoHeightSetting = Val(testAR(UBound(testAR) - 1))
    End Sub
    ''' <summary>
    ''' Cuts startCh..endCh at each page start lying strictly inside it. Example: 0..300 with starts
    ''' 100 and 200 gives (0,100),(100,200),(200,300) and returns 3. With no page datums it returns
    ''' one range.
    ''' </summary>
    Public Function makeRanges(ByRef startCh As Double, ByRef endCh As Double) As Integer
        Dim count As Integer
        Dim i As Integer

        If UBound(pageDatum) = 0 Then
            ReDim ranges(1)
            ranges(1).startCh = startCh
            ranges(1).endCh = endCh
            Return 1
        End If

        ReDim ranges(UBound(pageDatum) + 1)
        count = 1
        ranges(count).startCh = startCh

        For i = 1 To UBound(pageDatum)
            If pageDatum(i).startChain > startCh And pageDatum(i).startChain < endCh Then

                ranges(count).endCh = pageDatum(i).startChain
                count = count + 1
                ranges(count).startCh = pageDatum(i).startChain
            End If
        Next
        ranges(count).endCh = endCh
        ReDim Preserve ranges(count)

        Return count

    End Function

    Public Function returnNumRanges() As Integer
        Return UBound(ranges)
    End Function

    ''' <summary>
    ''' shiftStart and shiftEnd hold values only after addShiftToRanges has run for these ranges.
    ''' </summary>
    Public Sub returnShiftRanges(ByRef position As Integer, ByRef startCh As Double, ByRef endCh As Double)
        startCh = ranges(position).shiftStart
        endCh = ranges(position).shiftEnd
    End Sub

    Public Sub returnRanges(ByRef position As Integer, ByRef startCh As Double, ByRef endCh As Double)
        startCh = ranges(position).startCh
        endCh = ranges(position).endCh
    End Sub

    ''' <summary>
    ''' Replaces both ends of every range with the chainage myAlign.getSHift returns for mainAlign1
    ''' against align2; the levels it returns are discarded.
    ''' </summary>
    Public Sub addShiftToRanges(ByRef mainAlign1 As Integer, ByRef align2 As Integer)
        ' If getSHift raises, the error passes to the caller and no range is left with a
        ' stale chainage.
        On Error GoTo 0
        Dim i As Integer
        Dim startchain, leftlevel, rightlevel As Double

        For i = 1 To UBound(ranges)
            myAlign.getSHift(mainAlign1, align2, ranges(i).startCh, startchain, leftlevel, rightlevel, 1.0#)
            ranges(i).shiftStart = startchain
            myAlign.getSHift(mainAlign1, align2, ranges(i).endCh, startchain, leftlevel, rightlevel, 1.0#)
            ranges(i).shiftEnd = startchain
        Next

    End Sub
    ''' <summary>
    ''' Page 1 clears all entries first, so pages must be added starting at 1. The array grows ten
    ''' slots at a time and is trimmed at the end; endChain is not set.
    ''' </summary>
    Public Sub addAutoDatums(ByRef chain() As Double, ByRef tDatum() As Double, ByRef tPage As Integer)
        Dim i As Integer
        Dim count As Integer

        If tPage = 1 Then
            ReDim datum(0)
        End If

        count = UBound(datum)
        For i = 1 To UBound(chain)
            count = count + 1
            If count > UBound(datum) Then
                ReDim Preserve datum(count + 10)
            End If

            datum(count).startChain = chain(i)
            datum(count).setDatum = tDatum(i)
            datum(count).pageNum = tPage
        Next

        ReDim Preserve datum(count)


    End Sub

End Class

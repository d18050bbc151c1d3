' Builds width, slope and centre-offset tables from comma-separated records, then applies them to
' a clsTemplate at a given chainage. passInData must run first. It parses each line with
' clsOldSuperOneLine and groups each leg's records into a clsOldSuperOneLeg. It also fills offset
' tables, in a forward form and in a reversed form measured back from the longest distance.
' updateTemplate picks one table set for the chainage, asks every leg for its values and passes
' them to the template; figureOffset then derives the start offset from the same set. Text
' comparison makes the "L"/"R" side tests case-insensitive.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clsOldSuperCompute

    ''' <summary>
    ''' Keyed by leg number plus side, e.g. leg 3 on the left gives "3-L". leftsuper keeps each
    ''' record on its own side. rightsuper swaps sides, so the left leg is filed under "-R" with
    ''' side "R" and the right leg under "-L".
    ''' </summary>
    Private leftsuper As New Dictionary(Of String, clsOldSuperOneLeg)
    Private rightsuper As New Dictionary(Of String, clsOldSuperOneLeg)

    ''' <summary>
    ''' Same layouts as leftsuper and rightsuper, but each distance is measured back from length,
    ''' for a run approached from the far end.
    ''' </summary>
    Private leftSuperReversed As New Dictionary(Of String, clsOldSuperOneLeg)
    Private rightSuperReversed As New Dictionary(Of String, clsOldSuperOneLeg)

    Private tempsuper As clsOldSuperOneLeg

    Private Structure offsetsTYPE
        Dim distance As Double
        Dim offset As Double
    End Structure

    ''' <summary>
    ''' length is the largest distance seen by passInData. It marks where the standard run ends and
    ''' is the base for reversed distances.
    ''' </summary>
    Public name As String, length As Double

    ''' <summary>
    ''' Offset tables are 1-based: slot 0 stays unused, so UBound equals the point count and 0 means
    ''' empty.
    ''' </summary>
    Private OffsetsStandard() As offsetsTYPE
    Private OffsetsReversed() As offsetsTYPE
    Private OffsetsUsed() As offsetsTYPE

    Private Sub Class_Initialize()
        ReDim OffsetsStandard(0) : ReDim OffsetsReversed(0)
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub

    ''' <summary>
    ''' Skips data(0) and reads one record per element from data(1) on. Leg records are stored in
    ''' the order given, and calculate scans them as ascending, so the input should rise in
    ''' distance. One clsOldSuperOneLine instance is reused for every line.
    ''' </summary>
    Public Sub passInData(ByRef data() As String)
        ' set up superelevation records. the records will track legs
        Dim a As Integer, us As Integer
        Dim uaa() As String
        Dim sept As String, thisRec As New clsOldSuperOneLine

        length = 0.0#
        For a = 1 To UBound(data)
            thisRec.splitString(data(a))
            If (thisRec.distance > length) Then length = thisRec.distance
            ADDoFFSET(OffsetsStandard, thisRec.distance, thisRec.offset)

            ' Str puts a leading space before a positive number, so Trim is needed to get keys
            ' like "2-L". A leg number of 0 means that side has no leg in this record.
            If (thisRec.leftLegNo <> 0) Then
                sept = Trim(Str(thisRec.leftLegNo)) + "-L"
                If (leftsuper.ContainsKey(sept)) Then
                    tempsuper = leftsuper.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : leftsuper.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, thisRec.distance, 0.0#, thisRec.leftLegNo, "L", thisRec.leftWidth, thisRec.leftSlope)
            End If

            If (thisRec.rightLegNo <> 0) Then
                sept = Trim(Str(thisRec.rightLegNo)) + "-R"
                If (leftsuper.ContainsKey(sept)) Then
                    tempsuper = leftsuper.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : leftsuper.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, thisRec.distance, 0.0#, thisRec.rightLegNo, "R", thisRec.rightWidth, thisRec.rightSlope)
            End If

            ' Mirrored table: the left leg is filed and applied as a right-side leg, for when
            ' updateTemplate is asked to change sides.
            If (thisRec.leftLegNo <> 0) Then
                sept = Trim(Str(thisRec.leftLegNo)) + "-R"
                If (rightsuper.ContainsKey(sept)) Then
                    tempsuper = rightsuper.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : rightsuper.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, thisRec.distance, 0.0#, thisRec.leftLegNo, "R", thisRec.leftWidth, thisRec.leftSlope)
            End If

            If (thisRec.rightLegNo <> 0) Then
                sept = Trim(Str(thisRec.rightLegNo)) + "-L"
                If (rightsuper.ContainsKey(sept)) Then
                    tempsuper = rightsuper.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : rightsuper.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, thisRec.distance, 0.0#, thisRec.rightLegNo, "L", thisRec.rightWidth, thisRec.rightSlope)

            End If
        Next a

        ' Walking the lines backwards makes length - distance rise from 0, so reversed leg records
        ' stay ascending. Example: with length 120, a record at 100 is stored at 20.
        For a = UBound(data) To 1 Step -1
            thisRec.splitString(data(a))
            ADDoFFSET(OffsetsReversed, length - thisRec.distance, thisRec.offset)

            If (thisRec.leftLegNo <> 0) Then
                sept = Trim(Str(thisRec.leftLegNo)) + "-L"
                If (leftSuperReversed.ContainsKey(sept)) Then
                    tempsuper = leftSuperReversed.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : leftSuperReversed.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, length - thisRec.distance, 0.0#, thisRec.leftLegNo, "L", thisRec.leftWidth, thisRec.leftSlope)
            End If

            If (thisRec.rightLegNo <> 0) Then
                sept = Trim(Str(thisRec.rightLegNo)) + "-R"
                If (leftSuperReversed.ContainsKey(sept)) Then
                    tempsuper = leftSuperReversed.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : leftSuperReversed.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, length - thisRec.distance, 0.0#, thisRec.rightLegNo, "R", thisRec.rightWidth, thisRec.rightSlope)
            End If

            If (thisRec.leftLegNo <> 0) Then
                sept = Trim(Str(thisRec.leftLegNo)) + "-R"
                If (rightSuperReversed.ContainsKey(sept)) Then
                    tempsuper = rightSuperReversed.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : rightSuperReversed.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, length - thisRec.distance, 0.0#, thisRec.leftLegNo, "R", thisRec.leftWidth, thisRec.leftSlope)
            End If

            If (thisRec.rightLegNo <> 0) Then
                sept = Trim(Str(thisRec.rightLegNo)) + "-L"
                If (rightSuperReversed.ContainsKey(sept)) Then
                    tempsuper = rightSuperReversed.Item(sept)
                Else
                    tempsuper = New clsOldSuperOneLeg : rightSuperReversed.Add(sept, tempsuper)
                End If
                tempsuper.addRecord(thisRec.label, length - thisRec.distance, 0.0#, thisRec.rightLegNo, "L", thisRec.rightWidth, thisRec.rightSlope)
            End If

        Next a

        ' Offsets are sorted by distance so figureOffset can search for a bracketing pair; leg
        ' records are not sorted here.
        Call SortOffsets(OffsetsStandard, UBound(OffsetsStandard))
        Call SortOffsets(OffsetsReversed, UBound(OffsetsReversed))
    End Sub
    ''' <summary>
    ''' Appends a point unless its offset is the marker set for "U" (below -1E+29) or its distance
    ''' is within 0.001 of the last point added. Only the last point is checked, so an equal
    ''' distance elsewhere in the table is still kept.
    ''' </summary>
    Private Sub ADDoFFSET(ByRef offset() As offsetsTYPE, ByRef distance As Double, ByRef offsetValue As Double)
        If (offsetValue < -1.0E+29) Then Exit Sub

        Dim us As Integer = UBound(offset)
        If (us = 0) Then
            ReDim Preserve offset(1)
            offset(1).distance = distance
            offset(1).offset = offsetValue
        Else
            If (Math.Abs(distance - offset(us).distance) < 0.001) Then
                Exit Sub
            Else
                us += 1
                ReDim Preserve offset(us)
                offset(us).distance = distance
                offset(us).offset = offsetValue
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sorts rows minRow to MaxRow by distance and leaves slot 0 alone. Gaps halve from half the
    ''' row count down to 1. At each gap, passes repeat until one makes no swap, and each new pass
    ''' stops at the last swapped row minus the gap. With 0 or 1 rows the first gap is 0 and nothing
    ''' runs.
    ''' </summary>
    Private Sub SortOffsets(ByRef SortArray() As offsetsTYPE, ByVal MaxRow As Integer, Optional minRow As Integer = 1)
        ' Shell Sort Function to Sort Array by INCREASING Value
        ' MaxRow     : Required to provide number of Elements

        Dim Row As Integer, F As Integer
        Dim Temp As offsetsTYPE
        Dim swp As Integer

        Dim Gap As Integer
        '
        ' Initialize Gap Size ( row shell size )
        '
        Gap = (MaxRow - minRow + 1) \ 2
        '
        ' Loop until gap size reaches 0 ( means we are done )
        Do While Gap > 0
            Dim lastRow As Integer = MaxRow - Gap
            '
            ' Start a Do loop for sort
            Do
                '
                ' Initialize swp flag so we can check for any switches.
                '
                swp = 0
                For Row = minRow To lastRow
                    ' Compare the values of the two elemets.  The one in
                    ' the LOWER row is compared to the one in the UPPER row.
                    ' UPPER row is the LOWER plus the Gap
                    If (SortArray(Row).distance > SortArray(Row + Gap).distance) Then
                        Temp = SortArray(Row)
                        SortArray(Row) = SortArray(Row + Gap)
                        SortArray(Row + Gap) = Temp

                        swp = Row
                    End If
                Next Row

                '
                ' Go back over array by row+Gap to ensure we didn't get out of order.
                '
                lastRow = swp - Gap
            Loop Until swp = 0
            '
            ' If we did not find a switch then we are done.  If we found a switch
            ' then go back and compare rows again.
            '
            Gap = Gap \ 2
        Loop

    End Sub
    ''' <summary>
    ''' Does nothing outside the open range startChain to endChain. Up to startChain + length the
    ''' forward tables apply, counted from startChain; e.g. startChain 1000, length 120 and chainage
    ''' 1050 give distance 50. A reverseChain below -1E+29 means there is no reversed run, so past
    ''' the standard run the template is left alone. Up to reverseChain, subtracting -10000 moves
    ''' the distance beyond the last record, so each leg returns its last values. Beyond
    ''' reverseChain, the reversed tables apply, counted from reverseChain.
    ''' </summary>
    Public Sub updateTemplate(ByRef chainage As Double, ByRef startChain As Double, ByRef reverseChain As Double, ByRef endChain As Double, ByRef changeSides As Boolean, ByRef template As clsTemplate, ByRef startOffset As Double)
        Dim changeToChainage As Double
        If (chainage <= startChain) Then Exit Sub
        If (chainage >= endChain) Then Exit Sub

        Dim adict As Dictionary(Of String, clsOldSuperOneLeg)
        If (chainage > startChain - 0.001 And chainage < startChain + length - 0.001) Then
            ' in standard
            changeToChainage = startChain
            OffsetsUsed = Support.CopyArray(OffsetsStandard)

            If (changeSides) Then
                adict = rightsuper
            Else
                adict = leftsuper
            End If

        ElseIf (reverseChain < -1.0E+29) Then
            Exit Sub
        ElseIf (chainage > startChain + length - 0.001 And chainage <= reverseChain) Then
            ' to reverse end - keep standard layout
            changeToChainage = -10000.0
            OffsetsUsed = Support.CopyArray(OffsetsStandard)
            If (changeSides) Then
                adict = rightsuper
            Else
                adict = leftsuper
            End If

        Else
            ' must be reverse
            changeToChainage = reverseChain
            OffsetsUsed = Support.CopyArray(OffsetsReversed)
            If (changeSides) Then
                adict = rightSuperReversed
            Else
                adict = leftSuperReversed
            End If
        End If

        Dim legNo As Integer, side As String, width As Double, slope As Double
        ' Each leg reports its own leg number and side, and the side picks the template call.
        ' Width and slope are passed on exactly as calculate returns them.
        For Each kv As KeyValuePair(Of String, clsOldSuperOneLeg) In adict
            kv.Value.calculate(chainage - changeToChainage, legNo, side, width, slope)
            Select Case side
                Case "L"
                    template.OldSuperApplyLeft(legNo, width, slope)
                Case "R"
                    template.OldSuperApplyRight(legNo, width, slope)
            End Select
        Next

        Call figureOffset(chainage - changeToChainage, changeSides, startOffset)
    End Sub
    ''' <summary>
    ''' Sets startOffset from OffsetsUsed, which updateTemplate fills first. At or past the last
    ''' point, the last offset is used; before the first point it stays 0. Each pair that brackets
    ''' the distance sets the result: a zero-length pair gives its first offset, others go to
    ''' myUtility.RoadPtsInterpolate. The loop does not stop, so on a shared point the later pair
    ''' wins. Example: points (10, 2) and (30, 6) at distance 20 send those four values and 20 to
    ''' the interpolation. changeSide flips the sign.
    ''' </summary>
    Private Sub figureOffset(ByRef chainage As Double, ByRef changeSide As Boolean, ByRef startOffset As Double)
        startOffset = 0.0#

        Dim us As Integer = UBound(OffsetsUsed)
        If (chainage >= OffsetsUsed(us).distance) Then
            startOffset = OffsetsUsed(us).offset
            If (changeSide) Then startOffset = -startOffset
            Exit Sub
        End If

        Dim a As Integer
        For a = 1 To us - 1
            If (chainage >= OffsetsUsed(a).distance And chainage <= OffsetsUsed(a + 1).distance) Then
                If (OffsetsUsed(a).distance = OffsetsUsed(a + 1).distance) Then
                    startOffset = OffsetsUsed(a).offset
                Else
                    Call myUtility.RoadPtsInterpolate(OffsetsUsed(a).distance, OffsetsUsed(a).offset, OffsetsUsed(a + 1).distance, OffsetsUsed(a + 1).offset, chainage, startOffset)
                End If
                If (changeSide) Then startOffset = -startOffset
            End If
        Next a
    End Sub

End Class

' Holds batter settings for one chainage range: left and right widths, a minimum and a maximum
' slope, and cut and fill slopes, with -1.0E+30 meaning not set. makeARDString writes the values
' as a comma line, splitString copies them from a clsBatterDat20Calc, and the two compute
' functions adjust a cross-section point list. Each compute function adds a point at the set
' width, taking its level from the section. It then checks the gradient from the next inner point
' and, if the gradient falls outside the min to max range, re-levels that outer point at the limit
' that was crossed. The left and right versions mirror each other: the left one uses negative
' offsets and walks leftCounter down, and the right one uses positive offsets and walks
' rightCounter up.
Option Compare Text
Imports TDLMgd
Public Class clsPrivevioBatters

    Public dataString As String
    Public startChainage As Double
    Public endChainage As Double
    Public tleftwidth As Double
    Public trightWidth As Double
    Public tMinSlope As Double
    Public tMaxSlope As Double
    Public tCutSlope As Double
    Public tFIllSlope As Double


    Public Function makeARDString() As String
        Dim outString As String
        ' The line starts with the text from ts(157) and a comma, followed by the eight values in
        ' the same order that splitString fills them.
        outString = ts(157).t & ","
        AddToString(outString, startChainage)
        AddToString(outString, endChainage)
        AddToString(outString, tleftwidth)
        AddToString(outString, trightWidth)
        AddToString(outString, tMinSlope)
        AddToString(outString, tMaxSlope)
        AddToString(outString, tCutSlope)
        AddToString(outString, tFIllSlope)

        Return outString
    End Function
    Private Sub AddToString(ByRef StartString As String, ByRef value As Double)
        ' Values below -1.0E+29 are the not-set marker and are written as a blank field; other
        ' values are formatted with fPbFormat(value, 10, 3) and trimmed.
        If value > -1.0E+29 Then
            StartString = StartString & Trim(myUtility.fPbFormat(value, 10, 3)) & ","
        Else
            StartString = StartString & " ,"
        End If
    End Sub

    ''' <summary>
    ''' No text is parsed here: the eight values are copied directly from the x1 to x8 fields of
    ''' datObj.
    ''' </summary>
    Public Sub splitString(ByRef datObj As clsBatterDat20Calc)
        startChainage = datObj.txtD020StartChainage_x1
        endChainage = datObj.txtD020EndChainage_x2
        tleftwidth = datObj.txtS020LeftWidth_x3
        trightWidth = datObj.txtS020RightWidth_x4
        tMinSlope = datObj.txtS020MinimumSlope1_x5
        tMaxSlope = datObj.txtS020MaximumSlope1_x6
        tCutSlope = datObj.txtS020CutSlope1_x7
        tFIllSlope = datObj.txtS020FillSlope1_x8

    End Sub

    ''' <summary>
    ''' A blank string gives the -1.0E+30 not-set marker; anything else goes through Val, which
    ''' yields 0 for non-numeric text.
    ''' </summary>
    Private Function convert(ByRef aStr As String) As Double
        If Trim(aStr) = "" Then
            Return -1.0E+30
        Else
            Return Val(aStr)
        End If
    End Function

    ''' <summary>
    ''' retval starts at -1, becomes 1 only once a point has been added, and becomes 2 whenever
    ''' re-levelling happens. calcs must have a free slot below leftCounter.
    ''' </summary>
    Public Function computeBattersLEFT(ByRef calcs() As sectionTYPEQZ, _
                                  ByRef leftCounter As Integer, ByRef rightCounter As Integer, _
                                  ByRef nssect As clsSection1, ByRef side As String, _
                                  ByRef parameters As clsBatterDat20Calc, _
            ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, _
            ByRef station As Double, ByRef mode As Integer) As Integer
        Dim i As Integer
        Dim tempLevel As Double
        Dim tempOffset As Double
        Dim retval As Integer
        Dim POPoffset As Double
        Dim offsetHere As Integer
        Dim seclevel As Double
        Dim minslope As Double
        Dim maxslope As Double
        Dim cutslope As Double
        Dim fillslope As Double
        Dim pointOK As Boolean = False


        retval = -1

        ' Left offsets are negative, so the sign of the width is ignored and the point is placed
        ' at minus its magnitude.
        POPoffset = -1 * Math.Abs(tleftwidth)
        ' The stored slopes are inverted into rise per unit offset: tMinSlope 4 gives 0.25 and
        ' tMaxSlope 2 gives 0.5. These are Double divisions, so a slope of 0 gives infinity
        ' instead of throwing.
        minslope = 1 / tMinSlope
        maxslope = 1 / tMaxSlope
        cutslope = tCutSlope
        fillslope = tFIllSlope
        pointOK = True
        ' Any unset width or slope returns -1 before the section is read.
        If tleftwidth < -1.0E+29 Or tMinSlope < -1.0E+29 Or tMaxSlope < -1.0E+29 Or tCutSlope < -1.0E+29 Or tFIllSlope < -1.0E+29 Then pointOK = False
        If pointOK = False Then Return retval
        ' checks a point is on section
        If POPoffset < nssect.xsectCLS(1).offsetQZ Then Return retval
        If POPoffset > nssect.xsectCLS(nssect.ptCount).offsetQZ Then Return retval

        ' When a level is found, a new outermost left point is created one slot further down
        ' calcs, at the section level, labelled LBAT with its template ID, and sectCheck(104) is
        ' set. When no level is found nothing is added, and the check below works on the existing
        ' outermost point.
        If nssect.FindLevelOnSection(POPoffset, seclevel, offsetHere) Then
            'section level needs to go another points further out as will be interpolating between the kerb and this
            leftCounter = leftCounter - 1
            calcs(leftCounter) = New sectionTYPEQZ
            sectCheck(104) = 1
            calcs(leftCounter).offsetQZ = POPoffset
            calcs(leftCounter).levelQZ = seclevel
            calcs(leftCounter).desLabelQZ = "LBAT"
            calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
            calcs(leftCounter).Plot = "Y"
            retval = 1
        End If

        'is this batter in range
        If calcs(leftCounter).offsetQZ = calcs(leftCounter + 1).offsetQZ Then
            tempLevel = 0
        Else
            tempLevel = -(calcs(leftCounter).levelQZ - calcs(leftCounter + 1).levelQZ) / (calcs(leftCounter).offsetQZ - calcs(leftCounter + 1).offsetQZ)
        End If
        ' The range test is inclusive; with min 0.25 and max 0.5 the example above returns here,
        ' keeping its level.
        If tempLevel >= minslope And tempLevel <= maxslope Then
            Return retval
        End If
        ' Outside the range, the outer level is rebuilt as the inner level plus the horizontal
        ' distance times the limit crossed. Example: an outer level of 9 gives -(-1)/(-4) = -0.25,
        ' which is below 0.25, so the level becomes 10 + 4 * 0.25 = 11.
        If tempLevel < minslope Then
            calcs(leftCounter).levelQZ = calcs(leftCounter + 1).levelQZ + Math.Abs(calcs(leftCounter).offsetQZ - calcs(leftCounter + 1).offsetQZ) * minslope
        Else : calcs(leftCounter).levelQZ = calcs(leftCounter + 1).levelQZ + Math.Abs(calcs(leftCounter).offsetQZ - calcs(leftCounter + 1).offsetQZ) * maxslope
        End If
        ' The re-levelled point is relabelled LPROP, and its string number is looked up again for
        ' the new label.
        calcs(leftCounter).desLabelQZ = "LPROP"
        calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
        retval = 2
        Return retval

    End Function

    ''' <summary>
    ''' Right-side mirror of computeBattersLEFT with the same return values; calcs must have a free
    ''' slot above rightCounter.
    ''' </summary>
    Public Function computeBattersRIGHT(ByRef calcs() As sectionTYPEQZ, _
                               ByRef leftCounter As Integer, ByRef rightCounter As Integer, _
                               ByRef nssect As clsSection1, ByRef side As String, _
                               ByRef parameters As clsBatterDat20Calc, _
         ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, _
         ByRef station As Double, ByRef mode As Integer) As Integer
        Dim i As Integer
        Dim tempLevel As Double
        Dim tempOffset As Double
        Dim retval As Integer
        Dim POPoffset As Double
        Dim offsetHere As Integer
        Dim seclevel As Double
        Dim minslope As Double
        Dim maxslope As Double
        Dim cutslope As Double
        Dim fillslope As Double
        Dim pointOK As Boolean = False


        retval = -1

        ' Right offsets are positive, so the magnitude of the width is used directly.
        POPoffset = Math.Abs(trightWidth)
        minslope = 1 / tMinSlope
        maxslope = 1 / tMaxSlope
        cutslope = tCutSlope
        fillslope = tFIllSlope
        pointOK = True
        If trightWidth < -1.0E+29 Or tMinSlope < -1.0E+29 Or tMaxSlope < -1.0E+29 Or tCutSlope < -1.0E+29 Or tFIllSlope < -1.0E+29 Then pointOK = False
        If pointOK = False Then Return retval
        ' checks a point is on section
        If POPoffset < nssect.xsectCLS(1).offsetQZ Then Return retval
        If POPoffset > nssect.xsectCLS(nssect.ptCount).offsetQZ Then Return retval

        ' A found level adds a new outermost right point one slot up, labelled RBAT, and sets
        ' sectCheck(105).
        If nssect.FindLevelOnSection(POPoffset, seclevel, offsetHere) Then
            'section level needs to go another points further out as will be interpolating between the kerb and this
            rightCounter = rightCounter + 1
            calcs(rightCounter) = New sectionTYPEQZ
            sectCheck(105) = 1
            calcs(rightCounter).offsetQZ = POPoffset
            calcs(rightCounter).levelQZ = seclevel
            calcs(rightCounter).desLabelQZ = "RBAT"
            calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
            calcs(rightCounter).Plot = "Y"
            retval = 1
        End If

        'is this batter in range
        If calcs(rightCounter).offsetQZ = calcs(rightCounter - 1).offsetQZ Then
            tempLevel = 0
        Else
            ' Offsets increase outward here, so no sign flip is needed: inner offset 5 level 10
            ' and outer offset 9 level 11 give 1/4 = 0.25.
            tempLevel = (calcs(rightCounter).levelQZ - calcs(rightCounter - 1).levelQZ) / (calcs(rightCounter).offsetQZ - calcs(rightCounter - 1).offsetQZ)
        End If
        If tempLevel >= minslope And tempLevel <= maxslope Then
            Return retval
        End If
        ' Same re-levelling rule as on the left side, producing an RPROP point.
        If tempLevel < minslope Then
            calcs(rightCounter).levelQZ = calcs(rightCounter - 1).levelQZ + Math.Abs(calcs(rightCounter).offsetQZ - calcs(rightCounter - 1).offsetQZ) * minslope
        Else : calcs(rightCounter).levelQZ = calcs(rightCounter - 1).levelQZ + Math.Abs(calcs(rightCounter).offsetQZ - calcs(rightCounter - 1).offsetQZ) * maxslope
        End If
        calcs(rightCounter).desLabelQZ = "RPROP"
        calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
        retval = 2
        Return retval

    End Function

    ''' <summary>
    ''' Finds the level at an offset on a point array read from index 1 to its upper bound, which
    ''' must be in ascending offset order. An offset within 0.0001 of a point takes that point's
    ''' level and sets offsetHere to its index. An offset strictly between two neighbours is
    ''' interpolated with RoadPtsInterpolate and leaves offsetHere at 0. An array with only index 0,
    ''' or an offset more than 0.0001 outside the end offsets, gives False.
    ''' </summary>
    Private Function fFindLevelOnRoad(ByRef sections() As sectionTYPEQZ, ByRef offset As Double, _
                                   ByRef level As Double, ByRef offsetHere As Integer) As Boolean
        Dim i, imax As Integer
        imax = UBound(sections)
        Dim retval As Boolean
        retval = False
        Dim n As Integer
        offsetHere = 0
        n = imax
        If n = 0 Then Return retval
        If offset + 0.0001 < sections(1).offsetQZ Then Return retval
        If offset - 0.0001 > sections(n).offsetQZ Then Return retval
        For i = 1 To n - 1
            If Math.Abs(offset - sections(i).offsetQZ) < 0.0001 Then
                level = sections(i).levelQZ
                retval = True
                offsetHere = i
                Return retval
            End If
            If sections(i).offsetQZ < offset And sections(i + 1).offsetQZ > offset Then
                myUtility.RoadPtsInterpolate(sections(i).offsetQZ, sections(i).levelQZ, sections(i + 1).offsetQZ, sections(i + 1).levelQZ, offset, level)
                retval = True
                Return retval
            End If
        Next
        ' The last point is checked after the loop, because the loop stops one short so that it
        ' can read i + 1.
        If Math.Abs(offset - sections(n).offsetQZ) < 0.0001 Then
            level = sections(n).levelQZ
            retval = True
            offsetHere = n
            Return retval
        End If
        ' passed value greater than overall offset
        Return retval
    End Function
End Class

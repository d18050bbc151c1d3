' Shared helpers for the profile and cross-section plotting code. They cover a factory that turns
' a plot item ID into a new IMultiPlotting object, step rounding and tick-list generation for
' chainage or level axes, and conversion between drawing values and plot millimetres. They also
' cover text-justification lookup and small geometry and file-reading utilities. Option Compare
' Text makes every string comparison in the module case-insensitive, so IDs such as "ProfileCh"
' and the "US" setup flag match whatever their letter case. print1 and printLine1 share the
' printSTring buffer: a line is built by any number of print1 calls and then written and cleared
' by one printLine1 call.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports System.Text
Imports System.Windows.Forms
Imports torriRia.meldeDex
Imports torriRia.canalsadmin
Imports torriRia.drainageDatabase
Imports torriRia.EngineeringControl
Imports torriRia.surfaces
Imports GeoAPI.Geometries
Imports torriRia.xsectionSetup
Imports torriRia.XsectionPlot
Imports System.Runtime.CompilerServices
Imports System.Collections.Generic
Imports System.Reflection


Partial Public Module modStandardRoutines
    ''' <summary>
    ''' Maps a plot item ID to a newly constructed plotting object. Some constructors receive
    ''' plotformatting unchanged and others take no arguments. Each call returns a fresh instance,
    ''' so callers never share state through this factory. Matching is case-insensitive because of
    ''' Option Compare Text.
    ''' </summary>
    Public Function profilePlotClassFactory(ByVal FID As String, ByVal plotformatting As String) As IMultiPlotting
        Select Case FID
            Case "sectionplotProfPipes"
                Return New clsfrmProfilePipes34
            Case "sectionplotProfOther"
                Return New clsfrmProfileOther35
            Case "sectionPlotOldBdy35"
                Return New clsfrmxsectBoundaryLines35
            Case "sectionPlotLayoutName29"
                Return New clsFrmXsectLayouts29
            Case "ProfileCh"
                Return New clsfrmProfChainages(plotformatting)
            Case "ProfileBaseSettings"
                Return New clsfrmProfBasics
            Case "ProfileVC"
                Return New clsfrmProfLevels
            Case "ProfileREM"
                Return New clsfrmProfComment
            Case "profileBlank"
                Return New clsfrmProfBlankBand(plotformatting)
            Case "profileTitleInfo"
                Return New clsFrmProfTitleInformation(plotformatting)
            Case "ProfileVehicleENvelope"
                Return New clsfrmProfVehicleEnvelope()

            Case "sectionplotSurface1"
            Case "sectionplotGeneric50"
                Return New clsfrmXsectGeneric50

            Case "sectionPlotWidths2"
                Return New clsFrmXsectPlotWidths2()
            Case "sectionPlotHatching4"
                Return New clsXsectPlotHatching4
            Case "sectionPlotBdyByLay7"
                Return New clsXsectPlotBdyByLay7
            Case "sectionPlotBoundaryLine6"
            Case "sectionPlotVertical3"
                Return New clsfrmXsectplotVertical3
            Case "sectionPlotHtDiff5"
                Return New clsfrmxsectplotHeightDiff5

            Case "sectionPlotMasking10"
                Return New clsfrmxsectPlotMasking10

            Case "sectionPlotXFallAdjust12"
                Return New clsfrmxsectplotXFallAdjustment12

            Case "sectionPlotVolumes11"
                Return New clsfrmxsectplotVolumeSurface11

            Case "sectionplotSymbols17"
                Return New clsfrmxsectplotsymbols17

            Case "sectionPlotHeadings9"
                Return New clsfrmxsectplotHeadings9

            Case "sectionPlotAnnotation19"
                Return New clsFrmXsectPlotAnnotate19()
            Case "sectionPlotPipes18"
                Return New clsfrmXsectPlotPipe18()

            Case "sectionPlotChainage16"
                Return New clsfrmXsectPlottingChainage16
            Case "sectionPlotOffsets14"
                Return New clsfrmXsectplotOffsets14

            Case "sectionPlotCrossfall15"
                Return New clsfrmxsectplotXfalls15
            Case "sectionPlotOther20"
                Return New clsfrmXsectplotOtherSUrface20
            Case "sectionPlotPage"
                Return New clsfrmXsectPlotPageParam
            Case "sectionPlotSubgrade21"
                Return New clsfrmxsectplotSubgrade21
            Case "sectionPlotTop31"
                Return New clsfrmxsectplottopband31

            Case "sectionPlotMXLabels23"
                Return New clsfrmXsectplotMXCodes23

            Case "sectionPlotLayers23"
                Return New clsfrmxsectplotlayers23

            Case "sectionPlotFormat24"
                Return New clsfrmxsectplotFormat24
            Case "ProfileSchematic"
                Return New clsFrmProfVCSchematic25(plotformatting)
            Case "ProfileSuperSchematic"
                Return New clsfrmProfSuper26(plotformatting)
            Case "ProfileHGEOMSchematic"
                Return New clsfrmprofHGeom27(plotformatting)

            Case "profileViewPort40"
                Return New clsProfileViewport40(plotformatting)
            Case "profileElevationUS41"
                Return New clsProfileElevations41(plotformatting)

            Case "profileSectionListUS42"
                Return New clsProfSections42(plotformatting)

            Case "profileBasicIDString43"
                Return New clsfrmProfilePlotChainageSelection(plotformatting)
            Case "profileBasicIDString44"
                Return New clsraw44(plotformatting)
            Case "profileBasicIDString45"
                Return New clsraw45(plotformatting)
            Case "profileBasicIDString46"
                Return New clsraw46(plotformatting)
            Case "profileBasicIDString47"
                Return New clsraw47(plotformatting)
            Case "profileBasicIDString48"
                Return New clsraw48(plotformatting)
            Case "profileBasicIDString49"
                Return New clsraw49(plotformatting)
            Case "profileBasicIDString50"
                Return New clsraw50(plotformatting)
            Case "profileBasicIDString51"
                Return New clsraw51(plotformatting)
            Case "profileBasicIDString52"
                Return New clsraw52(plotformatting)
            Case "profileBasicIDString53"
                Return New clsraw53(plotformatting)
            Case "profileBasicIDString54"
                Return New clsraw54(plotformatting)
            Case "profileBasicIDString55"
                Return New clsraw55(plotformatting)
            Case "profileBasicIDString56"
                Return New clsraw56(plotformatting)
            Case "profileBasicIDString57"
                Return New clsraw57(plotformatting)
            Case "profileBasicIDString58"
                Return New clsraw58(plotformatting)
            Case "profileBasicIDString59"
                Return New clsraw59(plotformatting)
            Case "profileBasicIDString60"
                Return New clsraw60(plotformatting)
            Case "profileBasicIDString61"
                Return New clsraw61(plotformatting)
            Case "profileBasicIDString62"
                Return New clsraw62(plotformatting)
            Case "profileBasicIDString63"
                Return New clsraw63(plotformatting)
            Case "profileBasicIDString64"
                Return New clsraw64(plotformatting)
            Case "profileBasicIDString65"
                Return New clsraw65(plotformatting)
            Case "profileBasicIDString66"
                Return New clsraw66(plotformatting)
            Case "profileBasicIDString67"
                Return New clsraw67(plotformatting)
            Case "profileBasicIDString68"
                Return New clsraw68(plotformatting)
            Case "profileBasicIDString69"
                Return New clsraw69(plotformatting)
            Case "profileBasicIDString70"
                Return New clsraw70(plotformatting)
            Case "profileBasicIDString71"
                Return New clsraw71(plotformatting)
            Case "profileBasicIDString72"
                Return New clsraw72(plotformatting)
            Case "profileBasicIDString73"
                Return New clsraw73(plotformatting)
            Case "profileBasicIDString74"
                Return New clsraw74(plotformatting)
            Case "profileBasicIDString75"
                Return New clsraw75(plotformatting)
            Case "profileBasicIDString76"
                Return New clsraw76(plotformatting)
            Case "profileBasicIDString77"
                Return New clsraw77(plotformatting)
            Case "profileBasicIDString78"
                Return New clsraw78(plotformatting)
            Case "profileBasicIDString79"
                Return New clsraw79(plotformatting)
            Case "profileBasicIDString80"
                Return New clsraw80(plotformatting)

            ' An unrecognised ID shows a message box naming it and returns Nothing, so callers
            ' must test the result before using it.
            Case Else
                MsgBox("profilePlotClassFactory Add class for " & FID)
                Return Nothing
        End Select
    End Function
    ''' <summary>
    ''' Adds one of two alternative strings to itemlist. The "US" setup (any letter case) picks
    ''' usstring and any other setup picks metricstring. The string not chosen is ignored even when
    ''' it is non-blank. A chosen string that is empty or only spaces is not added.
    ''' </summary>
    Public Sub addtoPlotitem(ByVal metricstring As String, ByVal usstring As String,
                             ByVal plotSetup As String, ByVal itemlist As List(Of String))
        Select Case plotSetup
            Case "US"
                If Trim(usstring) = "" Then Exit Sub
                itemlist.Add(usstring)
            Case Else
                If Trim(metricstring) = "" Then Exit Sub
                itemlist.Add(metricstring)
        End Select
    End Sub
    Public Function compresslinelist(ByVal linelist As List(Of clsAutocadLine)) As List(Of clsAutocadLine)

        Dim newList As New List(Of clsAutocadLine)
        ' The first entry is read unconditionally, so linelist must hold at least one line or the
        ' List indexer throws.
        newList.Add(linelist(0))
        Dim lastItem As clsAutocadLine = linelist(0)
        For i = 1 To linelist.Count - 1
            ' On a join, the end of the line already in newList is extended and the current line
            ' is dropped. The next comparison still uses that extended line, which lets a run of
            ' any length collapse into one.
            If Math.Abs(lastItem.x2 - linelist(i).x1) < 0.0001 Then
                lastItem.x2 = linelist(i).x2
            Else
                newList.Add(linelist(i))
                lastItem = linelist(i)
            End If
        Next
        Return newList
    End Function

    ''' <summary>
    ''' Rounds up to the next multiple of roundingBy that is strictly greater than the value. For
    ''' example, with a step of 5, 12.3 gives 15, and 20 gives 25 rather than 20. This makes the
    ''' first labelled chainage fall after the start.
    ''' </summary>
    Public Function roundstartchUP(ByVal theValue As Double, ByVal roundingBy As Double) As Double

        ' A zero step means no rounding; without this guard the division in roundUP would produce
        ' an invalid value.
        If roundingBy = 0.0 Then Return theValue

        Dim rounded As Double = roundUP(theValue, roundingBy)

        ' A value already on a step, within 0.0001, is pushed one full step higher.
        If Math.Abs(rounded - theValue) < 0.0001 Then
            rounded = rounded + roundingBy
        End If

        Return rounded


    End Function
    ''' <summary>
    ''' Ceiling to a multiple of roundingBy with a 0.0001 tolerance. Truncate moves toward zero, so
    ''' the correction below handles positive values. For example, 12.3 by 5 truncates to 10, then
    ''' 10.0001 &lt; 12.3 so the result is 15. Negative values come out right without correction:
    ''' -12.3 truncates to -10, which is already the ceiling.
    ''' </summary>
    Public Function roundUP(ByVal theValue As Double, ByVal roundingBy As Double) As Double
        If roundingBy = 0.0 Then Return theValue

        Dim rounded As Double = Math.Truncate(theValue / roundingBy) * roundingBy

        ' The tolerance keeps a value a hair above a multiple, such as 15.00005, at 15 instead of
        ' jumping to 20.
        If rounded + 0.0001 < theValue Then
            rounded = rounded + roundingBy
        End If

        Return rounded
    End Function
    ''' <summary>
    ''' Mirror of roundstartchUP that rounds down to a multiple strictly below the value. With a
    ''' step of 5, 20 gives 15 and 23 gives 20, so the last labelled chainage falls before the end.
    ''' </summary>
    Public Function roundEndchDown(ByVal theValue As Double, ByVal roundingBy As Double) As Double

        If roundingBy = 0.0 Then Return theValue

        Dim rounded As Double = roundDown(theValue, roundingBy)

        ' A value already on a step is moved one full step lower.
        If Math.Abs(rounded - theValue) < 0.0001 Then
            rounded = rounded - roundingBy
        End If

        Return rounded
    End Function
    ''' <summary>
    ''' Floor to a multiple of roundingBy with a 0.0001 tolerance. Truncation already floors
    ''' positive values. Negative ones need the correction below: -12.3 by 5 truncates to -10, then
    ''' -10.0001 &gt; -12.3 so the result is -15.
    ''' </summary>
    Public Function roundDown(ByVal theValue As Double, ByVal roundingBy As Double) As Double
        If roundingBy = 0.0 Then Return theValue

        Dim rounded As Double = Math.Truncate(theValue / roundingBy) * roundingBy

        If rounded - 0.0001 > theValue Then
            rounded = rounded - roundingBy
        End If

        Return rounded
    End Function

    ''' <summary>
    ''' Returns listCount minus entries minus one. For example, (10, 3) gives 6, the last index left
    ''' after removing 3 items from a 10-item list.
    ''' </summary>
    Public Function removeNum(ByVal listCount As Integer, ByVal entries As Integer) As Integer
        'REMOVES N ENTRIES FROM A GIVEN LISTCOUNT
        Dim count As Integer = listCount - entries - 1
        Return count
    End Function

    ''' <summary>
    ''' Converts a drawing value to a plot position: subtract the origin Offset, divide by Scale,
    ''' then add ShiftMM. For example, value 150, offset 100, scale 2 and shift 20 give 45. The
    ''' ByRef arguments are read but never changed.
    ''' </summary>
    Public Function plotmm(ByRef Value As Double, ByRef ShiftMM As Double, ByRef Offset As Double, ByRef Scale As Double) As Double
        plotmm = ShiftMM + (Value - Offset) / Scale
    End Function
    ''' <summary>
    ''' Exact inverse of plotmm. For example, 45 with shift 20, scale 2 and offset 100 gives back
    ''' 150.
    ''' </summary>
    Public Function REVERSEplotmm(ByRef Value As Double, ByRef ShiftMM As Double, ByRef Offset As Double, ByRef Scale As Double) As Double
        REVERSEplotmm = (Value - ShiftMM) * Scale + Offset
    End Function

    ''' <summary>
    ''' Turns a 1 to 9 position code into text justification, laid out as a keypad grid. Rows are
    ''' 1–3 bottom, 4–6 middle and 7–9 top; within a row the order is left, centre, right. Any other
    ''' code leaves both ByRef arguments as the caller set them.
    ''' </summary>
    Public Sub textLocation(ByVal integerPosition As Integer, ByRef horizontal As TextHorizontalMode, ByRef vertical As TextVerticalMode)

        Select Case integerPosition
            Case 1
                'bottom left
                horizontal = TextHorizontalMode.TextLeft
                vertical = TextVerticalMode.TextBottom
            Case 2
                'bottom centre
                horizontal = TextHorizontalMode.TextCenter
                vertical = TextVerticalMode.TextBottom
            Case 3
                'bottom right
                horizontal = TextHorizontalMode.TextRight
                vertical = TextVerticalMode.TextBottom
            Case 4
                'mid left
                horizontal = TextHorizontalMode.TextLeft
                vertical = TextVerticalMode.TextVerticalMid

            Case 5
                'mid centre
                horizontal = TextHorizontalMode.TextCenter
                vertical = TextVerticalMode.TextVerticalMid
            Case 6
                'mid right
                horizontal = TextHorizontalMode.TextRight
                vertical = TextVerticalMode.TextVerticalMid
            ' Top row, the same left, centre and right order as the rows above.
            Case 7
                horizontal = TextHorizontalMode.TextLeft
                vertical = TextVerticalMode.TextTop
            Case 8
                horizontal = TextHorizontalMode.TextCenter
                vertical = TextVerticalMode.TextTop
            Case 9
                horizontal = TextHorizontalMode.TextRight
                vertical = TextVerticalMode.TextTop
        End Select

    End Sub

    ''' <summary>
    ''' Builds the axis tick positions. Majors run from startValue in majorInt steps up to endValue.
    ''' Minors run from startValue in minorInt steps, leaving out any position that coincides with a
    ''' major. For example, 0 to 100 with majors of 50 and minors of 10 gives majors 0, 50 and 100,
    ''' and minors 10–40 and 60–90. Both ByRef lists are replaced with new lists on every call.
    ''' </summary>
    Public Sub createMajorAndMinorLists(ByVal startValue As Double, ByVal endValue As Double,
                                        ByVal majorInt As Double, ByVal minorInt As Double,
                                        ByRef majorList As List(Of Double), ByRef minorList As List(Of Double))

        majorList = New List(Of Double)
        minorList = New List(Of Double)
        Dim currentCh As Double = startValue
        ' A major step below 0.0001 would never advance the loop, so both lists are returned
        ' empty.
        If majorInt < 0.0001 Then Exit Sub
        ' The 0.0001 allowance keeps endValue itself when repeated additions leave currentCh
        ' slightly above it.
        Do Until currentCh > endValue + 0.0001
            majorList.Add(currentCh)
            currentCh = currentCh + majorInt
        Loop

        currentCh = startValue
        'now the minorList
        If minorInt < 0.0001 Then Exit Sub
        If majorList.Count > 1 Then
            ' Average major spacing, used to find the major at or below each minor position by
            ' division instead of searching the list.
            Dim currentInt As Double = (majorList(majorList.Count - 1) - majorList(0)) / (majorList.Count - 1)
            Do Until currentCh > endValue + 0.0001
                ' The 0.0001 nudge stops a value such as 49.99999 from being floored into the
                ' previous major's slot. For example, at 50 with spacing 50, j is 1 and
                ' majorList(1) is 50, so 50 is skipped as a minor.
                Dim j As Integer = Int(0.0001 + (currentCh - majorList(0)) / currentInt)
                If Math.Abs(majorList(j) - currentCh) > 0.0001 Then minorList.Add(currentCh)
                currentCh = currentCh + minorInt
            Loop

        Else
            ' With a single major, only positions equal to that one value are excluded.
            Do Until currentCh > endValue + 0.0001
                If Math.Abs(majorList(0) - currentCh) > 0.0001 Then minorList.Add(currentCh)
                currentCh = currentCh + minorInt
            Loop

        End If

    End Sub

    ''' <summary>
    ''' Appends the message and the elapsed tick count since zdat.baseTime to the timing log. A
    ''' Nothing list disables timing entirely.
    ''' </summary>
    Public Sub updateTiming(ByVal message As String, ByRef outputarray As List(Of String))

        If outputarray Is Nothing Then Exit Sub

        Dim elapsedTime As Integer
        ' Any exception while computing the time is swallowed, and the entry is then logged with
        ' 0.
        Try
            elapsedTime = GetTickCount() - zdat.baseTime
        Catch ex As Exception

        End Try
        outputarray.Add(message & " " & elapsedTime)

    End Sub

    ''' <summary>
    ''' Concatenates the given parts and adds them as one line, prefixed with whatever print1 has
    ''' buffered. The buffer is then cleared, so the next line starts fresh.
    ''' </summary>
    Public Sub printLine1(ByVal fnum As List(Of String), ByVal ParamArray tstr() As String)

        If fnum Is Nothing Then Exit Sub

        Dim sb As New System.Text.StringBuilder
        For Each txt As String In tstr
            sb.Append(txt)
        Next
        'prints a full line in ascii format...leading " " will have been added by the print1 sub.
        If Trim(printSTring) = "" Then
            fnum.Add(sb.ToString())
        Else
            fnum.Add(printSTring & sb.ToString())
        End If

        printSTring = ""
    End Sub
    ''' <summary>
    ''' Appends text to the shared buffer without writing a line; printLine1 later emits and clears
    ''' it. With a Nothing list the text is not buffered.
    ''' </summary>
    Public Sub print1(ByVal fnum As List(Of String), ByVal tstr As String)

        If fnum Is Nothing Then Exit Sub

        printSTring = printSTring & tstr

    End Sub

    ''' <summary>
    ''' Law of cosines for the angle opposite side a. The sign-flipped form equals (b² + c² − a²) /
    ''' (2bc). For example, a=5, b=3, c=4 gives 0, the cosine of a right angle. The result is put
    ''' into angle only when the function returns True.
    ''' </summary>
    Public Function cosRule(ByRef a As Double, ByRef B As Double, ByRef c As Double, ByRef angle As Double) As Boolean   ' Sides a, b, c ...input in rads and degs BACK TO DEGS
        Dim cosAngle As Double
        cosRule = False
        cosAngle = (a * a - B * B - c * c) / (-2 * B * c)
        ' A cosine outside −1 to 1 means the three lengths cannot form a triangle. The function
        ' then returns False and leaves angle unchanged.
        If Math.Abs(cosAngle) > 1 Then Exit Function
        angle = arcCos(cosAngle)
        cosRule = True
    End Function

    ''' <summary>
    ''' Points match when each axis differs by strictly less than tolerance, which is a square test
    ''' rather than a circular distance. For example, with tolerance 0.01, offsets of 0.005 and
    ''' 0.009 match.
    ''' </summary>
    Public Function samePoint(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal tolerance As Double) As Boolean

        If Math.Abs(x1 - x2) < tolerance Then
            If Math.Abs(y1 - y2) < tolerance Then Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Two capital letters from a base-26 split of num. 0 gives "AA", 1 gives "AB", 26 gives "BA"
    ''' and 27 gives "BB". Only 0 to 675 ("ZZ") gives two letters from A to Z.
    ''' </summary>
    Public Function gradingCount(ByVal num As Integer) As String
        'given a number this function will return up to ZZ capitals representing that number...
        Dim remainder As Integer
        Dim dev1 As Integer
        dev1 = Math.DivRem(num, 26, remainder)
        Return Chr(dev1 + 65) & Chr(remainder + 65)
    End Function
    ''' <summary>
    ''' Point form of the cosine rule. a is the distance P1–P2, b is P2–P3 and c is P3–P1, so the
    ''' angle found is the interior angle at (x3, y3). For example, P3 (0,0), P1 (3,0) and P2 (0,4)
    ''' give a right angle.
    ''' </summary>
    Public Function cosRule(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByVal y2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByRef angle As Double) As Boolean   ' Sides a, b, c ...input in rads and degs BACK TO DEGS
        Dim a, b, c, cosAngle As Double
        a = myUtility.distance(x1, y1, x2, y2)
        b = myUtility.distance(x2, y2, x3, y3)
        c = myUtility.distance(x3, y3, x1, y1)
        cosRule = False
        cosAngle = (a * a - b * b - c * c) / (-2 * b * c)
        If Math.Abs(cosAngle) > 1 Then Exit Function
        angle = arcCos(cosAngle)
        cosRule = True
    End Function

    ''' <summary>
    ''' Reads a text file as lines, first trying the system default code page. It falls back to
    ''' File.ReadAllLines when characters with codes 194 or 195 are present.
    ''' </summary>
    Public Function readFileAsUtf8(ByVal fileName As String) As String()
        '---- format to string(1) which is read as ansi by default ----
        Dim declaredEncoding As System.Text.Encoding = System.Text.Encoding.Default

        Dim strTmp As String = String.Empty ' this is loaded with our data

        '---- read each char, getting the coding page of the real string ----
        Using sr = New IO.StreamReader(fileName, System.Text.Encoding.Default)
            strTmp = sr.ReadToEnd()
            declaredEncoding = sr.CurrentEncoding
            sr.Close()
        End Using

        ' Counts characters by their Asc code into slots 0 to 256. Codes outside that range are
        ' skipped by the Case filter.
        Dim countOfEachEncoding As Integer() = New Integer(256) {}
        Dim LenStr As Integer = Len(strTmp)
        For i = 1 To LenStr
            Select Case Asc(Mid(strTmp, i, 1))
                Case 0 To 256
                    countOfEachEncoding(Asc(Mid(strTmp, i, 1))) += 1
            End Select
        Next
        ' When either code 194 or 195 occurs, the file is reread with File.ReadAllLines, which
        ' splits on any line ending.
        If countOfEachEncoding(194) > 0 Or countOfEachEncoding(195) > 0 Then Return IO.File.ReadAllLines(fileName)
        '---- convert to UTF-8 from the declaredEncoding read by stream reader earlier ----
        Dim declaredBytes As Byte() = declaredEncoding.GetBytes(strTmp)
        Dim utf8Bytes = System.Text.Encoding.Convert(declaredEncoding, System.Text.Encoding.UTF8, declaredBytes)
        strTmp = System.Text.Encoding.UTF8.GetString(utf8Bytes)
        '---- strTmp is in UTF-8 ----

        Dim columns As String() = Split(strTmp, vbCrLf)
        Return columns
    End Function

End Module

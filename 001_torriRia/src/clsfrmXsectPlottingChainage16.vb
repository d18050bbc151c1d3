' Builds the chainage or station label for a cross-section sheet and keeps its settings as one
' pipe-separated string. makeString writes the settings after the FID token, and breakString reads
' them back by position. passInSectionClasses hands over the sheet's settings objects and engine
' type. plotHeadingsAndHorFrameSection then formats the chainage and adds the label text, an
' optional box and a road label to plotobjects. drawTheDataNow sets that collection's translation
' and XData and appends it to the caller's plot list. Option Compare Text makes every = and Select
' Case string test in the file case-insensitive.
Option Compare Text
Imports Teigha.DatabaseServices

Public Class clsfrmXsectPlottingChainage16
    Implements IMultiPlotting

    ''' <summary>
    ''' Band height set through the bandHeight property; computeRowPositions adds it to bottomLineY,
    ''' and setdefaultbandheight sets it to 0 when bands are omitted.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Row bottom and top, exposed as RowPositionBottom and RowPositionTop; topLineY is recomputed
    ''' from the bottom by computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Receives the text items and box lines this item draws; drawTheDataNow gives it its
    ''' translation and XData and hands it to the caller.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Set by passInSectionClasses; plotHeadingsAndHorFrameSection reads localSettings for the
    ''' chainage, text positions and road name, and basicSetting for the omit-bands flag.
    ''' </summary>
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Settings carried by makeString and breakString that drive the label format, position, layers
    ''' and box.
    ''' </summary>
    Public data As clsfrmXsectPlottingChainage16Data
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Engine type copied from the sheet globals; plotHeadingsAndHorFrameSection produces labels
    ''' only when it equals sections.
    ''' </summary>
    Public plotengine As modEnums.plotEngineType
    Private _justAdded As Boolean

    'Not used in any way
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub
    ''' <summary>
    ''' Reads the string written by makeString back into data by position. a(0) holds the FID and is
    ''' skipped, and a(1) to a(18) map to the fields in the order makeString writes them. Numeric
    ''' fields go through Val, so a non-numeric token gives 0.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim i As Integer
        Dim a() As String
        a = Split(param, csep, -1, CompareMethod.Text)

        ' From here on, a failing line is skipped and the next one runs. A string with fewer
        ' tokens therefore leaves the missing fields at their previous values instead of raising
        ' an error.
        On Error Resume Next
        data.txtSChainagePrefix = a(1)
        data.txtsChainageSuffix = a(2)
        data.cboChainagePosition = a(3)
        data.cboPlotAsKmOrM = a(4)
        data.cboChainageDecimals = a(5)
        data.cboChainageTrailingZero = a(6)
        data.cboChainageTrailingDecimal = a(7)
        data.txtDChainageXOffset = Val(a(8))
        data.txtDCHainageYOffset = Val(a(9))
        data.txtDStartChainage = Val(a(10))
        data.txtDEndChainage = Val(a(11))
        data.cboHeadingLayer = a(12)
        data.cboHeadingStyle = a(13)
        data.txtDHeadingHeight = Val(a(14))
        data.txtiDrawingID = Val(a(15))
        data.chkBoxAroundLabel = a(16)
        data.txtDBoxOffset = Val(a(17))
        data.cboBoxOffsetLineLayer = a(18)

        ' Set even when some assignments above were skipped.
        hasData = True
    End Sub
    ''' <summary>
    ''' Display name chosen by the sections plot format; the test is case-insensitive, so "us" also
    ''' gives the station wording.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        If zdat.plotFormatSections = "US" Then
            Return "Station Label"
        Else
            Return "Chainage Label"
        End If

    End Function
    ''' <summary>
    ''' Writes the FID and then each setting, with every token followed by csep. The string
    ''' therefore ends with a separator, and Split in breakString yields one empty trailing element.
    ''' For example, a prefix of "CH" and an empty suffix start the string as
    ''' "sectionPlotChainage16|CH||".
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim i As String
        i = FID & csep
        i = i & data.txtSChainagePrefix & csep
        i = i & data.txtsChainageSuffix & csep
        i = i & data.cboChainagePosition & csep
        i = i & data.cboPlotAsKmOrM & csep
        i = i & data.cboChainageDecimals & csep
        i = i & data.cboChainageTrailingZero & csep
        i = i & data.cboChainageTrailingDecimal & csep
        ' Offsets, range and heading height are written in the invariant culture with at most
        ' three decimals. So 2.34567 becomes "2.346", 5 becomes "5", and the decimal separator is
        ' a point whatever the machine's locale.
        i = i & Trim(CDbl(data.txtDChainageXOffset).ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        i = i & Trim(CDbl(data.txtDCHainageYOffset).ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        i = i & Trim(CDbl(data.txtDStartChainage).ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        i = i & Trim(CDbl(data.txtDEndChainage).ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        i = i & data.cboHeadingLayer & csep
        i = i & data.cboHeadingStyle & csep
        i = i & Trim(CDbl(data.txtDHeadingHeight).ToString("#######0.###", System.Globalization.CultureInfo.InvariantCulture)) & csep
        ' Str puts a leading space before a non-negative number; Trim removes it so the token
        ' holds only the digits.
        i = i & Trim(Str(data.txtiDrawingID)) & csep
        i = i & data.chkBoxAroundLabel & csep
        ' The box offset is written in full invariant form, without the three-decimal rounding
        ' used for the other numbers.
        i = i & CDbl(data.txtDBoxOffset).ToString(System.Globalization.CultureInfo.InvariantCulture) & csep
        i = i & data.cboBoxOffsetLineLayer & csep

        Return i
    End Function
    ''' <summary>
    ''' Start of the stored chainage range, token 10 of the settings string.
    ''' </summary>
    Public ReadOnly Property startChainage As Double
        Get
            Return data.txtDStartChainage
        End Get
    End Property
    ''' <summary>
    ''' End of the stored chainage range, token 11 of the settings string.
    ''' </summary>
    Public ReadOnly Property endChainage As Double
        Get
            Return data.txtDEndChainage
        End Get
    End Property
    ''' <summary>
    ''' Fixed identifier written as the first token by makeString and skipped by breakString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotChainage16"
        End Get
    End Property
    Public Sub showRangeInDrawing()

    End Sub
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function
    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    ''' <summary>
    ''' Places this item's collection on the sheet. The translation is the sum of the corner offset,
    ''' the page offset, the caller's offset and the sheet's left corner: for example, x values 10 +
    ''' 5 + 100 + 2 give xTrans 117. The collection, holding whatever plotHeadingsAndHorFrameSection
    ''' added, is then appended to plotting.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim myOffsets As clsFrmOriginAdjustments
        Dim x As clsDriveXDATA

        myOffsets = cornerAdjustments
        plotobjects.xTrans = myOffsets.xCornerOffset + myOffsets.xPageOffset + xoffset + Me.localSettings.sheetforxy.xleft
        plotobjects.yTrans = myOffsets.yCornerOffset + myOffsets.yPageOffset + yoffset + Me.localSettings.sheetforxy.yleft
        myOffsets = Nothing

        ' XData string built from the driveway ID and the stored drawing ID, attached to
        ' everything in the collection.
        x = New clsDriveXDATA(drivewayID, Me.data.txtiDrawingID)
        plotobjects.setOutXData = x.makeString

        plotting.Add(plotobjects)
    End Sub
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    ''' <summary>
    ''' Builds the chainage text and adds it, an optional second stacked copy, an optional box and a
    ''' road label to plotobjects in local sheet coordinates; drawTheDataNow supplies the
    ''' translation later. passInSectionClasses must run first, because this method reads
    ''' localSettings, basicSetting and plotengine.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        If plotengine <> modEnums.plotEngineType.sections Then Exit Sub

        Dim p As Integer
        Dim x As Double
        Dim y As Double
        Dim myHeadingText As String
        Dim numDecs As String
        Dim CH As Double
        Dim myHeight As Single
        Dim layerName As String
        Dim myStyleName As String
        Dim xx As Integer
        Dim r As Boolean
        Dim txt1 As String

        Dim xpos As Double
        Dim ypos As Double
        Dim d As String
        Dim roadNo As Integer
        Dim snumber As String
        Dim boxWidth As Double
        Dim boxHeight As Double

        roadNo = modPublics.r.CurrentRoadNumber
        myHeight = data.txtDHeadingHeight
        layerName = data.cboHeadingLayer
        myStyleName = data.cboHeadingStyle

        'Hmmm Make sure we have the real  station - Not a more exact one!
        CH = Me.localSettings.chainage

        ' The format mask gets one 0 after the point for each requested decimal. With "2" it
        ' becomes "#########0.00", so chainage 1250 reads "1250.00" in metres and "1.25" in
        ' kilometres.
        numDecs = "#########0."
        xx = Val(data.cboChainageDecimals)
        For p = 1 To xx
            numDecs = numDecs & "0"
        Next p

        'Convert to Km
        If UCase(data.cboPlotAsKmOrM) = "KM" Then
            myHeadingText = Trim(Format(CH / 1000, numDecs))
        Else
            myHeadingText = Trim(Format(CH, numDecs))
        End If

        ' For imperial units, the text built above is replaced by makeChString output using the
        ' setout symbol and the same decimal count, so the km/m choice has no effect there.
        If zdat.myDefaults.mUnits = "Imperial" Then
            myHeadingText = makeChString(CH, "", "", zdat.myDefaults.txtSCHFSetoutSym, Val(data.cboChainageDecimals), "0", "0")
        End If

        'Remove Trailing Zero if required
        If UCase(data.cboChainageTrailingZero) = "YES" Then
            'OK
        Else
            ' Trailing zeros are stripped unless the option reads YES. The trailing decimal point
            ' below is handled the same way by its own option, and both tests ignore case.
            myHeadingText = removeTrailingZero(myHeadingText)
            myHeadingText = Trim(myHeadingText)
        End If

        If UCase(data.cboChainageTrailingDecimal) = "YES" Then
            'Ok
        Else
            myHeadingText = removeTrailingDecimal(myHeadingText)
        End If

        ' Prefix and suffix are joined with single spaces and the result is trimmed, so an empty
        ' prefix or suffix leaves no stray space. For example, prefix "CH", text "1250.00" and an
        ' empty suffix give "CH 1250.00".
        myHeadingText = Trim(data.txtSChainagePrefix) & " " & myHeadingText
        myHeadingText = myHeadingText & " " & Trim(data.txtsChainageSuffix)
        myHeadingText = Trim(myHeadingText)

        Dim box As Double()

        ' Holds the box centre, x in the first element and y in the second.
        ReDim box(2)

        Dim ac As clsAutocadText

        ' LEFT and RIGHT anchor on the sheet's left or right text position plus the X offset. The
        ' Y offset moves the anchor downward, and the text is top-aligned, so it hangs below that
        ' point.
        If UCase(data.cboChainagePosition) = "LEFT" Then
            x = Me.localSettings.xleftDrawText.plotted + data.txtDChainageXOffset
            y = -data.txtDCHainageYOffset

            ac = New clsAutocadText
            With ac
                .x = x
                .y = y
                .text = myHeadingText
                .textLayer = layerName
                .textStyle = myStyleName
                .textSize = data.txtDHeadingHeight
                .horizontalMode = TextHorizontalMode.TextLeft
                .verticalMode = TextVerticalMode.TextTop
            End With
            Me.plotobjects.text.Add(ac)

            ' For European countries, when matchPoint reports a match for this chainage, a second
            ' label is added. It uses myHeadingText as it stands after that call, with the same
            ' alignment, placed one text height plus defaultDub(1, 0.04) higher.
            If isEuropean(zdat.myDefaults.mCountryName) Then
                snumber = Me.localSettings.roadName
                If zdat.profilePointNos.matchPoint(CH, myHeadingText) Then
                    y = y + data.txtDHeadingHeight + zdat.myDefaults.defaultDub(1, 0.04)

                    ac = New clsAutocadText
                    With ac
                        .x = x
                        .y = y
                        .text = myHeadingText
                        .textLayer = layerName
                        .textStyle = myStyleName
                        .textSize = data.txtDHeadingHeight
                        .horizontalMode = TextHorizontalMode.TextLeft
                        .verticalMode = TextVerticalMode.TextTop
                    End With
                    Me.plotobjects.text.Add(ac)
                End If
            End If

        ElseIf UCase(data.cboChainagePosition) = "RIGHT" Then
            ' Same as the LEFT case but right-aligned at the sheet's right text position, so the
            ' text extends leftward from the anchor.
            x = Me.localSettings.xrightDrawText.plotted + data.txtDChainageXOffset
            y = -data.txtDCHainageYOffset
            ac = New clsAutocadText
            With ac
                .x = x
                .y = y
                .text = myHeadingText
                .textLayer = layerName
                .textStyle = myStyleName
                .textSize = data.txtDHeadingHeight
                .horizontalMode = TextHorizontalMode.TextRight
                .verticalMode = TextVerticalMode.TextTop
            End With
            Me.plotobjects.text.Add(ac)

            If isEuropean(zdat.myDefaults.mCountryName) Then
                snumber = Me.localSettings.roadName
                If zdat.profilePointNos.matchPoint(CH, myHeadingText) Then
                    y = y + data.txtDHeadingHeight + zdat.myDefaults.defaultDub(1, 0.04)

                    ac = New clsAutocadText
                    With ac
                        .x = x
                        .y = y
                        .text = myHeadingText
                        .textLayer = layerName
                        .textStyle = myStyleName
                        .textSize = data.txtDHeadingHeight
                        .horizontalMode = TextHorizontalMode.TextRight
                        .verticalMode = TextVerticalMode.TextTop
                    End With
                    Me.plotobjects.text.Add(ac)
                End If
            End If

        ElseIf UCase(data.cboChainagePosition) = "Top Center" Then
            'Centred at the top of the band
            x = 0 + data.txtDChainageXOffset
            ' UCase gives TOP CENTER, which still matches "Top Center" under Option Compare Text.
            ' With bands omitted, the label sits above the US border box's upper edge; otherwise
            ' it sits above highDrawy. Abs makes the Y offset lift the label whatever its sign.
            If basicSetting.data.chkOmitBands = "1" Then
                y = Me.localSettings.USBorderBox3.plotted.upperRightY + Math.Abs(data.txtDCHainageYOffset)
            Else
                y = Me.localSettings.highDrawy + Math.Abs(data.txtDCHainageYOffset)
            End If
            ac = New clsAutocadText
            With ac
                .x = x
                .y = y
                .text = myHeadingText
                .textLayer = layerName
                .textStyle = myStyleName
                .textSize = data.txtDHeadingHeight
                .horizontalMode = TextHorizontalMode.TextCenter
                .verticalMode = TextVerticalMode.TextTop
            End With
            Me.plotobjects.text.Add(ac)
        Else
            ' Any other position value is centred on the X offset and hung below the origin by the
            ' Y offset, with the same optional stacked copy as the other branches.
            x = 0 + data.txtDChainageXOffset
            y = -data.txtDCHainageYOffset

            ac = New clsAutocadText
            With ac
                .x = x
                .y = y
                .text = myHeadingText
                .textLayer = layerName
                .textStyle = myStyleName
                .textSize = data.txtDHeadingHeight
                .horizontalMode = TextHorizontalMode.TextCenter
                .verticalMode = TextVerticalMode.TextTop
            End With
            Me.plotobjects.text.Add(ac)
            If isEuropean(zdat.myDefaults.mCountryName) Then
                snumber = Me.localSettings.roadName
                If zdat.profilePointNos.matchPoint(CH, myHeadingText) Then
                    y = y + data.txtDHeadingHeight + zdat.myDefaults.defaultDub(1, 0.04)
                    ac = New clsAutocadText
                    With ac
                        .x = x
                        .y = y
                        .text = myHeadingText
                        .textLayer = layerName
                        .textStyle = myStyleName
                        .textSize = data.txtDHeadingHeight
                        .horizontalMode = TextHorizontalMode.TextCenter
                        .verticalMode = TextVerticalMode.TextTop
                    End With
                    Me.plotobjects.text.Add(ac)
                End If
            End If
        End If

        'Fiddle about with a bounding box
        If data.chkBoxAroundLabel = "1" Then
            ' The box is sized around ac, the last label added, which is the stacked second label
            ' when one was drawn.
            Dim points As List(Of clsXYPoint)
            Dim boxOffset As Double
            'Get textSize
            clsACW.textSize(ac.text, myStyleName, data.txtDHeadingHeight, boxWidth, boxHeight)

            points = New List(Of clsXYPoint)
            box(0) = ac.x
            box(1) = ac.y

            ' x and y are reused to keep the raw text height and width. The half-extents are half
            ' the text size plus the box offset, and the centre moves down half a height because
            ' the text is top-aligned.
            x = boxHeight
            y = boxWidth
            boxHeight = boxHeight * 0.5 + data.txtDBoxOffset
            boxWidth = boxWidth * 0.5 + data.txtDBoxOffset
            box(1) = box(1) - x * 0.5

            ' Left-aligned text extends right of its insertion point and right-aligned text
            ' extends left of it, so the centre shifts by half the raw width; centred text needs
            ' no shift. Example: LEFT at (10, -3), with text 20 wide and 2.5 high and an offset of
            ' 0.5, gives centre (20, -4.25), half width 10.5 and half height 1.75.
            Select Case UCase(data.cboChainagePosition)
                Case "LEFT"
                    box(0) = box(0) + y * 0.5
                    clsACW.calculateBox(box, boxHeight, boxWidth, data.cboBoxOffsetLineLayer, points)
                    clsACW.drawBox(plotobjects, points, data.cboBoxOffsetLineLayer)
                Case "RIGHT"
                    box(0) = box(0) - y * 0.5
                    clsACW.calculateBox(box, boxHeight, boxWidth, data.cboBoxOffsetLineLayer, points)
                    clsACW.drawBox(plotobjects, points, data.cboBoxOffsetLineLayer)
                Case "Top Center"
                    clsACW.calculateBox(box, boxHeight, boxWidth, data.cboBoxOffsetLineLayer, points)
                    clsACW.drawBox(plotobjects, points, data.cboBoxOffsetLineLayer)
                Case Else
                    clsACW.calculateBox(box, boxHeight, boxWidth, data.cboBoxOffsetLineLayer, points)
                    clsACW.drawBox(plotobjects, points, data.cboBoxOffsetLineLayer)
            End Select

        End If

        ' For LEFT, RIGHT and Top Center, the road label sits at the origin, 0.2 text heights
        ' down. Otherwise it goes under the centred chainage label: a Y offset of 3 and a height
        ' of 2.5 give -3 - 3 = -6, which is one height plus a 0.2-height gap below that label's
        ' top.
        If data.cboChainagePosition = "LEFT" Or data.cboChainagePosition = "RIGHT" Or data.cboChainagePosition = "Top Center" Then
            x = 0
            y = (-data.txtDHeadingHeight * 0.2)
        Else
            x = 0
            y = (-data.txtDCHainageYOffset - data.txtDHeadingHeight * 1.2)
        End If

        ac = New clsAutocadText
        With ac
            .x = x
            .y = y
            ' The road label text comes from guidstuffCH for the road name and uses the road layer
            ' rather than the heading layer.
            .text = myalign.guidstuffCH(Me.localSettings.roadName, modEnums.GUIDSTuff.output)
            .textLayer = zdat.layerNameForRoadInPlotting
            .textStyle = myStyleName
            .textSize = data.txtDHeadingHeight
            .horizontalMode = TextHorizontalMode.TextCenter
            .verticalMode = TextVerticalMode.TextTop
        End With
        ' The road label is added only when the sections plot format is not US; the test ignores
        ' case.
        If zdat.plotFormatSections <> "US" Then
            Me.plotobjects.text.Add(ac)
        End If


    End Sub
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return 0
    End Function
    ''' <summary>
    ''' Leaves the running position unchanged: 12.5 in gives 12.5 out.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    ''' <summary>
    ''' Stores the sheet's settings objects that plotHeadingsAndHorFrameSection reads, so it must
    ''' run before that method.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        Me.basicSetting = formBasics
        ' The label draws only on the sections engine, which the sheet's globals name.
        plotengine = xsectGlobals.plotType
    End Sub
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Band heights under 0.002 count as none and collapse the row. For example, bottom 50 with
    ''' height 10 gives top 60, while height 0.001 gives top 50.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub
    Dim basicSettingsProfile As clsFrmProfilePlotCommonData
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub
    ''' <summary>
    ''' Proxies the stored drawing ID, which makeString serializes and drawTheDataNow writes into
    ''' the XData.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtiDrawingID
        End Get
        Set(value As Integer)
            data.txtiDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' With bands omitted, the band height is set to 0; otherwise _bandHeight keeps whatever the
    ''' bandHeight property last set.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else

        End If

    End Sub
    Private headingWidth As Double
    ''' <summary>
    ''' Resets the heading width to 0 on each call.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0
    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' Reports that this item is not plotted in band rows.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Separator shared by makeString and breakString, set to "|" in New.
    ''' </summary>
    Dim csep As String
    ''' <summary>
    ''' Creates the settings object and the output collection, with line and text updating switched
    ''' on, and sets the separator before any serialization runs.
    ''' </summary>
    Public Sub New()
        csep = "|"
        data = New clsfrmXsectPlottingChainage16Data
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
    End Sub
    Private _CurrentUsage As String
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the heading layer and then the box line layer taken from the settings.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Dim list As List(Of String)
        list = New List(Of String)
        list.Add(data.cboHeadingLayer)
        list.Add(data.cboBoxOffsetLineLayer)
        Return list
    End Function
    Dim hasData As Boolean
    Dim _editDateTime As String
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Dim _bandLocation As Integer
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property
    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function
    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function
    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function
    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function
    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function
    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function
    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function
    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function
    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function
    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

    End Function
    Dim _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function
    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3
    End Function
    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function
    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function
    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function
    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function
    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function
    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function
    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

' Builds one band of a profile plot: a schematic of the horizontal alignment, with tangents,
' spirals and arcs drawn as a stepped polyline, chainage labels at element ends, and length,
' bearing and radius labels. Settings live in `data` and are saved and restored as one delimited
' string through makeString and breakString. The host supplies shared settings, section classes,
' `Geom`, band height and bottom row position, then asks for headings, frame and geometry. The
' plot methods read topLineY and bottomLineY, so computeRowPositions must run before them.
' Everything drawn goes into plotobjects, which drawTheDataNow offsets and hands back. Option
' Compare Text makes every string `=` test and `Select Case` below case-insensitive.
Option Compare Text
Imports Teigha.DatabaseServices

''' <summary>
''' Fills the IMultiPlotting contract. Interface members that do not apply to this band have empty
''' bodies, so they do nothing or return the default value for their type.
''' </summary>
Public Class clsfrmprofHGeom27
    Implements IMultiPlotting

    ''' <summary>
    ''' Supplies the omit-bands flag, the text above/below and start/end offsets, and the cranking
    ''' distances. The constructor makes a default instance, and passInSectionClasses replaces it.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics

    ''' <summary>
    ''' Supplies scalex for every plotmm call and the top settings passed to the heading drawer;
    ''' passInSectionClasses replaces the default instance.
    ''' </summary>
    Public globalSettingsSection As clsXsectGlobals1

    ''' <summary>
    ''' Supplies the left draw limit used as the x origin for plotmm, the left and right draw limits
    ''' of the geometry, the text limits used to justify chainage labels, the sheet origin, and a
    ''' fallback chainage dictionary.
    ''' </summary>
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Set by computeHeadingTextWidth to the wider of the two heading lines; it is 0 when bands are
    ''' omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Assigned only in setCommonSettings and dereferenced by the heading and frame methods, so it
    ''' must be set before they run.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData


    ''' <summary>
    ''' Set by setdefaultbandheight; computeRowPositions uses it to place topLineY above
    ''' bottomLineY.
    ''' </summary>
    Private _bandHeight As Double


    Private _datumLevel As Double
    ''' <summary>
    ''' Paper y of the band's lower edge, written through RowPositionBottom.
    ''' </summary>
    Private bottomLineY As Double
    ''' <summary>
    ''' Paper y of the band's upper edge; computeRowPositions derives it from bottomLineY and the
    ''' band height.
    ''' </summary>
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Collects every line, text and polyline this band produces, in paper units before
    ''' translation. drawTheDataNow adds this same instance to the output list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Copied from the module-level heading clearance when the object is built.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    ''' <summary>
    ''' Writes FID and then 21 settings, each followed by "|". A "\G#@" marker closes that first
    ''' record, and three label lists follow, each closed by the same marker. After splitting,
    ''' word(0) is the FID and word(1) to word(21) are the settings, which is the order breakString
    ''' reads.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim thestring As String
        thestring = FID & "|"
        thestring = thestring & data.txtsHeading1 & "|"
        thestring = thestring & data.txtsHeading2 & "|"
        thestring = thestring & data.txtIDrawingID & "|"
        thestring = thestring & data.cboTextLayer & "|"
        thestring = thestring & data.cboTextStyle & "|"
        thestring = thestring & data.txtDTextHeight & "|"
        thestring = thestring & data.txtSTextPrefix & "|"
        thestring = thestring & data.cboDecimals & "|"
        thestring = thestring & data.txtSTextSuffix & "|"
        thestring = thestring & data.txtDRowHeight & "|"
        thestring = thestring & data.cboHeadingLayer & "|"
        thestring = thestring & data.cboHeadingStyle & "|"
        thestring = thestring & data.txtDHeadingHeight & "|"
        thestring = thestring & data.cboLineLayer & "|"
        thestring = thestring & data.cboTextLayerDefault & "|"
        thestring = thestring & data.cboTextStyleDefault & "|"
        thestring = thestring & data.txtDDefaultTextHeight & "|"
        thestring = thestring & data.cboStationTextLocation & "|"
        thestring = thestring & data.cboTangentTextArrangement & "|"
        thestring = thestring & data.cboArcTextArrangement & "|"
        thestring = thestring & data.cboSpiralTextArrangement & "|"
        ' The label lists come after this marker as records 1, 2 and 3, in tangent, arc, spiral
        ' order. breakString depends on that order.
        thestring = thestring & "\G#@"
        thestring = thestring & makeStringProfileTextSpecification(data.tangenttext) & "\G#@"
        thestring = thestring & makeStringProfileTextSpecification(data.arcText) & "\G#@"
        thestring = thestring & makeStringProfileTextSpecification(data.spiralText) & "\G#@"
        Return thestring
    End Function
    ''' <summary>
    ''' On Error Resume Next skips any statement that fails. A string that is too short or badly
    ''' formed therefore leaves the remaining fields at their current values rather than raising an
    ''' error. word(0), the FID, is not read back.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        On Error Resume Next
        Dim arec() As String
        Dim word() As String
        arec = Split(param, "\G#@")
        word = Split(arec(0), "|")

        data.txtsHeading1 = word(1)
        data.txtsHeading2 = word(2)
        ' Val turns a non-numeric drawing ID into 0 instead of failing.
        data.txtIDrawingID = Val(word(3))
        data.cboTextLayer = word(4)
        data.cboTextStyle = word(5)
        data.txtDTextHeight = word(6)
        data.txtSTextPrefix = word(7)
        data.cboDecimals = word(8)
        data.txtSTextSuffix = word(9)
        data.txtDRowHeight = word(10)
        data.cboHeadingLayer = word(11)
        data.cboHeadingStyle = word(12)
        data.txtDHeadingHeight = word(13)
        data.cboLineLayer = word(14)
        data.cboTextLayerDefault = word(15)
        data.cboTextStyleDefault = word(16)
        data.txtDDefaultTextHeight = word(17)
        data.cboStationTextLocation = word(18)              '+
        data.cboTangentTextArrangement = word(19)           '+
        data.cboArcTextArrangement = word(20)               '+
        data.cboSpiralTextArrangement = word(21)            '+

        ' Each label list is replaced with a new empty list only when its record exists. A string
        ' with fewer records keeps the lists already held, such as the constructor defaults.
        If UBound(arec) >= 1 Then
            data.tangenttext = New List(Of clsFrmProfLevelsVC0)
            breakStringProfileTextSpecification(arec(1), data.tangenttext)
        End If
        If UBound(arec) >= 2 Then
            data.arcText = New List(Of clsFrmProfLevelsVC0)
            breakStringProfileTextSpecification(arec(2), data.arcText)
        End If
        If UBound(arec) >= 3 Then
            data.spiralText = New List(Of clsFrmProfLevelsVC0)
            breakStringProfileTextSpecification(arec(3), data.spiralText)
        End If
    End Sub
    ''' <summary>
    ''' This fixed key is also written as the first field of every saved string.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "ProfileHGEOMSchematic"
        End Get
    End Property
    ''' <summary>
    ''' Builds the display name by joining the fixed title, heading 1, two spaces and heading 2. For
    ''' example, headings "Main" and "Rd" give "Geometry Schematic Main  Rd".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim thestring As String
        thestring = "Geometry Schematic "
        thestring = thestring & data.txtsHeading1 & "  " & data.txtsHeading2
        Return thestring
    End Function
    ''' <summary>
    ''' Draws one vertical frame line per chainage position. The shared sorted dictionary is used
    ''' when present, otherwise the local section's dictionary. A position whose cranked x differs
    ''' from its original x gets a three-segment dog-leg, but only on the last plotted band; every
    ''' other case gets a single vertical.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        If plottedInBands = False Then Exit Sub
        Dim kvpairthing As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition)
        Dim line1 As clsAutocadLine
        Dim textflag As clsAutocadText
        Dim sdic1 As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        Dim X2 As Double
        Dim YMid As Double

        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            sdic1 = basicSettings.plotOffsetsSearchSortedDict
        Else
            sdic1 = localSettingsSection.plotOffsetsSearchSortedDict()
        End If


        For Each kvpairthing In sdic1


            ' A difference above 0.01 counts as cranked. Both conditions are always evaluated
            ' because the operator is And, not AndAlso.
            If Math.Abs(kvpairthing.Value.crankedScalePosition - kvpairthing.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                ' YMid is the height where the leader bends away from the cranked x, and X2 is the
                ' height where it reaches the original x. Both are measured up from the band top.
                YMid = topLineY + basicSettingSection.data.txtDCrankingDistance1
                X2 = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Keeps the dog-leg below the highest plotted point. For example, with top 50,
                ' distances 5 and 10, and maximum 57, X2 is capped at 57 and YMid becomes 50 + 0.5
                ' × 7 = 53.5.
                If X2 > kvpairthing.Value.maximumScaledYValue Then
                    X2 = kvpairthing.Value.maximumScaledYValue
                    YMid = topLineY + 0.5 * (X2 - topLineY)

                End If
                ' The first segment runs from the band bottom up to the bend at the cranked x.
                line1 = New clsAutocadLine
                line1.x1 = kvpairthing.Value.crankedScalePosition
                line1.x2 = line1.x1
                line1.y1 = bottomLineY
                line1.y2 = YMid
                line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line1)

                ' The sloping middle segment joins the cranked x at YMid to the original x at X2.
                line1 = New clsAutocadLine
                line1.x1 = kvpairthing.Value.crankedScalePosition
                line1.y1 = YMid
                line1.x2 = kvpairthing.Value.originalScaledPosition
                line1.y2 = X2
                line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line1)

                ' The last segment continues straight up at the original x to the maximum scaled
                ' y.
                line1 = New clsAutocadLine
                line1.x1 = kvpairthing.Value.originalScaledPosition
                line1.y1 = X2
                line1.x2 = kvpairthing.Value.originalScaledPosition
                line1.y2 = kvpairthing.Value.maximumScaledYValue
                line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(line1)
            Else
                line1 = New clsAutocadLine
                line1.x1 = kvpairthing.Value.crankedScalePosition
                line1.x2 = line1.x1
                line1.y1 = bottomLineY
                    ' Only the last plotted band extends its verticals up to the maximum scaled y;
                    ' lower bands stop at their own top line.
                    If lastPlotted = True Then
                        line1.y2 = kvpairthing.Value.maximumScaledYValue
                    Else
                        line1.y2 = topLineY
                    End If
                    line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line1)
            End If

        Next kvpairthing
    End Sub


    ''' <summary>
    ''' Copies heading text, layers, band edges, width and clearance into one value object and hands
    ''' it to drawHeadingAndFrame with a newly built heading formatter. Both the maximum x and the
    ''' right offset take the furthest x plotted so far.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub
        Dim thevals As New clsProfilePlotHeadingValues
        With thevals
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = Me.basicSettings.maximumXValuePlotted
        End With
        drawHeadingAndFrame(thevals, New clsfrmxsectplotHeadings9 With {.formatData = New clsfrmxsectplotFormat24Data}, 1, 1, globalSettingsSection.topsettings)
    End Sub

    ''' <summary>
    ''' Plots the geometry between the local left and right world chainage limits, with a zero start
    ''' offset, then marks lines and text for refresh.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        sPlotHorizontal(localSettingsSection.xleftDrawLines.world, localSettingsSection.xrightdrawlines.world, 0#)
        plotobjects.updateLines = True
        plotobjects.updateText = True
    End Sub


    ''' <summary>
    ''' Returns the first active entry named Chainage or Station. If none exists it returns Nothing,
    ''' and sPBPlotChain then draws no chainage labels for that element type.
    ''' </summary>
    Public Function findchainageEntry(alist As List(Of clsFrmProfLevelsVC0)) As clsFrmProfLevelsVC0
        For Each lvc As clsFrmProfLevelsVC0 In alist
            If lvc.chkActive = "1" Then
                If lvc.itemNo = "Chainage" Or lvc.itemNo = "Station" Then
                    Return lvc
                End If
            End If
        Next lvc
        Return Nothing
    End Function
    ''' <summary>
    ''' Walks `Geom` in order and clips each tangent, spiral and arc to dFirst–dLast. Clipped
    ''' chainages become paper x through plotmm, and two points per element go onto one polyline.
    ''' Tangents lie on the band centre, and arcs sit tssVCText above it when hand is positive or
    ''' below it otherwise. Spirals ramp between the centre and that offset. Each element also gets
    ''' chainage labels at its ends and stacked text labels built from its own label list.
    ''' </summary>
    Public Sub sPlotHorizontal(ByRef dFirst As Double, ByRef dLast As Double, ByRef startx As Double)
        Dim i As Integer
        Dim intOffset As Integer
        Dim vcc()
        Dim y2 As Double
        Dim b As Double
        Dim g As Double
        Dim h As Double
        Dim roadNo As Integer
        Dim intVCBit As String
        Dim hand As Integer
        Dim lowerAmount As Double
        Dim CurrentBearing As Single
        Dim CurrentXSfall As Single
        Dim PreviousChainage As Double
        Dim CurrentCh As Double
        Dim CurrentGradient As Double
        Dim CurrentCurve As Double
        Dim YBase As Double
        Dim vcText As Double
        Dim sshText As Double
        Dim tssVCText As Double
        Dim rangednewlength As Double
        Dim rangedCh As Double
        Dim rangedBearing As Single
        Dim rangedXSfall As Single
        Dim gl1 As Double
        Dim currentChFirstPass As Double
        Dim langed As Double
        '
        Dim starty As Double



        vcText = zdat.myU.Value(15, 0.6)
        sshText = zdat.myU.Value(8, 0.32)
        ' tssVCText sets how far arcs sit from the centre line and how far spirals rise or fall.
        tssVCText = zdat.myU.Value(3, 0.12)

        ' Starts far below any real chainage so the first label always passes the duplicate test
        ' in sPBPlotChain. That routine updates this value by reference, so a chainage shared by
        ' two elements is labelled once.
        PreviousChainage = -1.0E+30
        roadNo = r.CurrentRoadNumber
        rangedXSfall = -1.0E+30
        ' Centre of the band: bottom 100 and top 120 give 110.
        YBase = (bottomLineY + topLineY) * 0.5
        h = YBase
        y2 = YBase


        ' Looked up once per call. A Nothing result switches off chainage labels for that element
        ' type.
        Dim tChainageplotsettings As clsFrmProfLevelsVC0 = findchainageEntry(data.tangenttext)
        Dim sChainageplotsettings As clsFrmProfLevelsVC0 = findchainageEntry(data.spiralText)
        Dim cChainageplotsettings As clsFrmProfLevelsVC0 = findchainageEntry(data.arcText)

        ' One polyline collects every element. Adjacent elements each add their own end points, so
        ' a shared chainage appears twice, once at each element's height.
        Dim aline As New clsAutocadPolyLine
        aline.polyLineLayer = data.cboLineLayer
        Dim azim As Double
        azim = (bottomLineY + topLineY) * 0.5
        ' `Geom` must be assigned before this runs, because its Count is read directly.
        For i = 0 To Geom.Count - 1

            ' Element types other than T, S and C produce no output.
            Select Case Geom(i).AlType

                Case "T"

                    ' fPBGetHzPlot overwrites g and b by reference with the clipped start and end,
                    ' so they stay the unclipped chainages only when the element lies fully in
                    ' range.
                    g = Geom(i).startCh
                    b = Geom(i).endCh
                    h = azim
                    y2 = azim
                    ' For example, with limits 100–500 and a tangent from 450 to 600, the call
                    ' returns True and leaves g = 450, b = 500.
                    If fPBGetHzPlot(dFirst, dLast, Geom(i).startCh, Geom(i).endCh, g, h, b, y2) = True Then

                        Dim x1 As Double
                        Dim x2 As Double
                        ' Reset ahead of each plotmm call, so a midpoint left in CurrentCh by an
                        ' earlier element never reaches plotmm's second argument.
                        CurrentCh = 0
                        x1 = plotmm(g, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
                        CurrentCh = 0
                        x2 = plotmm(b, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
                        aline.addNextPoint(x1, h)
                        aline.addNextPoint(x2, y2)

                        'line at the tangent entries
                        sPBPlotChain(dFirst, dLast, PreviousChainage, Geom(i).startCh, g, h, lowerAmount, startx, tChainageplotsettings)

                        Dim plotLastChainage As Boolean
                        plotLastChainage = False
                        ' The end chainage is labelled only for the final element, or when the
                        ' next element is also a tangent. Otherwise the following spiral or arc
                        ' labels the same chainage as its start.
                        If i = Geom.Count - 1 Then
                            plotLastChainage = True
                        End If
                        If i <> Geom.Count - 1 Then
                            If Geom(i + 1).AlType = "T" Then
                                plotLastChainage = True
                            End If
                        End If
                        If plotLastChainage = True Then
                            sPBPlotChain(dFirst, dLast, PreviousChainage, Geom(i).endCh, b, y2, lowerAmount, startx, tChainageplotsettings)
                        End If


                        'hz line for bearing
                        CurrentBearing = Geom(i).bearing
                        ' Uses the unclipped element length, so the label shows the full tangent
                        ' length even when only part is drawn.
                        langed = Geom(i).endCh - Geom(i).startCh
                        Dim tt As clsAutocadText = Nothing
                        Dim xc As New List(Of clsAutocadText)
                        ' Builds labels in list order. Only Bearing and Length produce text; other
                        ' item names give an empty string and are skipped.
                        For Each vvc As clsFrmProfLevelsVC0 In data.tangenttext
                            Dim str1 As String
                            Select Case vvc.itemNo
                                Case "Bearing"
                                    ' Bearings are shown in grads when the default country is
                                    ' European, and in degrees, minutes and seconds otherwise.
                                    If isEuropean(zdat.myDefaults.mCountryName) = True Then
                                        str1 = vvc.prefix & fRadToGrads(CurrentBearing) & vvc.suffix
                                    Else
                                        str1 = vvc.prefix & fRadToDMS(CurrentBearing, 2) & vvc.suffix
                                    End If
                                Case "Length"
                                    str1 = vvc.prefix & Trim(myUtility.fPbFormat(langed, 10, vvc.decimals)) & vvc.suffix
                                Case Else
                                    str1 = ""
                            End Select
                            If Trim(str1) <> "" Then
                                addtostack(xc, tt, vvc, str1, data.cboTextLayerDefault, data.cboTextStyleDefault, data.txtDDefaultTextHeight)
                            End If
                        Next vvc
                        ' Anchors the labels at the midpoint of the drawn span, so they stay
                        ' within the plotted range when the tangent is clipped.
                        CurrentCh = (g + b) * 0.5
                        CurrentXSfall = 0
                        Dim bearX As Double = plotmm(CurrentCh, CurrentXSfall, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
                        Dim localY As Double
                        localY = (bottomLineY + topLineY) * 0.5
                        ' An arrangement value not listed here draws none of the labels collected
                        ' in xc.
                        Select Case data.cboTangentTextArrangement
                            Case "Stack Above"
                                arrangeTextStackAbove(bearX, localY, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects)
                            Case "Stack Below"
                                arrangeTextStackBelow(bearX, localY, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects)
                            Case "Central Above"
                                arrangeTextCentralAbove(bearX, localY, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects)
                            Case "Central Below"
                                arrangeTextCentralBelow(bearX, localY, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects)
                        End Select

                    End If

                Case "S"

                    g = Geom(i).startCh
                    b = Geom(i).endCh
                    ' A positive hand makes the spiral rise from the centre by tssVCText, and any
                    ' other hand makes it fall.
                    If Geom(i).hand > 0 Then
                        h = YBase
                        y2 = YBase + tssVCText
                    Else
                        h = YBase
                        y2 = YBase - tssVCText
                    End If
                    ' An outgoing spiral reverses the ramp so it runs from the offset back to the
                    ' centre. With centre 110 and offset 3, an incoming right-hand spiral goes 110
                    ' to 113 and an outgoing one goes 113 to 110.
                    If Geom(i).spiralDirection = "O" Then
                        swapDouble(h, y2)
                    End If
                    ' Clipping changes only the chainages; h and y2 are not adjusted, so a clipped
                    ' spiral still spans the full height step.
                    If fPBGetHzPlot(dFirst, dLast, Geom(i).startCh, Geom(i).endCh, g, h, b, y2) = True Then

                        Dim x1 As Double
                        Dim x2 As Double
                        CurrentCh = 0
                        x1 = plotmm(g, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
                        CurrentCh = 0
                        x2 = plotmm(b, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)

                        Dim workVariable1 As clsAutocadLine
                        ' Spirals also get full-height tick lines at both ends, added directly to
                        ' the lines collection.
                        workVariable1 = New clsAutocadLine(x1, bottomLineY, x1, topLineY, data.cboLineLayer)
                        plotobjects.lines.Add(workVariable1)
                        workVariable1 = New clsAutocadLine(x2, bottomLineY, x2, topLineY, data.cboLineLayer)
                        plotobjects.lines.Add(workVariable1)

                        aline.addNextPoint(x1, h)
                        aline.addNextPoint(x2, y2)

                        'line at the tangent entries
                        sPBPlotChain(dFirst, dLast, PreviousChainage, Geom(i).startCh, g, h, lowerAmount, startx, sChainageplotsettings)
                        sPBPlotChain(dFirst, dLast, PreviousChainage, Geom(i).endCh, b, y2, lowerAmount, startx, sChainageplotsettings)

                        Dim t1 As clsAutocadText = Nothing
                        Dim xc As New List(Of clsAutocadText)
                        For Each vvc As clsFrmProfLevelsVC0 In data.spiralText
                            Dim str1 As String
                            Select Case vvc.itemNo
                                Case "Length"
                                    str1 = vvc.prefix & Trim(myUtility.fPbFormat(Geom(i).endCh - Geom(i).startCh, 10, vvc.decimals)) & vvc.suffix
                                Case Else
                                    str1 = ""
                            End Select
                            If Trim(str1) <> "" Then
                                addtostack(xc, t1, vvc, str1, data.cboTextLayerDefault, data.cboTextStyleDefault, data.txtDDefaultTextHeight)
                            End If
                        Next vvc
                        Dim x1t As Double


                        Dim x2t As Double
                        Dim midYOfSpiral As Double
                        Dim x1Mid As Double
                        Dim bearAng As Single
                        CurrentCh = 0
                        x1t = plotmm(g, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
                        CurrentCh = 0
                        x2t = plotmm(b, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)

                        ' The label anchor is the midpoint of the sloped spiral segment in both x
                        ' and y.
                        midYOfSpiral = (h + y2) * 0.5

                        ' The bearing of the sloped segment is turned into a text rotation by
                        ' subtracting it from a quarter turn, so the labels lie along the drawn
                        ' spiral.
                        bearAng = CSng(myUtility.calcbearing(x1t, h, x2t, y2))

                        bearAng = CSng(1.570796326794895 - bearAng)
                        x1Mid = (x1t + x2t) * 0.5

                        Select Case data.cboSpiralTextArrangement
                            Case "Stack Above"
                                arrangeTextStackAbove(x1Mid, midYOfSpiral, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects, bearAng)
                            Case "Stack Below"
                                arrangeTextStackBelow(x1Mid, midYOfSpiral, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects, bearAng)
                            Case "Central Above"
                                arrangeTextCentralAbove(x1Mid, midYOfSpiral, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects, bearAng)
                            Case "Central Below"
                                arrangeTextCentralBelow(x1Mid, midYOfSpiral, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects, bearAng)
                        End Select


                    End If

                Case "C"

                    g = Geom(i).startCh
                    b = Geom(i).endCh
                    ' Arcs are drawn flat at the offset height, on the side given by the sign of
                    ' hand.
                    If Geom(i).hand > 0 Then
                        h = YBase + tssVCText
                        y2 = YBase + tssVCText
                    Else
                        h = YBase - tssVCText
                        y2 = YBase - tssVCText
                    End If
                    If fPBGetHzPlot(dFirst, dLast, Geom(i).startCh, Geom(i).endCh, g, h, b, y2) = True Then
                        CurrentCh = 0
                        Dim x1 As Double
                        Dim x2 As Double
                        x1 = plotmm(g, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)

                        CurrentCh = 0
                        x2 = plotmm(b, CurrentCh, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
                        aline.addNextPoint(x1, h)
                        aline.addNextPoint(x2, y2)
                        'line at the tangent entries
                        sPBPlotChain(dFirst, dLast, PreviousChainage, Geom(i).startCh, g, h, lowerAmount, startx, cChainageplotsettings)
                        sPBPlotChain(dFirst, dLast, PreviousChainage, Geom(i).endCh, b, y2, lowerAmount, startx, cChainageplotsettings)
                        langed = Geom(i).endCh - Geom(i).startCh
                        ' An arc with zero or negative length gets chainage labels but no text
                        ' labels.
                        If langed > 0 Then
                            Dim ct As clsAutocadText = Nothing
                            Dim xc As New List(Of clsAutocadText)


                            For Each vvc As clsFrmProfLevelsVC0 In data.arcText
                                Dim str1 As String
                                Select Case vvc.itemNo
                                    Case "Radius"
                                        CurrentCurve = Geom(i).radius
                                        ' A radius of zero or less gives no radius label, but a
                                        ' length label is still made.
                                        If CurrentCurve > 0 Then
                                            str1 = vvc.prefix & Trim(myUtility.fPbFormat(CurrentCurve, 10, vvc.decimals)) & vvc.suffix
                                        Else
                                            str1 = ""
                                        End If

                                    Case "Length"
                                        str1 = vvc.prefix & Trim(myUtility.fPbFormat(langed, 10, vvc.decimals)) & vvc.suffix
                                    Case Else
                                        str1 = ""
                                End Select
                                If Trim(str1) <> "" Then
                                    addtostack(xc, ct, vvc, str1, data.cboTextLayerDefault, data.cboTextStyleDefault, data.txtDDefaultTextHeight)
                                End If
                            Next vvc
                            CurrentCh = (g + b) * 0.5
                            CurrentXSfall = 0
                            Dim x1C As Double = plotmm(CurrentCh, CurrentXSfall, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
                            ' The arc's offset height, used as the base for stacked text.
                            Dim midYOfArc As Double = h
                            ' The arc has its own choices. "Central" centres the labels on the
                            ' band centre. "Stack" puts them on the side away from the arc: below
                            ' for an arc above the centre, above for an arc below it.
                            Select Case data.cboArcTextArrangement
                                Case "Central"
                                    arrangeTextCentreNoLine(x1C, YBase, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects)
                                Case "Stack"
                                    If Geom(i).hand > 0 Then
                                        arrangeTextStackBelow(x1C, midYOfArc, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects)
                                    Else
                                        arrangeTextStackAbove(x1C, midYOfArc, basicSettingSection.data.txtDTextAboveBelowOffset, xc, plotobjects)
                                    End If
                            End Select
                        End If
                    End If


            End Select
        Next
        ' The polyline is kept only if at least one element fell in range and gave it two points.
        If aline.coords.Count >= 2 Then
            plotobjects.polylines.Add(aline)
            plotobjects.updatePolyLines = True
        End If


    End Sub


    'Return True if line should be plotted
    Public Function fPBGetHzPlot(ByRef dFirst As Double, ByRef dLast As Double, ByRef startChainage As Double, ByRef endChainage As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Boolean
        ' Starts as False, so an element lying wholly before dFirst or after dLast returns without
        ' touching x1 or x2. y1 and y2 are never changed.
        fPBGetHzPlot = False

        If endChainage < dFirst Then
            Exit Function
        End If
        If startChainage > dLast Then
            Exit Function
        End If
        'cases
        '       1                2                3               4
        '  f-------l       f----------l           f---l       f---------l    (f = first and l = last, s = start chainage, 
        '                                                                         and e = end chainage  For section)
        's--e      e--s    s--------------e    s---------------------------e

        x1 = startChainage
        ' Clamps each end separately. A section from 80 to 600 with limits 100–500 yields x1 =
        ' 100, x2 = 500.
        x2 = endChainage
        If startChainage < dFirst Then
            x1 = dFirst
        End If
        If endChainage > dLast Then
            x2 = dLast
        End If
        fPBGetHzPlot = True
    End Function
    '
    Public Sub sPBHzDraw(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef lower As Double, ByRef startx As Double)
        ' Draws one line between two chainages, with heights given as offsets from the band
        ' centre.
        Dim i As Integer
        Dim intEntityType As Integer
        Dim cung As String
        Dim a As Double
        Dim g As Double
        Dim h As Double
        Dim h1 As Double
        Dim myTag As New clsLineTag
        ' dont bother with offset
        i = r.CurrentRoadNumber
        Dim z As Double
        If UCase(zdat.myDefaults.mUnits) = "METRIC" Then
            z = zdat.myU.Value(7.5, 0.3)
        Else
            z = 0.295
        End If


        ' startx goes to plotmm as its second argument for both ends.
        a = plotmm(x1, startx, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
        g = plotmm(x2, startx, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
        ' Adds the offset to the band centre. For example, bottom 100, top 120 and y1 = 3 give
        ' 113.
        h1 = bottomLineY + y1 + (topLineY - bottomLineY) / 2
        h = bottomLineY + y2 + (topLineY - bottomLineY) / 2

        clsACW.drawLinePaper(plotobjects, a, h1, g, h, intEntityType, cung, myTag)

    End Sub

    ''' <summary>
    ''' This variant draws a horizontal line at the absolute paper height yp1, not relative to the
    ''' band.
    ''' </summary>
    Public Sub sPBHzDraw(ByRef x1 As Double, ByRef x2 As Double, yp1 As Double, ByRef lower As Double, ByRef startx As Double)
        Dim i As Integer
        Dim intEntityType As Integer
        Dim cung As String
        Dim a As Double
        Dim g As Double

        Dim myTag As New clsLineTag
        ' dont bother with offset
        a = plotmm(x1, startx, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
        g = plotmm(x2, startx, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
        clsACW.drawLinePaper(plotobjects, a, yp1, g, yp1, intEntityType, cung, myTag)

    End Sub


    ''' <summary>
    ''' Adds one chainage label at CurrentChn. It returns early when there are no settings, when the
    ''' chainage is out of range, or when it matches the last labelled chainage within 0.0001. The
    ''' text sits at the top or bottom of the band and is centred on the chainage. Near either text
    ''' limit it switches to left or right justification, moved inward by the start/end offset.
    ''' </summary>
    Public Sub sPBPlotChain(ByRef dFirst As Double, ByRef dLast As Double, ByRef lastChain As Double, ByRef CurrentChn As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef lower As Double, ByRef startx As Double, ByRef chainageplotsetting As clsFrmProfLevelsVC0)

        If chainageplotsetting Is Nothing Then Exit Sub
        If CurrentChn < dFirst Or CurrentChn > dLast Then Exit Sub
        ' For example, an element ending at 250.00000 followed by one starting at 250.00005 gets
        ' only one label.
        If Math.Abs(CurrentChn - lastChain) < 0.0001 Then Exit Sub

        Dim i As Integer
        Dim amount As Single
        Dim x2 As Double
        Dim lftLng As Integer
        Dim sys As String
        Dim y As Double
        Dim chrnd As Double
        Dim strCh As String = ""
        Dim ht As Double
        Dim w As Double

        i = r.CurrentRoadNumber
        Dim z As Double
        Dim x1NoneText As Double
        If UCase(zdat.myDefaults.mUnits) = "METRIC" Then
            z = zdat.myU.Value(7.5, 0.3)
            x1NoneText = zdat.myU.Value(0.5, 0.02)
        Else
            z = 0.295
            x1NoneText = 0.02
        End If
        Dim tch As Double
        ' Recorded before drawing, and by reference, so the caller's running value blocks a repeat
        ' of this chainage.
        lastChain = CurrentChn


        With chainageplotsetting
            strCh = makeChString(CurrentChn, .prefix, .suffix, zdat.myDefaults.txtSCHFAnnoSym, .decimals, "0", "0")
        End With
        amount = 0
        x2 = plotmm(CurrentChn, startx, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
        Dim textObject As New clsAutocadText
        textObject.text = strCh
        textObject.x = x2
        textObject.textAngle = 0

        ' The entry's own layer and height are used when given, otherwise the form defaults.
        textObject.setAlternateLayers(chainageplotsetting.overRideLayer, data.cboTextLayerDefault)
        textObject.setAltyerNatesize(chainageplotsetting.textHt, data.txtDDefaultTextHeight)
        textObject.textStyle = data.cboTextStyleDefault
        'offset
        Select Case data.cboStationTextLocation

            Case "Top"


                ' Top labels hang below the top line by the offset, aligned on their top edge.
                ' Bottom labels sit above the bottom line, aligned on their baseline.
                textObject.y = topLineY - basicSettingSection.data.txtDTextAboveBelowOffset

                textObject.verticalMode = TextVerticalMode.TextTop
            Case "Bottom"
                textObject.y = bottomLineY + basicSettingSection.data.txtDTextAboveBelowOffset
                textObject.verticalMode = TextVerticalMode.TextBase
        End Select

        textObject.horizontalMode = TextHorizontalMode.TextCenter
        Dim textdlength As Double
        Dim textheight As Double
        ' Measures the rendered width of the label with the default style and the size already
        ' chosen.
        clsACW.textSize(strCh, data.cboTextStyleDefault, textObject.textSize, textdlength, textheight)
        ' For example, x = 10, width 6 and left limit 11: 10 − 3 = 7 is inside the limit, so the
        ' label becomes left-justified and moves right by the offset. The right-hand test mirrors
        ' this.
        If textObject.x - (textdlength * 0.5) <= localSettingsSection.xleftDrawText.plotted + 0.0001 Then
            textObject.x += basicSettingSection.data.txtDTextStartEndOffset
            textObject.horizontalMode = TextHorizontalMode.TextLeft
        ElseIf textObject.x + (textdlength * 0.5) > localSettingsSection.xrightDrawText.plotted - 0.0001 Then
            textObject.x -= basicSettingSection.data.txtDTextStartEndOffset
            textObject.horizontalMode = TextHorizontalMode.TextRight
        End If
        plotobjects.updateText = True
        plotobjects.text.Add(textObject)

    End Sub
    ''' <summary>
    ''' Queues one text object on the given collection. It does nothing when the global plot flag is
    ''' set or the text is empty. Unless skipCoordsTest is True, it also does nothing when x exceeds
    ''' ±5,000,000 or y exceeds ±10,000. A zero height becomes 2.5. The colour and Vert values are
    ''' not stored on the text.
    ''' </summary>
    Public Sub VDTEXT(paperCache As clsMyObjectCollection, ByRef fontName As String, ByRef sText As String,
                       ByRef x1 As Double, ByRef y1 As Double, ByRef tHeight As Single, ByRef Hor As Integer,
                       ByRef Vert As Integer, ByRef colour As Integer, ByRef angle As Double, ByRef layer As String,
                       Optional ByRef skipCoordsTest As Boolean = False)

        If zdat.claytonsPlot = True Then Exit Sub
        If sText = "" Then Exit Sub

        If skipCoordsTest = False Then
            If Math.Abs(x1) > 5000000.0# Or Math.Abs(y1) > 10000.0# Then
                Exit Sub
            End If
        End If

        Dim textObject As New clsAutocadText
        Dim a(2) As Double
        Dim dBearing As Double

        Dim d As Double = tHeight
        If d = 0.0# Then d = 2.5

        a(2) = 0.0#

        ' Vert −1 uses the point as given. Vert 1 moves it by the full height, and any other value
        ' by half the height, a quarter turn from the text direction.
        If Vert = -1 Then


            a(0) = x1
            a(1) = y1

        ElseIf Vert = 1 Then

            ' Turns the text angle into a bearing, then adds a quarter turn so the point shifts
            ' sideways from the text rather than along it.
            dBearing = 1.570796326794895 - angle
            myUtility.sPBBandD(x1, y1, dBearing + 1.570796326794895, d, a(0), a(1))
        Else

            dBearing = 1.570796326794895 - angle
            myUtility.sPBBandD(x1, y1, dBearing + 1.570796326794895, d / 2.0#, a(0), a(1))


        End If


        With textObject
            .text = sText
            .textStyle = fontName
            .textAngle = angle
            .x = a(0)
            .y = a(1)
            .textSize = d
            .textLayer = layer
            .horizontalMode = Hor
        End With


        paperCache.text.Add(textObject)

    End Sub
    ''' <summary>
    ''' Labels a sloped segment at its midpoint with up to two lines rotated along it. The first
    ''' line sits d above the midpoint and the second d below, pushed further down by its own
    ''' height. Segments shorter than 0.01 on paper are skipped.
    ''' </summary>
    Public Sub sPBDrawHzText(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double,
                        ByRef tStr1 As String, ByRef tStr2 As String, ByRef lower As Double, ByRef startx As Double)
        Dim i As Integer

        Dim a As Double
        Dim g As Double
        Dim intEntity As Integer
        Dim h As Double
        Dim s As Single
        Dim f As Double
        Dim myHt As Double
        Dim cStyle As String
        Dim layer As String
        Dim yStart As Double

        i = r.CurrentRoadNumber

        Dim c As Double
        Dim d As Double
        If UCase(zdat.myDefaults.mUnits) = "METRIC" Then
            c = zdat.myU.Value(7.5, 0.3)
            d = zdat.myU.Value(0.5, 0.02)
        Else
            c = 0.295
            d = 0.02
        End If

        a = plotmm(x1, startx, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
        g = plotmm(x2, startx, localSettingsSection.xleftDrawLines.world, globalSettingsSection.scalex)
        If Math.Abs(a - g) < 0.01 Then Exit Sub
        yStart = bottomLineY + y1 + (topLineY - bottomLineY) / 2
        h = bottomLineY + y2 + (topLineY - bottomLineY) / 2
        intEntity = 0
        s = 0
        ' The segment bearing, turned into a text angle when passed as a quarter turn minus s.
        s = myUtility.fGetBearRad(a, yStart, g, h)

        a = (a + g) / 2
        yStart = (yStart + h) / 2

        ' f is never assigned, so it is 0. The first line then uses the fixed 2.5. The second line
        ' passes 0, which VDTEXT also turns into 2.5.
        myHt = f
        cStyle = "Standard"
        myHt = 2.5
        layer = "0"
        VDTEXT(plotobjects, cStyle, tStr1, a, yStart + d, myHt,
               modConstants.acAlignmentCenter, -1, intEntity, (1.570796326794895 - s), layer)

        If tStr2 <> "" Then

            myHt = f
            VDTEXT(plotobjects, cStyle, tStr2, a, yStart - d, myHt, modConstants.acAlignmentCenter, 1, intEntity, (1.570796326794895 - s), layer)

        End If

    End Sub

    ''' <summary>
    ''' The top edge is normally set by computeRowPositions, not by callers.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property
    ''' <summary>
    ''' Callers set this before computeRowPositions, which builds the top edge from it.
    ''' </summary>
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property


    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub
    Private _CurrentUsage As String
    ''' <summary>
    ''' Fills `data` with defaults and creates fresh section classes, which passInSectionClasses
    ''' later replaces. The label lists must already exist on a new data object, since entries are
    ''' added straight into them. The defaults add only Length entries for each element type and a
    ''' Radius entry for arcs. With no Chainage or Station entry, no chainage labels are drawn until
    ''' one is added.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsfrmprofHGeom27Data

        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0.0#
            .txtsHeading1 = "Geometry Schematic"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = zdat.myU.Value(3.5, 0.12)
            .cboLineLayer = "0"
            .cboTextLayerDefault = "0"
            .cboTextStyleDefault = "Standard"
            .txtDDefaultTextHeight = zdat.myU.Value(2.5, 0.1)
            Dim CLevel As New clsFrmProfLevelsVC0
            CLevel.chkActive = "1"
            CLevel.itemNo = "Length"
            CLevel.prefix = "L="
            CLevel.suffix = zdat.myU.Text("(m)", "'")
            CLevel.decimals = zdat.myU.Value(3, 2)

            .tangenttext.Add(CLevel)

            CLevel = New clsFrmProfLevelsVC0
            CLevel.chkActive = "1"
            CLevel.itemNo = "Length"
            CLevel.prefix = "L="
            CLevel.suffix = zdat.myU.Text("(m)", "'")
            CLevel.decimals = zdat.myU.Value(3, 2)
            .spiralText.Add(CLevel)

            CLevel = New clsFrmProfLevelsVC0
            CLevel.chkActive = "1"
            CLevel.itemNo = "Length"
            CLevel.prefix = "L="
            CLevel.suffix = zdat.myU.Text("(m)", "'")
            CLevel.decimals = zdat.myU.Value(3, 2)
            .arcText.Add(CLevel)

            CLevel = New clsFrmProfLevelsVC0
            CLevel.chkActive = "1"
            CLevel.itemNo = "Radius"
            CLevel.prefix = "R="
            CLevel.decimals = zdat.myU.Value(3, 2)
            CLevel.suffix = zdat.myU.Text("(m)", "'")
            .arcText.Add(CLevel)

        End With

        headingCLearance = profilePlotHeadingClearance

        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics

        globalSettingsSection = New clsXsectGlobals1

        ' The formatting argument is handed straight to the local settings constructor.
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
    End Function
    Private Class clsAddGeometry
        Public surface As String
        Public heading1 As String
        Public heading2 As String
        Public noChainages As Integer
        Public cboDecimalsLengths As Integer
        Public cboDecimalsRadius As Integer
        Public cboDecimalsChainage As Integer
        Public txtDRowHeight As Double

    End Class

    Private addGeometry As Object = New clsAddGeometry

    ''' <summary>
    ''' Holds every user setting for this band; makeString and breakString save and restore it.
    ''' </summary>
    Public data As clsfrmprofHGeom27Data


    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
    End Function
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
    End Function
    ''' <summary>
    ''' Returns False, so this band adds no extents and leaves the output parameters untouched.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals


        Return False


    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled


        Return False


    End Function

    ''' <summary>
    ''' Must be called before the frame and heading methods, which read basicSettings.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Stored in `data`, so it is saved with the settings string and written into the band's XData.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value

        End Set
    End Property


    ''' <summary>
    ''' When bands are omitted the height is forced to 0. Otherwise a row height under 0.0001 means
    ''' the passed default applies. For example, a row height of 0 with a default of 15 gives 15,
    ''' and a row height of 12 gives 12.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Exit Sub
        End If
        If data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight      'get from the basic sheet
        Else
            _bandHeight = data.txtDRowHeight    'saved on the form itself
        End If
    End Sub

    ''' <summary>
    ''' Measures each non-empty heading line at the heading height and keeps the wider one. A blank
    ''' line, or a height of 0.001 or less, counts as zero width. When bands are omitted the width
    ''' is 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim l1 As Double
        Dim l2 As Double
        Dim Ht As Double

        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, l1, Ht)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, l2, Ht)
        End If
        headingWidth = Math.Max(l1, l2)
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Collapses the band onto its bottom edge when the height is under 0.002. For example, bottom
    ''' 100 and height 20 give top 120.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' This band reserves no extra space, so it returns the position unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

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
    ''' Reports False only when the omit-bands flag is "1". The frame and heading methods return
    ''' early in that case.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then Return False Else Return True
        End Get
    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub

    ''' <summary>
    ''' Sets the translation from the corner, page and passed offsets. Usage "X" or "P" also adds
    ''' the section sheet origin. It then tags the band with XData for the driveway and drawing IDs
    ''' and appends plotobjects itself to the output list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim drivex As clsDriveXDATA
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            End With

        Else
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If
        drivex = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = drivex.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always 0; values written are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0.0
        End Get
        Set(value As Double)
        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub

    ''' <summary>
    ''' Returns the text height setting from `data`.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight

    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub

    Public section As clsSection2
    ''' <summary>
    ''' Must be set before plotProfileLine, since sPlotHorizontal reads it with no null check.
    ''' </summary>
    Public Geom As List(Of modStructures.GeometryTYPE)
    ''' <summary>
    ''' Replaces the constructor's default sections with the caller's instances, which are then
    ''' shared with the caller. The section list argument is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub

    ''' <summary>
    ''' drawTheDataNow reads this to decide whether the sheet origin is added.
    ''' </summary>
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
    End Function

    Private _editDateTime As String
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function

    Private _bandLocation As Integer
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Interface functions with empty bodies return their type's default: 0, False or Nothing.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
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
    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Stored only; nothing in this class reads it.
    ''' </summary>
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
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

' Draws a section-lines band for a profile or cross-section plot. At each plotted chainage
' position it draws a vertical line, and where the cranked and original scaled positions differ it
' draws a three-segment leader instead. Each position gets up to two rotated labels (station value
' and/or section number), and distance-between-sections text can be added between successive
' positions. The plot methods read their positions from the common settings when present,
' otherwise from the local section settings, and append lines and text to plotobjects, which
' drawTheDataNow translates and hands to the caller. setCommonSettings, setdefaultbandheight,
' RowPositionBottom and computeRowPositions must run before plotting, because the plot methods
' dereference basicSettings and use the band's top and bottom lines. Settings round-trip through
' makeString and breakString as pipe-separated fields followed by a text-specification block.
Option Compare Text
Imports Teigha.DatabaseServices

Public Class clsProfSections42
    Implements IMultiPlotting
    ''' <summary>
    ''' Created empty by the constructor; passInSectionClasses replaces all three settings sections
    ''' with the caller's shared instances.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''Subtitems with Data are passed out
    Private headingWidth As Double
    ''' <summary>
    ''' Assigned only through setCommonSettings and Nothing until then; the plot methods read it
    ''' without a null check.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Zero when bands are omitted, otherwise the row height or the caller's default (see
    ''' setdefaultbandheight); computeRowPositions turns it into topLineY.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Band frame in plot coordinates: the bottom comes from the caller through RowPositionBottom,
    ''' and the top is derived from it in computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Accumulates every line and text this band produces; drawTheDataNow sets its translation and
    ''' adds it to the caller's output list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    ''' <summary>
    ''' When True this band is the last one, so its vertical lines run up to each position's maximum
    ''' Y and cranked leaders are drawn; otherwise the lines stop at the band top.
    ''' </summary>
    Private _lastPlotted As Boolean
    Public data As clsProfSections42Data

    ''' <summary>
    ''' "X" or "P" makes drawTheDataNow add the local sheet's left corner to the translation.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _editDateTime As String
    ''' <summary>
    ''' A value of 2 marks the heading as a top section in plotHeadingsAndHorFrame.
    ''' </summary>
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Builds the three label styles from the band's text layer, style and height and the shared
    ''' above/below offset. It reads bandHeight, so it should run after setdefaultbandheight to get
    ''' the final height.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
      bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        ' The line-only style has zero text sizes and no text style; only the layer and band
        ' height carry over.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
      bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub
    ''' <summary>
    ''' Serialises the settings as FID, then 18 fields, each followed by "|", then "\G#@", the
    ''' text-specification block and a closing "\G#@". Field positions 1 to 18 must stay in step
    ''' with the indices read in breakString.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim param0 As String

        param0 = Me.FID & "|"
        param0 = param0 & Me.data.txtsHeading1 & "|"
        param0 = param0 & Me.data.txtsHeading2 & "|"
        param0 = param0 & Me.data.txtIDrawingID & "|"

        param0 = param0 & Me.data.cboTextLayer & "|"
        param0 = param0 & Me.data.cboTextStyle & "|"
        param0 = param0 & Me.data.txtDTextHeight & "|"
        param0 = param0 & Me.data.txtSTextPrefix & "|"
        param0 = param0 & Me.data.cboDecimals & "|"
        param0 = param0 & Me.data.txtSTextSuffix & "|"
        param0 = param0 & Me.data.txtDRowHeight & "|"
        param0 = param0 & Me.data.cboHeadingLayer & "|"
        param0 = param0 & Me.data.cboHeadingStyle & "|"
        param0 = param0 & Me.data.txtDHeadingHeight & "|"
        param0 = param0 & Me.data.cboVCTextLayerDefault & "|"
        param0 = param0 & Me.data.cboVCTextStyleMidBands & "|"
        param0 = param0 & Me.data.txtDVCMidBandTextHeight & "|"
        param0 = param0 & Me.data.cboLineLayer & "|"
        param0 = param0 & Me.data.cboSelectionMethod & "|"
        ' The "|" after the last field means splitting the first block yields an extra empty
        ' element after index 18, which breakString ignores.
        param0 = param0 & "\G#@"
        param0 = param0 & makeStringProfileTextSpecification(Me.data.sampleLineText) & "\G#@"
        Return param0
    End Function
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim param0() As String
        Dim param3() As String
        ' Splits on the whole literal "\G#@" marker: element 0 holds the pipe fields and element 1
        ' the text specifications.
        param3 = Strings.Split(param, "\G#@")
        param0 = Strings.Split(param3(0), "|")
        ' With On Error Resume Next, an index past the end or a failed conversion skips only that
        ' assignment. A string with fewer fields therefore leaves the later settings at their
        ' current values.
        On Error Resume Next
        With Me.data
            ' Index 0 holds the FID and is not read back.
            .txtsHeading1 = param0(1)
            .txtsHeading2 = param0(2)
            ' Val turns non-numeric text into 0 instead of raising, and reads leading digits, so
            ' "12x" gives 12.
            .txtIDrawingID = Val(param0(3))
            .cboTextLayer = param0(4)
            .cboTextStyle = param0(5)
            ' This uses implicit string-to-number conversion; unlike Val it raises on bad text,
            ' and the error handler then leaves the old value in place.
            .txtDTextHeight = param0(6)
            .txtSTextPrefix = param0(7)
            .cboDecimals = param0(8)
            .txtSTextSuffix = param0(9)
            .txtDRowHeight = param0(10)
            .cboHeadingLayer = param0(11)
            .cboHeadingStyle = param0(12)
            .txtDHeadingHeight = param0(13)
            .cboVCTextLayerDefault = param0(14)
            .cboVCTextStyleMidBands = param0(15)
            .txtDVCMidBandTextHeight = Val(param0(16))
            .cboLineLayer = param0(17)
            .cboSelectionMethod = param0(18)

            ' The list is always replaced, so text specifications from earlier settings never
            ' survive a reload; without a second block it stays empty.
            .sampleLineText = New List(Of clsFrmProfLevelsVC0)
            If UBound(param3) >= 1 Then
                breakStringProfileTextSpecification(param3(1), .sampleLineText)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Constant identifier written as field 0 of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileSectionListUS42"
        End Get
    End Property
    ''' <summary>
    ''' Builds a display caption such as "Section Lines " &amp; heading1 &amp; two spaces &amp;
    ''' heading2; an empty heading2 leaves trailing spaces.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim param As String
        param = "Section Lines "
        param = param & Me.data.txtsHeading1 & "  "
        param = param & Me.data.txtsHeading2
        Return param
    End Function
    ''' <summary>
    ''' Draws one vertical line, or one three-segment leader, per chainage position. The dictionary
    ''' is sorted by its string keys, which sets the drawing order.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim plotline As clsAutocadLine
        Dim plotText As clsAutocadText
        Dim Spos As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' Common settings take priority; the local section's dictionary is used only when the
        ' common one is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            Spos = basicSettings.plotOffsetsSearchSortedDict
        Else
            Spos = Me.localSettingsSection.plotOffsetsSearchSortedDict
        End If
        With Me
            Dim midBandKnuckle As Double
            Dim bottomKnuckle As Double
            For Each keyPair As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In Spos
                ' A position counts as cranked when the two scaled x values differ by more than
                ' 0.01. The leader is drawn only on the last band; other bands draw a straight
                ' line even at cranked positions.
                If Math.Abs(keyPair.Value.crankedScalePosition - keyPair.Value.originalScaledPosition) > 0.01 And .lastPlotted Then
                    ' Knuckles sit above the band top by the two cranking distances. For example,
                    ' topLineY 10 with distances 2 and 4 gives a mid knuckle at 12 and a bottom
                    ' knuckle at 14.
                    midBandKnuckle = (.topLineY + basicSettingSection.data.txtDCrankingDistance1)
                    bottomKnuckle = (.topLineY + basicSettingSection.data.txtdCrankingDistance2)
                    ' If the line would end below the bottom knuckle, the knuckle drops to the
                    ' maximum Y and the mid knuckle moves halfway between the top line and it. For
                    ' example, maximum 13 gives knuckles 11.5 and 13.
                    If bottomKnuckle > keyPair.Value.maximumScaledYValue Then
                        bottomKnuckle = keyPair.Value.maximumScaledYValue
                        midBandKnuckle = topLineY + 0.5 * (bottomKnuckle - topLineY)
                    End If
                    ' Segment one rises vertically at the cranked x from the band bottom to the
                    ' mid knuckle.
                    plotline = New clsAutocadLine
                    plotline.x1 = keyPair.Value.crankedScalePosition
                    plotline.x2 = plotline.x1
                    plotline.y1 = .bottomLineY
                    plotline.y2 = midBandKnuckle
                    plotline.lineLayer = .data.cboLineLayer
                    .plotobjects.linesADD(plotline)

                    ' Segment two slopes from the cranked x across to the original x between the
                    ' two knuckles.
                    plotline = New clsAutocadLine
                    plotline.x1 = keyPair.Value.crankedScalePosition
                    plotline.y1 = midBandKnuckle
                    plotline.x2 = keyPair.Value.originalScaledPosition
                    plotline.y2 = bottomKnuckle
                    plotline.lineLayer = .data.cboLineLayer
                    .plotobjects.linesADD(plotline)

                    ' Segment three rises vertically at the original x from the bottom knuckle to
                    ' the position's maximum Y.
                    plotline = New clsAutocadLine
                    plotline.x1 = keyPair.Value.originalScaledPosition
                    plotline.y1 = bottomKnuckle
                    plotline.x2 = keyPair.Value.originalScaledPosition
                    plotline.y2 = keyPair.Value.maximumScaledYValue
                    If plotline.y2 < plotline.y1 Then
                    End If
                    plotline.lineLayer = .data.cboLineLayer
                    .plotobjects.linesADD(plotline)
                Else
                    ' Straight case: a single vertical line at the cranked x from the band bottom.
                    plotline = New clsAutocadLine
                    plotline.x1 = keyPair.Value.crankedScalePosition
                    plotline.x2 = plotline.x1
                    plotline.y1 = .bottomLineY
                    If .lastPlotted Then
                        plotline.y2 = keyPair.Value.maximumScaledYValue
                    Else
                        plotline.y2 = .topLineY
                    End If
                    plotline.lineLayer = .data.cboLineLayer
                    .plotobjects.linesADD(plotline)

                End If
            Next
            ' GUI centre line always to full height
            If modPublics.zdat.plotFormatProfiles = "US" Then
                ' In US format, bands that are not last also draw a leader above the local
                ' top-line position. Option Compare Text makes the "US" test case-insensitive.
                If Not .lastPlotted Then
                    For Each keyPair As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In Spos
                        If Math.Abs(keyPair.Value.crankedScalePosition - keyPair.Value.originalScaledPosition) > 0.01 Then
                            ' US knuckles are half and one full vertical grid interval above the
                            ' local top line. For example, top 50 with interval 10 gives 55 and
                            ' 60.
                            Dim usMidKnuckle As Double = Me.localSettingsSection.positionOfTopLine + basicSettingSection.data.gridVS.txtdInterval * 0.5
                            Dim usBottomKnuckle As Double = Me.localSettingsSection.positionOfTopLine + basicSettingSection.data.gridVS.txtdInterval

                            plotline = New clsAutocadLine
                            plotline.x1 = keyPair.Value.crankedScalePosition
                            plotline.x2 = plotline.x1
                            plotline.y1 = Me.localSettingsSection.positionOfTopLine
                            plotline.y2 = usMidKnuckle
                            plotline.lineLayer = .data.cboLineLayer
                            Me.plotobjects.linesADD(plotline)

                            plotline = New clsAutocadLine
                            plotline.x1 = keyPair.Value.crankedScalePosition
                            plotline.y1 = usMidKnuckle
                            plotline.x2 = keyPair.Value.originalScaledPosition
                            plotline.y2 = usBottomKnuckle
                            plotline.lineLayer = .data.cboLineLayer
                            Me.plotobjects.linesADD(plotline)

                            plotline = New clsAutocadLine
                            plotline.x1 = keyPair.Value.originalScaledPosition
                            plotline.y1 = usBottomKnuckle
                            plotline.x2 = keyPair.Value.originalScaledPosition
                            plotline.y2 = keyPair.Value.maximumScaledYValue
                            plotline.lineLayer = .data.cboLineLayer
                            Me.plotobjects.linesADD(plotline)

                        Else
                            ' Uncranked US positions get one vertical line from the local top line
                            ' to the maximum Y.
                            plotline = New clsAutocadLine
                            plotline.x1 = keyPair.Value.crankedScalePosition
                            plotline.x2 = plotline.x1
                            plotline.y1 = Me.localSettingsSection.positionOfTopLine
                            plotline.y2 = keyPair.Value.maximumScaledYValue
                            plotline.lineLayer = .data.cboLineLayer
                            Me.plotobjects.linesADD(plotline)
                        End If
                    Next
                End If

            End If
        End With
    End Sub
    ''' <summary>
    ''' Copies the band geometry, headings and layers into a heading-values object and delegates the
    ''' frame and heading drawing to drawHeadingAndFrame.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' all depend on the text style chosen
        ' and the count of sampless used.
        If Not Me.plottedInBands Then Exit Sub
        ' Top band - parallel

        ' Top is done as a text with a line, and is usually plotted to the left
        ' of the drawings.
        ' NOTE THIS IS WORKING IN THE SCALE IE feet or metres zdat.destinationunits
        ' this must then be plotted to the correct scale
        Dim headingValues As New clsProfilePlotHeadingValues

        With headingValues
            .headingWidth = Me.headingWidth
            .headingCLearance = Me.headingCLearance
            .cboHeadingLayer = Me.data.cboHeadingLayer
            .cboHeadingStyle = Me.data.cboHeadingStyle
            .bottomLineY = Me.bottomLineY
            .topLineY = Me.topLineY
            .plotobjects = Me.plotobjects

            ' The maximum plotted x serves both as the frame's maximum x and as its right offset.
            ._MaxXValue = Me.basicSettings.maximumXValuePlotted
            ._lastPlotted = Me._lastPlotted
            .txtSHeadingLine1 = Me.data.txtsHeading1
            .txtSHeadingLine2 = Me.data.txtsHeading2
            ._bandHeight = Me._bandHeight
            .txtDHeadingHeight = Me.data.txtDHeadingHeight
            .cboLineWorkLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = Me.basicSettings.maximumXValuePlotted
            If bandLocation = 2 Then
                .topSection = True
            End If
        End With
        drawHeadingAndFrame(headingValues, Nothing, 1, 1, Me.globalSettingsSection.topsettings)

    End Sub
    ''' <summary>
    ''' Returns, through ByRef, the text heights the labels need. centretextUS is the
    ''' distance-between-sections height. rightText is the first station or numbering item's height.
    ''' leftText is the largest height among later station or numbering items that are not merged.
    ''' </summary>
    Public Sub textcranking(ByRef leftText As Double, ByRef rightText As Double, ByRef centretextUS As Double)
        Dim localnumber As Integer
        Dim lastStation As clsFrmProfLevelsVC0 = Nothing
        'US
        leftText = 0
        rightText = 0
        centretextUS = 0
        For Each TextSpecifier As clsFrmProfLevelsVC0 In Me.data.sampleLineText
            If TextSpecifier.chkActive = "1" Then
                ' With Option Compare Text, these item names match regardless of case.
                Select Case TextSpecifier.itemNo
                    Case ("Distance Between Sections")
                        centretextUS = TextSpecifier.actualHeight(Me.data.txtDVCMidBandTextHeight)
                    Case "Station", "Numbering"
                        ' The first station or numbering item sets rightText; only later ones can
                        ' affect leftText.
                        If lastStation Is Nothing Then
                            lastStation = TextSpecifier
                            localnumber += 1
                            rightText = TextSpecifier.actualHeight(Me.data.txtDVCMidBandTextHeight)
                        Else
                            lastStation = TextSpecifier
                            ' A merged item still becomes lastStation but adds nothing to
                            ' leftText. For example, Station 2.5 then unmerged Numbering 3 gives
                            ' rightText 2.5 and leftText 3.
                            If TextSpecifier.chkMerge <> "1" Then
                                localnumber += 1
                                leftText = Math.Max(leftText, TextSpecifier.actualHeight(Me.data.txtDVCMidBandTextHeight))
                            End If
                        End If
                End Select

            End If
        Next

    End Sub
    ''' <summary>
    ''' Runs in two passes. First, for each position it stacks the active station and numbering
    ''' labels and places the first two beside the line. Then it writes the chainage difference
    ''' between each successive pair of collected positions in the band.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        Dim PlotText As clsAutocadText
        ' Tells the plot collection that text has been added.
        Me.plotobjects.updateText = True
        Dim Spos As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            Spos = basicSettings.plotOffsetsSearchSortedDict
        Else
            Spos = Me.localSettingsSection.plotOffsetsSearchSortedDict
        End If
        ' if either horizontal or vertical scale is zero this should not be plotted.
        With Me
            '  Only vertical work at this time

            Dim decs As Integer
            decs = Val(Me.data.cboDecimals)
            Dim initialPoint As Boolean = True
            Dim sideText As String


            Dim specificText As clsAutocadText
            Dim textItems As List(Of clsAutocadText)
            Dim textNumbering As Integer = 0
            ' Stations collects positions in dictionary order so that successive pairs can be
            ' measured after the loop; midStation keeps the distance specifier that formats the
            ' gap text.
            Dim midBandStationActive As Boolean = False
            Dim Stations As New List(Of clsfrmprofilePlotChainagePosition)
            Dim midStation As clsFrmProfLevelsVC0 = Nothing
            For Each keyPair As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In Spos

                sideText = ""
                specificText = Nothing
                ' Recreated for each position, so after the loop it holds only the last position's
                ' labels, and those labels size the gap text's buffer below.
                textItems = New List(Of clsAutocadText)

                For Each textItem As clsFrmProfLevelsVC0 In Me.data.sampleLineText
                    If textItem.chkActive = "1" Then
                        sideText = ""

                        Select Case textItem.itemNo

                            Case ("Distance Between Sections")
                                midBandStationActive = True
                                Stations.Add(keyPair.Value)
                                midStation = textItem
                            Case "Station"
                                ' Station label: the prefix, the chainage formatted by fPbFormat
                                ' with the item's decimals and trimmed of padding, and the suffix.
                                sideText = textItem.prefix & Trim(myUtility.fPbFormat(keyPair.Value.actualChainage, 10, textItem.decimals)) & textItem.suffix


                            Case "Numbering"
                                'initial point on the left is station zero so makes no sense
                                ' anyhow numbering is consectutive and always increased
                                ' but must not be increased at a change of direction
                                ' only a different chainage.
                                If Math.Abs(Me.globalSettingsSection.lastsectionchainage - keyPair.Value.actualChainage) < 0.0001 Then
                                    textNumbering = Me.globalSettingsSection.lastsectionnumber
                                Else
                                    Me.globalSettingsSection.lastsectionnumber += 1
                                    Me.globalSettingsSection.lastsectionchainage = keyPair.Value.actualChainage
                                    textNumbering = Me.globalSettingsSection.lastsectionnumber
                                End If

                                sideText = textItem.prefix & textNumbering.ToString & textItem.suffix


                            Case Else
                                '    Do nothing.

                        End Select
                        ' Blank labels are not stacked, so they never take one of the two label
                        ' slots.
                        If Trim(sideText) <> "" Then
                            addtostack(textItems, specificText, textItem, sideText, Me.data.cboVCTextLayerDefault,
                           Me.data.cboVCTextStyleMidBands, Me.data.txtDVCMidBandTextHeight)
                        End If
                    End If
                Next

                '  is this the first one
                If textItems.Count >= 1 Then
                    PlotText = textItems(0)
                    If Trim(PlotText.text) <> "" Then
                        ' Rotated 90 degrees so the label reads upward along the vertical line.
                        PlotText.textAngle = Math.PI / 2
                        ' The first label sits left of the line by the above/below offset,
                        ' base-aligned, so its baseline faces the line.
                        PlotText.x = keyPair.Value.crankedScalePosition - basicSettingSection.data.txtDTextAboveBelowOffset
                        ' The start offset lifts the label clear of the band's bottom line.
                        PlotText.y = bottomLineY + basicSettingSection.data.txtDTextStartEndOffset
                        'any text item will align
                        PlotText.verticalMode = TextVerticalMode.TextBase
                        PlotText.horizontalMode = TextHorizontalMode.TextLeft
                        plotobjects.text.Add(PlotText)
                    End If
                End If
                If textItems.Count >= 2 Then
                    PlotText = textItems(1)
                    If Trim(PlotText.text) <> "" Then
                        PlotText.textAngle = Math.PI / 2
                        ' The second label sits right of the line, top-aligned, so the line runs
                        ' between the two labels.
                        PlotText.x = keyPair.Value.crankedScalePosition + basicSettingSection.data.txtDTextAboveBelowOffset
                        PlotText.y = bottomLineY + basicSettingSection.data.txtDTextStartEndOffset
                        'any text item will align
                        PlotText.verticalMode = TextVerticalMode.TextTop
                        PlotText.horizontalMode = TextHorizontalMode.TextLeft
                        plotobjects.text.Add(PlotText)
                    End If
                End If

            Next

            ' plot up to parts of text.
            ' take stations first to last. then each successive pair
            If midBandStationActive Then
                Dim chainDist As Double
                Dim stationText As String
                Dim hrPartHeight, hrParah As Double
                Dim vrPartHeight, vrParah As Double
                ' only needs to be done once.
                hrPartHeight = midStation.actualHeight(Me.data.txtDVCMidBandTextHeight)
                Dim buffer As Double
                ' vrPartHeight is the room the side labels take and buffer is the offset past
                ' them. With two labels of 2.5 and an offset of 0.5, vrPartHeight is 6.0 and
                ' buffer is 3.5; with none, vrPartHeight is 0 and buffer is 0.5.
                If textItems.Count = 0 Then
                    vrPartHeight = 0
                    buffer = basicSettingSection.data.txtDTextAboveBelowOffset
                ElseIf textItems.Count = 1 Then
                    vrPartHeight = textItems(0).textSize + basicSettingSection.data.txtDTextAboveBelowOffset
                    buffer = textItems(0).textSize + 2 * basicSettingSection.data.txtDTextAboveBelowOffset
                ElseIf textItems.Count >= 2 Then
                    vrPartHeight = textItems(0).textSize + 2 * basicSettingSection.data.txtDTextAboveBelowOffset + textItems(1).textSize
                    buffer = textItems(0).textSize + 2 * basicSettingSection.data.txtDTextAboveBelowOffset
                End If
                ' Runs over successive pairs; with fewer than two stations the range 0 To -1 is
                ' empty and no gap text is drawn.
                For i As Integer = 0 To Stations.Count - 2
                    ' For example, stations at chainages 100 and 120 give a label for 20.
                    chainDist = Stations(i + 1).actualChainage - Stations(i).actualChainage
                    stationText = midStation.prefix & Trim(myUtility.fPbFormat(chainDist, 10, midStation.decimals)) & midStation.suffix
                    ' Measures the label in the mid-band style, filling hrParah and vrParah for
                    ' the fit test.
                    clsACW.textSize(stationText, Me.data.cboVCTextStyleMidBands, hrPartHeight, hrParah, vrParah)
                    ' Horizontal text is used only if the side-label room plus the measured length
                    ' fits in the cranked gap. For example, 6 + 8 < 15 fits, but a gap of 12
                    ' forces rotated text.
                    If vrPartHeight + hrParah < (Stations(i + 1).crankedScalePosition - Stations(i).crankedScalePosition) Then
                        PlotText = New clsAutocadText
                        PlotText.text = removeUnder(stationText)
                        PlotText.textSize = hrPartHeight
                        PlotText.textAngle = 0
                        PlotText.textStyle = Me.data.cboVCTextStyleMidBands
                        ' Centred at the midpoint of the two cranked positions and hung from just
                        ' below the band top.
                        PlotText.x = (Stations(i + 1).crankedScalePosition + Stations(i).crankedScalePosition) * 0.5
                        PlotText.y = Me.topLineY - basicSettingSection.data.txtDTextAboveBelowOffset
                        PlotText.verticalMode = TextVerticalMode.TextTop
                        PlotText.horizontalMode = TextHorizontalMode.TextCenter
                        Me.plotobjects.text.Add(PlotText)
                    Else
                        PlotText = New clsAutocadText
                        PlotText.text = removeUnder(stationText)
                        PlotText.textSize = hrPartHeight
                        PlotText.textAngle = Math.PI / 2
                        PlotText.textStyle = Me.data.cboVCTextStyleMidBands
                        ' Rotated text is pushed past the left station's labels by buffer so that
                        ' it does not overlap them.
                        PlotText.x = Stations(i).crankedScalePosition + buffer
                        PlotText.y = Me.topLineY - basicSettingSection.data.txtDTextAboveBelowOffset
                        PlotText.verticalMode = TextVerticalMode.TextVerticalMid
                        PlotText.horizontalMode = TextHorizontalMode.TextRight

                        Me.plotobjects.text.Add(PlotText)
                    End If

                Next

            End If
        End With

    End Sub

    ''' <summary>
    ''' The top line is normally derived in computeRowPositions; setting it directly overrides that
    ''' until the next call.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return Me.topLineY
        End Get
        Set(value As Double)
            Me.topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' Callers set the bottom first; computeRowPositions builds the top from it.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return Me.bottomLineY
        End Get
        Set(value As Double)
            Me.bottomLineY = value
        End Set
    End Property

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    ''' <summary>
    ''' Seeds default layers, styles, decimals and headings, then creates an empty plot collection
    ''' with line and text updates on. It also creates placeholder settings sections, passing
    ''' formatting to the local one; passInSectionClasses later replaces these.
    ''' </summary>
    Public Sub New(formatting As String)
        ' Initialise any variables etc
        Me.data = New clsProfSections42Data
        With Me.data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Section Lines"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
        End With

        ' Heading clearance comes from the shared profilePlotHeadingClearance value.
        Me.headingCLearance = profilePlotHeadingClearance
        Me.plotobjects = New clsMyObjectCollection
        Me.plotobjects.updateLines = True
        Me.plotobjects.updateText = True
        Me.basicSettingSection = New clsfrmProfBasics
        Me.globalSettingsSection = New clsXsectGlobals1
        Me.localSettingsSection = New clsXsectLocal2(formatting)
    End Sub
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    ''' <summary>
    ''' Reports no extents and leaves the ByRef bounds unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    ''' <summary>
    ''' Must be called before any plot method, since they read the chainage positions and maximum x
    ''' from these settings.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettings = commonSettings
    End Sub
    ''' <summary>
    ''' Backed by the same data field that makeString writes as field 3.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Me.data.txtIDrawingID
        End Get
        Set(value As Integer)
            Me.data.txtIDrawingID = value
        End Set

    End Property
    ''' <summary>
    ''' Omitted bands give 0. A row height below 0.0001 falls back to the caller's default;
    ''' otherwise the band's own row height wins. For example, row 0 with default 8 gives 8, and row
    ''' 12 gives 12.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            Me._bandHeight = 0
        ElseIf Me.data.txtDRowHeight < 0.0001 Then
            Me._bandHeight = bandHeight
        Else
            Me._bandHeight = Me.data.txtDRowHeight
        End If
    End Sub
    ''' <summary>
    ''' The heading width is the larger measured size of the two heading lines. A blank heading, or
    ''' a heading height of 0.001 or less, is not measured and counts as 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim vertTextHeight1 As Double
        Dim vertTextHeight2 As Double
        Dim parHeight As Double
        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(Me.data.txtsHeading1) <> "" And Me.data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(Me.data.txtsHeading1, Me.data.cboHeadingStyle, Me.data.txtDHeadingHeight, vertTextHeight1, parHeight)
            End If
            If Trim(Me.data.txtsHeading2) <> "" And Me.data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(Me.data.txtsHeading2, Me.data.cboHeadingStyle, Me.data.txtDHeadingHeight, vertTextHeight2, parHeight)
            End If
            Me.headingWidth = Math.Max(vertTextHeight1, vertTextHeight2)
        End If
    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return Me.headingWidth
        End Get
        Set(value As Double)
            Me.headingWidth = value
        End Set
    End Property
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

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
    ''' A band height under 0.002 collapses the band onto its bottom line; otherwise the top is the
    ''' bottom plus the height. For example, bottom 20 with height 8 gives top 28.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            Me.topLineY = Me.bottomLineY
        Else
            Me.topLineY = Me.bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Passes the position through unchanged, so this band adds nothing to that layout.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return Me._firstPlotted
        End Get
        Set(value As Boolean)
            Me._firstPlotted = value
        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return Me._lastPlotted
        End Get
        Set(value As Boolean)
            Me._lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' False only when the shared basic settings mark bands as omitted; this gates
    ''' plotHeadingsAndHorFrame.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If Me.basicSettingSection.data.chkOmitBands = "1" Then
                Return False

            Else

                Return True
            End If

        End Get

    End Property
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' Sets the collection's translation from the corner offset, the page offset and the given
    ''' offset. For usage "X" or "P" it also adds the local sheet's left corner. It then attaches
    ''' XDATA built from the driveway and drawing IDs, passes every text through removeUnder, and
    ''' adds the collection to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim makeString As clsDriveXDATA
        If Me._CurrentUsage = "X" Or Me._CurrentUsage = "P" Then
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + Me.localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + Me.localSettingsSection.sheetforxy.yleft
            End With
        Else
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If
        makeString = New clsDriveXDATA(drivewayID, Me.data.txtIDrawingID)
        plotobjects.setOutXData = makeString.makeString
        For Each plottext As clsAutocadText In plotobjects.text
            plottext.text = removeUnder(plottext.text)
        Next
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reads 0; assigned values are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Reports the band's data text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return Me.data.txtDTextHeight

    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    ''' <summary>
    ''' Replaces the constructor's placeholder settings with the caller's instances; sectionlist is
    ''' not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return Me._CurrentUsage

        End Get
        Set(value As String)
            Me._CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return Me._editDateTime
        End Get
        Set(value As String)
            Me._editDateTime = value
        End Set
    End Property

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return Me._bandLocation
        End Get
        Set(value As Integer)
            Me._bandLocation = value
        End Set
    End Property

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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return Me._drawDownTopLeaders
        End Get
        Set(value As Boolean)
            Me._drawDownTopLeaders = value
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

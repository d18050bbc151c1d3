' Draws a superelevation band for a profile plot: the left and right crossfalls in superlist
' become two polylines around a centre line, with a label at each run of equal crossfall, plus the
' band's heading, frame and vertical chainage lines. The host drives it through IMultiPlotting in
' stages. Settings arrive through setCommonSettings and passInSectionClasses. The band is sized by
' setdefaultbandheight, RowPositionBottom and computeRowPositions. The plot methods then fill
' plotobjects, and drawTheDataNow translates that collection and adds it to the caller's list.
' makeString and breakString save and restore the settings in data, and Option Compare Text makes
' every string comparison here case-insensitive.
Option Compare Text

Imports tellaVan
Imports Teigha

Public Class clsfrmProfSuper26
    Implements IMultiPlotting

    ''' <summary>
    ''' These three sections are created with defaults in the constructor and replaced by
    ''' passInSectionClasses; the plot methods read cranking distances, text offsets, scale and x
    ''' limits from them.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Width of the wider heading line, set by computeHeadingTextWidth or through
    ''' HeadingTextWidthValue, and passed to the heading and frame drawing.
    ''' </summary>
    Private headingWidth As Double
    'plotting existing bands and vertical gaps between existing bands
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Height of this band: 0 when bands are omitted, otherwise the row height or the caller's
    ''' default, as chosen in setdefaultbandheight.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Bottom and top y of the band; the caller sets the bottom, and computeRowPositions derives
    ''' the top from it and the band height.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Collects every line, polyline and text this band produces; drawTheDataNow sets its
    ''' translation and hands it to the caller.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Copied from profilePlotHeadingClearance in the constructor and passed on to the heading
    ''' drawing.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    ''' <summary>
    ''' When true this band is the topmost one plotted, so its vertical chainage lines run up to the
    ''' maximum plotted y instead of stopping at the band top.
    ''' </summary>
    Private _lastPlotted As Boolean
    Public data As New clsfrmProfSuper26Data
    ''' <summary>
    ''' Serialises the settings. The record starts with FID, then the 21 data fields, each followed
    ''' by "|". After a "\G#@" separator come the chainage text and super text specifications, each
    ''' also ended by "\G#@". The field order must match the indexes read back in breakString.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim st As String = FID & "|"
        st &= data.txtsHeading1 & "|"
        st &= data.txtsHeading2 & "|"
        st &= data.txtIDrawingID & "|"
        st &= data.cboTextLayer & "|"
        st &= data.cboTextStyle & "|"
        st &= data.txtDTextHeight & "|"
        st &= data.txtSTextPrefix & "|"
        st &= data.cboDecimals & "|"
        st &= data.txtSTextSuffix & "|"
        st &= data.txtDRowHeight & "|"
        st &= data.cboHeadingLayer & "|"
        st &= data.cboHeadingStyle & "|"
        st &= data.txtDHeadingHeight & "|"
        st &= data.cboLineLayer & "|"
        st &= data.cboTextLayerDefault & "|"
        st &= data.cboTextStyleDefault & "|"
        st &= data.txtDDefaultTextHeight & "|"
        st &= data.cboLeftLineLayer & "|"
        st &= data.cboRightLineLayer & "|"
        st &= data.cboTextArrangementLeft & "|"
        st &= data.cboTextArrangementRight & "|"
        ' The trailing "|" before this separator leaves an empty last element when the first
        ' section is split on "|", and breakString ignores it.
        st &= "\G#@"
        st &= makeStringProfileTextSpecification(data.chainageText) & "\G#@"
        st &= makeStringProfileTextSpecification(data.supertext) & "\G#@"
        Return st
    End Function
    ''' <summary>
    ''' Restores the settings written by makeString. Parts(0) holds FID and is skipped.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' With On Error Resume Next, a field missing from a shorter string makes its assignment
        ' fail and be skipped, so that field keeps its current value and the rest still run.
        On Error Resume Next
        Dim parts1() As String = Split(param, "\G#@")
        Dim Parts() As String = Split(parts1(0), "|")
        data.txtsHeading1 = Parts(1)
        data.txtsHeading2 = Parts(2)
        ' Only the drawing ID goes through Val, so a non-numeric text here gives 0 rather than an
        ' error.
        data.txtIDrawingID = Val(Parts(3))
        data.cboTextLayer = Parts(4)
        data.cboTextStyle = Parts(5)
        data.txtDTextHeight = Parts(6)
        data.txtSTextPrefix = Parts(7)
        data.cboDecimals = Parts(8)
        data.txtSTextSuffix = Parts(9)
        data.txtDRowHeight = Parts(10)
        data.cboHeadingLayer = Parts(11)
        data.cboHeadingStyle = Parts(12)
        data.txtDHeadingHeight = Parts(13)
        data.cboLineLayer = Parts(14)
        data.cboTextLayerDefault = Parts(15)
        data.cboTextStyleDefault = Parts(16)
        data.txtDDefaultTextHeight = Parts(17)
        data.cboLeftLineLayer = Parts(18)
        data.cboRightLineLayer = Parts(19)
        data.cboTextArrangementLeft = Parts(20)
        data.cboTextArrangementRight = Parts(21)


        ' The text specification sections are optional. When a string has no section after the
        ' first separator, the lists keep the defaults built in the constructor, and a present
        ' section replaces the list entirely.
        If UBound(parts1) >= 1 Then

            data.chainageText = New List(Of clsFrmProfLevelsVC0)
            breakStringProfileTextSpecification(parts1(1), data.chainageText)
        End If
        If UBound(parts1) >= 2 Then

            data.supertext = New List(Of clsFrmProfLevelsVC0)
            breakStringProfileTextSpecification(parts1(2), data.supertext)
        End If

    End Sub
    ''' <summary>
    ''' Fixed record type name that makeString writes as its first field.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "ProfileSuperSchematic"
        End Get
    End Property
    ''' <summary>
    ''' Caption for this band in the settings list: the fixed prefix followed by both heading lines.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim st As String = "Super Schematic "
        st &= data.txtsHeading1 & "  "
        st &= data.txtsHeading2
        Return st
    End Function
    ''' <summary>
    ''' Adds one vertical line per chainage position, taken from the common settings' dictionary
    ''' when it exists, otherwise from the local section's. Does nothing when bands are omitted.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        If plottedInBands = False Then Exit Sub
        Dim theline As clsAutocadLine
        Dim thetext As clsAutocadText

        Dim plottingdata As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            plottingdata = basicSettings.plotOffsetsSearchSortedDict
        Else
            plottingdata = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        Dim crankoffset As Double, crankedlevel As Double
        For Each thePosition As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In plottingdata
            ' A cranked leader is drawn only when the cranked x differs from the original by more
            ' than 0.01 and this is the top band; in every other case a single straight line is
            ' drawn.
            If Math.Abs(thePosition.Value.crankedScalePosition - thePosition.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                ' The crank starts the first cranking distance above the band top and reaches the
                ' original x at the second. For example, topLineY 100, distances 2 and 6 give a
                ' bend from y 102 to y 106.
                crankoffset = topLineY + basicSettingSection.data.txtDCrankingDistance1
                crankedlevel = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the maximum y is below the planned crank end, the crank ends there and starts
                ' halfway up. For example, a maximum of 103 above a top of 100 gives a crank from
                ' 101.5 to 103, so the leader never overshoots.
                If crankedlevel > thePosition.Value.maximumScaledYValue Then
                    'end of vertical line
                    crankedlevel = thePosition.Value.maximumScaledYValue
                    crankoffset = topLineY + 0.5 * (crankedlevel - topLineY)
                End If
                ' The leader is made of three segments: a vertical at the cranked x from the band
                ' bottom to the crank start, a diagonal to the original x, and a vertical at the
                ' original x up to the maximum y.
                theline = New clsAutocadLine
                theline.x1 = thePosition.Value.crankedScalePosition
                theline.x2 = theline.x1
                theline.y1 = bottomLineY
                theline.y2 = crankoffset
                theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(theline)
                theline = New clsAutocadLine
                theline.x1 = thePosition.Value.crankedScalePosition
                theline.y1 = crankoffset
                theline.x2 = thePosition.Value.originalScaledPosition
                theline.y2 = crankedlevel
                theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(theline)
                theline = New clsAutocadLine
                theline.x1 = thePosition.Value.originalScaledPosition
                theline.y1 = crankedlevel
                theline.x2 = thePosition.Value.originalScaledPosition
                theline.y2 = thePosition.Value.maximumScaledYValue
                theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(theline)
            Else
                theline = New clsAutocadLine
                theline.x1 = thePosition.Value.crankedScalePosition
                theline.x2 = theline.x1
                theline.y1 = bottomLineY
                ' A band that is not the top one stops its line at its own top edge, so stacked
                ' bands do not draw over each other.
                If lastPlotted Then
                    theline.y2 = thePosition.Value.maximumScaledYValue
                Else
                    theline.y2 = topLineY
                End If
                theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(theline)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Packs this band's geometry, heading text, layers and styles into a heading values object and
    ''' passes it to the shared drawDrawHeadingAndFrame routine, together with a fresh headings
    ''' object and empty format data. Does nothing when bands are omitted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub
        Dim theheadings As New clsProfilePlotHeadingValues
        With theheadings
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
            .rightXOffset = basicSettings.maximumXValuePlotted
        End With
        drawHeadingAndFrame(theheadings, New clsfrmxsectplotHeadings9 With {.formatData = New clsfrmxsectplotFormat24Data}, 1, 1, Nothing)
    End Sub
    ''' <summary>
    ''' Draws the crossfall diagram. maxSuper sets the vertical scale, and superlist supplies the
    ''' chainage and the left and right crossfall at each point. Both must be set on this object
    ''' before the call.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        plotobjects.updateLines = True
        Dim chainagepos As Double, superHeight As Double
        Dim chainage As Double, crossfall As Double
        Dim clockwisel As Double, clockwiser As Double
        Dim xpos1 As Double, xpos2 As Double

        superHeight = maxSuper
        'we have the chainage and super at each tin point
        Dim leftPolyline As New clsAutocadPolyLine
        Dim Rightpolyline As New clsAutocadPolyLine
        leftPolyline.polyLineLayer = data.cboLeftLineLayer
        Rightpolyline.polyLineLayer = data.cboRightLineLayer
        plotobjects.updatePolyLines = True
        plotobjects.updateLines = True
        plotobjects.updateText = True
        Dim theLine As New clsAutocadLine
        Dim thetext As clsAutocadText
        ' The largest label height among the super text items, or the default height if it is
        ' larger, plus the above and below offset on both sides, is kept clear at the top and
        ' bottom of the band.
        Dim textheight As Double = data.txtDDefaultTextHeight
        For Each theEntry As clsFrmProfLevelsVC0 In data.supertext
            textheight = Math.Max(textheight, theEntry.textHt)
        Next
        textheight += 2 * basicSettingSection.data.txtDTextAboveBelowOffset
        ' Crossfall -maxSuper maps to the lower limit and +maxSuper to the upper one. For example,
        ' a band from 0 to 20 with a label height of 2.5 and an offset of 0.5 reserves 3.5 at each
        ' edge, so the lines lie between y 3.5 and 16.5.
        clockwisel = bottomLineY + textheight
        clockwiser = topLineY - textheight
        theLine = New clsAutocadLine
        theLine.lineLayer = data.cboLineLayer
        ' The centre line is drawn at mid band across the local section's plotted left and right
        ' draw limits.
        theLine.y1 = (bottomLineY + topLineY) * 0.5
        theLine.y2 = theLine.y1
        theLine.x1 = localSettingsSection.xleftDrawLines.plotted
        theLine.x2 = localSettingsSection.xRightDrawLines.plotted
        plotobjects.linesADD(theLine)

        ' Each consecutive pair of super entries gives one segment on each side. Its x comes from
        ' Plotmm using the local lowest world x and the global x scale, and its y comes from the
        ' crossfall mapped into the reserved range. A list with fewer than two entries produces no
        ' segments.
        For ij As Integer = 0 To superlist.Count - 2
            theLine = New clsAutocadLine
            theLine.lineLayer = "0"
            chainagepos = Plotmm(superlist(ij).chainage, 0, localSettingsSection.lowestXValueWorld, globalSettingsSection.scalex)
            xpos2 = Plotmm(superlist(ij + 1).chainage, 0, localSettingsSection.lowestXValueWorld, globalSettingsSection.scalex)
            theLine.x1 = chainagepos
            theLine.x2 = xpos2
            myUtility.RoadPtsInterpolate(-superHeight, clockwisel, superHeight, clockwiser, superlist(ij).leftXFall, theLine.y1)
            myUtility.RoadPtsInterpolate(-superHeight, clockwisel, superHeight, clockwiser, superlist(ij + 1).leftXFall, theLine.y2)
            leftPolyline.addLine(theLine)
            theLine = New clsAutocadLine
            theLine.lineLayer = "0"
            theLine.x1 = chainagepos
            theLine.x2 = xpos2
            myUtility.RoadPtsInterpolate(-superHeight, clockwisel, superHeight, clockwiser, superlist(ij).rightXFall, theLine.y1)
            myUtility.RoadPtsInterpolate(-superHeight, clockwisel, superHeight, clockwiser, superlist(ij + 1).rightXFall, theLine.y2)
            Rightpolyline.addLine(theLine)
        Next
        'create text strings
        '   mark start and and end chainage of the run.  Also add those chainages which
        '   follow a super change
        If leftPolyline.coords.Count > 0 Then plotobjects.polylines.Add(leftPolyline)
        If Rightpolyline.coords.Count > 0 Then plotobjects.polylines.Add(Rightpolyline)
        ' Groups consecutive entries with the same left crossfall into runs, starting a new run
        ' whenever addPoint rejects a point and putting that point into the new run. For example,
        ' falls 2, 2, 2, -3 at chainages 0, 10, 20, 30 give the runs 0 to 20 at 2 and 30 to 30 at
        ' -3.
        Dim rangelist As New List(Of clsSuperRange)
        Dim range As New clsSuperRange
        rangelist.Add(range)
        For Each theEnt As clsSuperEntry0 In superlist
            If range.addPoint(theEnt.chainage, theEnt.leftXFall) = False Then
                range = New clsSuperRange
                rangelist.Add(range)
                range.addPoint(theEnt.chainage, theEnt.leftXFall)
            End If
        Next
        ' Same grouping for the right crossfall, kept separately because the two sides can change
        ' at different chainages.
        range = New clsSuperRange
        Dim rangelist1 As New List(Of clsSuperRange)
        rangelist1.Add(range)
        For Each theEnt As clsSuperEntry0 In superlist
            If range.addPoint(theEnt.chainage, theEnt.rightXFall) = False Then
                range = New clsSuperRange
                rangelist1.Add(range)
                range.addPoint(theEnt.chainage, theEnt.rightXFall)
            End If
        Next


        'add the slope lines
        Dim theslope As clsFrmProfLevelsVC0 = finditem("Left Slope")
        ' Declared outside both blocks, so an arrangement that matches neither case leaves the
        ' value from earlier in the call.
        Dim vposition As Teigha.DatabaseServices.TextVerticalMode
        If theslope IsNot Nothing Then
            ' "Above" anchors the text at its baseline and "Below" at its top, so the stack grows
            ' away from the line.
            Select Case data.cboTextArrangementLeft
                Case "Above"
                    vposition = DatabaseServices.TextVerticalMode.TextBase
                Case "Below"
                    vposition = DatabaseServices.TextVerticalMode.TextTop
            End Select
            For ij As Integer = 0 To rangelist.Count - 1
                ' A single-point run starting less than 5 chainage units after the previous run's
                ' start is skipped. For example, a run at 100 followed by a single point at 103
                ' gives one label, which keeps close labels from overlapping.
                If ij > 0 Then
                    If rangelist(ij).counter = 1 Then 'combine text.
                        If Math.Abs(rangelist(ij).startch - rangelist(ij - 1).startch) < 5 Then Continue For
                    End If
                End If
                thetext = Nothing
                Dim resid As String
                Dim thestack As New List(Of clsAutocadText)
                theLine = New clsAutocadLine
                ' A single-point run places its label at that point, and a longer run uses its
                ' start and end x; endch is only set once a run has a second point, which is why
                ' single points reuse x1.
                theLine.x1 = Plotmm(rangelist(ij).startch, 0, localSettingsSection.lowestXValueWorld, globalSettingsSection.scalex)
                If rangelist(ij).counter = 1 Then
                    theLine.x2 = theLine.x1
                Else
                    theLine.x2 = Plotmm(rangelist(ij).endch, 0, localSettingsSection.lowestXValueWorld, globalSettingsSection.scalex)
                End If
                myUtility.RoadPtsInterpolate(-superHeight, clockwisel, superHeight, clockwiser, rangelist(ij).super, theLine.y1)
                ' The label is the prefix, the formatted crossfall of the run and the suffix; text
                ' that trims to empty is not added to the stack.
                resid = theslope.prefix & Trim(myUtility.fPbFormat(rangelist(ij).super, 10, theslope.decimals)) & theslope.suffix
                If Trim(resid) <> "" Then
                    addtostack(thestack, thetext, theslope, resid, data.cboTextLayerDefault, data.cboTextStyleDefault, data.txtDDefaultTextHeight)
                End If
                Dim hposition As Teigha.DatabaseServices.TextHorizontalMode
                ' A single point is left-justified at its chainage, while a run's label is centred
                ' between its ends.
                If rangelist(ij).counter = 1 Then
                    hposition = DatabaseServices.TextHorizontalMode.TextLeft
                Else
                    hposition = DatabaseServices.TextHorizontalMode.TextCenter
                End If
                ' Only "Above" and "Below" place the stack; any other arrangement text leaves this
                ' side without labels. The text start and end offset shifts the anchor in x.
                Select Case data.cboTextArrangementLeft
                    Case "Above"
                        arrangeTextStackAbove(theLine.averageX + basicSettingSection.data.txtDTextStartEndOffset, theLine.y1, basicSettingSection.data.txtDTextAboveBelowOffset, thestack, plotobjects, 0, vposition, hposition)
                    Case "Below"
                        arrangeTextStackBelow(theLine.averageX + basicSettingSection.data.txtDTextStartEndOffset, theLine.y1, basicSettingSection.data.txtDTextAboveBelowOffset, thestack, plotobjects, 0, vposition, hposition)
                End Select
            Next
        End If
        ' Repeats the labelling for the right crossfall runs, using the "Right Slope" item and the
        ' right arrangement setting.
        theslope = finditem("Right Slope")
        If theslope IsNot Nothing Then
            Select Case data.cboTextArrangementRight
                Case "Above"
                    vposition = DatabaseServices.TextVerticalMode.TextBase
                Case "Below"
                    vposition = DatabaseServices.TextVerticalMode.TextTop
            End Select
            For ij As Integer = 0 To rangelist1.Count - 1
                If ij > 0 Then
                    If rangelist1(ij).counter = 1 Then 'combine text.
                        If Math.Abs(rangelist1(ij).startch - rangelist1(ij - 1).startch) < 5 Then Continue For
                    End If
                End If
                thetext = Nothing
                Dim resid As String
                Dim thestack As New List(Of clsAutocadText)
                theLine = New clsAutocadLine
                theLine.x1 = Plotmm(rangelist1(ij).startch, 0, localSettingsSection.lowestXValueWorld, globalSettingsSection.scalex)
                If rangelist1(ij).counter = 1 Then
                    theLine.x2 = theLine.x1
                Else
                    theLine.x2 = Plotmm(rangelist1(ij).endch, 0, localSettingsSection.lowestXValueWorld, globalSettingsSection.scalex)
                End If
                myUtility.RoadPtsInterpolate(-superHeight, clockwisel, superHeight, clockwiser, rangelist1(ij).super, theLine.y1)
                resid = theslope.prefix & Trim(myUtility.fPbFormat(rangelist1(ij).super, 10, theslope.decimals)) & theslope.suffix
                If Trim(resid) <> "" Then
                    addtostack(thestack, thetext, theslope, resid, data.cboTextLayerDefault, data.cboTextStyleDefault, data.txtDDefaultTextHeight)
                End If
                Dim hposition As Teigha.DatabaseServices.TextHorizontalMode
                If rangelist1(ij).counter = 1 Then
                    hposition = DatabaseServices.TextHorizontalMode.TextLeft
                Else
                    hposition = DatabaseServices.TextHorizontalMode.TextCenter
                End If
                Select Case data.cboTextArrangementRight
                    Case "Above"
                        arrangeTextStackAbove(theLine.averageX + basicSettingSection.data.txtDTextStartEndOffset, theLine.y1, basicSettingSection.data.txtDTextAboveBelowOffset, thestack, plotobjects, 0, vposition, hposition)
                    Case "Below"
                        arrangeTextStackBelow(theLine.averageX + basicSettingSection.data.txtDTextStartEndOffset, theLine.y1, basicSettingSection.data.txtDTextAboveBelowOffset, thestack, plotobjects, 0, vposition, hposition)
                End Select
            Next
        End If
    End Sub
    ''' <summary>
    ''' One run of equal crossfall along the chainage. super holds the first point's slope and is
    ''' never updated, so every later point is compared against that value rather than its
    ''' neighbour.
    ''' </summary>
    Private Class clsSuperRange
        Public startch As Double
        Public endch As Double
        Public super As Double
        Private first As Boolean = True
        Public counter As Integer = 0
        ''' <summary>
        ''' Returns True when the point joins the run: always for the first point, and afterwards
        ''' only when the slope is within 0.0005 of the run's slope. Returns False without changing
        ''' the run otherwise.
        ''' </summary>
        Public Function addPoint(ByVal chainage As Double, ByVal slope As Double) As Boolean
            If first Then
                startch = chainage
                super = slope
                first = False
                counter = 1
                Return True
            Else
                If Math.Abs(slope - super) < 0.0005 Then
                    counter += 1
                    endch = chainage
                    Return True
                Else
                    Return False
                End If
            End If
        End Function
    End Class
    ''' <summary>
    ''' Returns the first super text item whose itemNo matches, compared without case because of
    ''' Option Compare Text; returns Nothing when none matches. chkActive is not checked.
    ''' </summary>
    Public Function finditem(ByVal thetext As String) As clsFrmProfLevelsVC0
        For Each theitem As clsFrmProfLevelsVC0 In data.supertext
            If theitem.itemNo = thetext Then Return theitem
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' RowPositionTop and RowPositionBottom expose the band edges, with the bottom set by the
    ''' caller before computeRowPositions.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing to prepare here; all inputs arrive through the other members and public fields.
    ''' </summary>
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    ''' <summary>
    ''' Fills data with default layers, styles, heights and headings. It also adds the two chainage
    ''' text items and the "Left Slope" and "Right Slope" items that plotProfileLine looks for, and
    ''' creates default settings sections that passInSectionClasses later replaces. The formatting
    ''' text goes only to the local section.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Superelevation"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            ' Both heights and the decimals go through zdat.myU.Value with two candidate values
            ' instead of a single literal.
            .txtDHeadingHeight = zdat.myU.Value(3.5, 0.12)
            .cboLineLayer = "0"
            .cboTextLayerDefault = "0"
            .cboTextStyleDefault = "Standard"
            .txtDDefaultTextHeight = zdat.myU.Value(2.5, 0.1)
            Dim vc As clsFrmProfLevelsVC0
            vc = New clsFrmProfLevelsVC0
            vc.chkActive = "1"
            vc.itemNo = "All"
            vc.prefix = ""
            vc.decimals = zdat.myU.Value(3, 2)
            .chainageText.Add(vc)

            vc = New clsFrmProfLevelsVC0
            vc.chkActive = "1"
            vc.itemNo = "Distance"
            vc.prefix = ""
            vc.suffix = zdat.myU.Text("(m)", "'")
            vc.decimals = zdat.myU.Value(3, 2)
            .chainageText.Add(vc)

            vc = New clsFrmProfLevelsVC0
            vc.chkActive = "1"
            vc.itemNo = "Left Slope"
            vc.prefix = "L="
            vc.decimals = zdat.myU.Value(3, 2)
            vc.suffix = "%"
            .supertext.Add(vc)
            vc = New clsFrmProfLevelsVC0
            vc.chkActive = "1"
            vc.itemNo = "Right Slope"
            vc.prefix = "R="
            vc.decimals = zdat.myU.Value(3, 2)
            vc.suffix = "%"
            .supertext.Add(vc)
        End With
        ' plotobjects is created once here and reused by every plot call on this object.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub

    ''' <summary>
    ''' The list and usage queries below are empty and return their type's default, so this band
    ''' registers no alignments, layers or surfaces.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(ByVal list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Returns False, so this band contributes no extents, scaled or unscaled.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    ''' <summary>
    ''' Stores the shared common settings used by the frame and heading methods; call it before
    ''' those methods.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' Picks the band height: 0 when bands are omitted, the caller's default when the own row
    ''' height is under 0.0001, otherwise the own row height. For example, a row height of 0 with a
    ''' default of 15 gives 15, and 12 gives 12.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub
    ''' <summary>
    ''' Measures each non-blank heading line with a height above 0.001 in the heading style and
    ''' keeps the wider one. An unmeasured line counts as 0, and omitted bands give 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim wid As Double, wid1 As Double, hgt As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, wid, hgt)
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, wid1, hgt)
            headingWidth = Math.Max(wid, wid1)
        End If
    End Sub
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property


    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    ''' <summary>
    ''' Direct access to the band height; setting it skips the choice made in setdefaultbandheight.
    ''' </summary>
    Public Property bandHeight() As Double Implements IMultiPlotting.bandheight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Must follow setting the bottom and the band height. A height under 0.002 collapses the band
    ''' so that the top equals the bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    ''' <summary>
    ''' Returns the position it is given, so this band takes no extra space for grades or lengths.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' False only when the basic settings' omit-bands flag is "1"; the frame and heading methods
    ''' exit early when it is False.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Neither overload of returnOffsets, nor maximumYatChainagePositions, adds anything, so this
    ''' band does not change the shared chainage positions.
    ''' </summary>
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
    End Sub
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    Private _CurrentUsage As String
    ''' <summary>
    ''' Sets the collection's translation from the page corner, the page offset and the given
    ''' offsets. For usage "X" or "P" it also adds the local sheet's left x and y. It then attaches
    ''' extended data built from the driveway and drawing IDs and appends plotobjects to the
    ''' caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim thedwgdata As clsDriveXDATA
        With cornerAdjust
            'adjust for top left of page and distance of this origin from top left of page
            If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If
        End With
        thedwgdata = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = thedwgdata.makeString
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always reports 0, and assignments are ignored.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' Reports the configured text height as the band's vertical text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub
    ''' <summary>
    ''' Replaces the settings sections built in the constructor with the caller's and keeps the
    ''' section. The common data in basicSettings is not set here.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property
    Public Function returnLayers() As System.Collections.Generic.List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    ''' <summary>
    ''' Inputs for plotProfileLine: superlist holds the entries in chainage order as drawn, and
    ''' maxSuper is the crossfall that maps to the band's reserved top.
    ''' </summary>
    Public section As clsSection2
    Public superlist As List(Of clsSuperEntry0)
    Public maxSuper As Double
    Private _editDateTime As String
    ''' <summary>
    ''' Only stored and returned; nothing in this class reads it.
    ''' </summary>
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Private _bandLocation As Integer
    ''' <summary>
    ''' Only stored and returned for the caller.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    ''' <summary>
    ''' The numbered interface functions below are empty and return 0.
    ''' </summary>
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
    ''' Stored for the interface only; the leader drawing here depends on lastPlotted instead.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Empty, so it returns 0.
    ''' </summary>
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

    ''' <summary>
    ''' The clone, plot-list and name members are empty; returnPlotListName returns Nothing.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

' Plots a chainage (station) label band for profile plots and cross-section plots, as one
' IMultiPlotting band among the others that a caller stacks vertically. The caller supplies shared
' settings through setCommonSettings and passInSectionClasses, then sizes the band through
' setdefaultbandheight, computeHeadingTextWidth and the RowPosition properties followed by
' computeRowPositions. Lines and rotated text are then added to the shared plotobjects collection
' by the plot methods, and drawTheDataNow finally sets the collection's translation and hands it
' to the caller's list. The band's settings travel as one pipe-delimited string written by
' makeString and read back by breakString. Because of Option Compare Text, string tests such as
' _CurrentUsage = "P" or mUnits = "Imperial" ignore case.
Option Compare Text
Imports Teigha.DatabaseServices

Public Class clsfrmProfChainages
    Implements IMultiPlotting
    ''' <summary>
    ''' Supplies chkOmitBands, the base linework layer and the text offsets used by the label
    ''' styles; passInSectionClasses replaces the instance built in the constructor.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' The formatting argument is passed only to the local cross-section settings object; the other
    ''' members start with their own defaults.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsfrmProfChainagesData
        With data
            .cboTextLayer = "TEXT"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 15
            .txtSHeadingLine1 = zdat.variableItems.returnString(13, "Chainage")
            .txtSHeadingLine2 = ""
            .cboHeadingLayer = "TEXT"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        ' The heading clearance is copied from the shared profilePlotHeadingClearance once, at
        ' construction, and is later passed unchanged into the heading object.
        headingCLearance = profilePlotHeadingClearance

        ' Both update flags are set on the collection that every plot method here adds its lines
        ' and text to.
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    ''' <summary>
    ''' Widest heading line as measured by computeHeadingTextWidth, or the value set through
    ''' HeadingTextWidthValue; 0 when bands are omitted.
    ''' </summary>
    Dim headingWidth As Double
    ''' <summary>
    ''' Stays Nothing until setCommonSettings runs, and the profile plot methods dereference it, so
    ''' setCommonSettings must come before them.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData

    Dim _bandHeight As Double
    Dim _datumLevel As Double

    ''' <summary>
    ''' Band bottom and top in plot units, written through RowPositionBottom and RowPositionTop and
    ''' by computeRowPositions.
    ''' </summary>
    Dim bottomLineY, topLineY, datum As Double
    Public plotobjects As clsMyObjectCollection

    'heading related
    Dim headingCLearance As Double
    Dim _firstPlotted As Boolean
    Dim _lastPlotted As Boolean

    Public data As clsfrmProfChainagesData
    Dim _CurrentUsage As String

    Public section As clsSection2

    ''' <summary>
    ''' Passed to plotandcrank together with the three label styles when section labels are built.
    ''' </summary>
    Public labelscache As clsAutocadEntities
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Passed into plotandcrank; drawTheDataNow translates any collections it holds, appends them
    ''' to the output and then resets the field to Nothing.
    ''' </summary>
    Dim labelsPlotting As List(Of clsMyObjectCollection)
    ''' <summary>
    ''' Passed unchanged to plotandcrank as its last argument.
    ''' </summary>
    Public profileChainageOffset As Double

    ''' <summary>
    ''' Builds the text, line-only and left-text styles from this band's settings and the basic
    ''' settings; bandHeight is read here, so the band height should already be set.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        Dim thisHeight As Double
        ' A text height below 0.001, such as 0 from an empty or non-numeric saved value, is
        ' replaced by 1 so the labels still get a size.
        If data.txtDTextHeight < 0.001 Then
            thisHeight = 1 'lets plot something if it all fails
        Else
            thisHeight = data.txtDTextHeight
        End If
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(thisHeight, basicSettingSection.data.txtDTextAboveBelowOffset, data.txtdcrankdistance, data.txtdTextDistFromCrank, bandHeight, data.cboTextLayer, data.cboTextStyle, basicSettingSection.data.cboBasicLineWorkLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        ' The line-only style gets zero text height, zero offsets and blank text layer and style,
        ' keeping only the crank distance, band height and linework layer.
        lineOnlyStyle.addPlotSettings(0, 0, data.txtdcrankdistance, 0, bandHeight, "", "", basicSettingSection.data.cboBasicLineWorkLayer)
        leftTextStyle = New clsPlotDrawAllItems
        ' Uses the right-hand variant of the settings call, which takes no linework layer
        ' argument.
        leftTextStyle.addPlotSettingsRight(thisHeight, basicSettingSection.data.txtDTextAboveBelowOffset, data.txtdcrankdistance, data.txtdTextDistFromCrank, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub
    ''' <summary>
    ''' Writes the settings as FID followed by 16 values, each followed by "|"; the order must match
    ''' the indices read in breakString.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim ch1 As String

        ' The FID occupies index 0, which breakString skips, so settings start at index 1; for
        ' example "ProfileCh|3|TEXT|..." gives parts(1) = "3" for the decimals.
        ch1 = FID & "|"
        ch1 = ch1 & data.cboDecimals & "|"
        ch1 = ch1 & data.cboHeadingLayer & "|"
        ch1 = ch1 & data.cboHeadingStyle & "|"
        ch1 = ch1 & data.cboTextLayer & "|"
        ch1 = ch1 & data.cboTextStyle & "|"
        ch1 = ch1 & data.txtDHeadingHeight & "|"
        ch1 = ch1 & data.txtDRowHeight & "|"
        ch1 = ch1 & data.txtDTextHeight & "|"
        ch1 = ch1 & data.txtIDrawingID & "|"
        ch1 = ch1 & data.txtSHeadingLine1 & "|"
        ch1 = ch1 & data.txtSHeadingLine2 & "|"
        ch1 = ch1 & data.txtSTextPrefix & "|"
        ch1 = ch1 & data.txtSTextSuffix & "|"
        ch1 = ch1 & data.cboAddToGroup & "|"
        ch1 = ch1 & data.txtdcrankdistance & "|"
        ch1 = ch1 & data.txtdTextDistFromCrank & "|"
        makeString = ch1
    End Function
    ''' <summary>
    ''' Splits the pipe-delimited string from makeString back into the settings, with numeric fields
    ''' converted through Val so a non-numeric entry becomes 0.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        Dim parts() As String


        parts = Split(param, "|")
        ' With On Error Resume Next, a shorter string only fills the fields it holds; reading past
        ' the end of parts raises an error that is skipped, so those fields keep their previous
        ' values.
        On Error Resume Next
        data.cboDecimals = parts(1)
        data.cboHeadingLayer = parts(2)
        data.cboHeadingStyle = parts(3)
        data.cboTextLayer = parts(4)
        data.cboTextStyle = parts(5)
        data.txtDHeadingHeight = Val(parts(6))
        data.txtDRowHeight = Val(parts(7))
        data.txtDTextHeight = Val(parts(8))
        data.txtIDrawingID = Val(parts(9))
        data.txtSHeadingLine1 = parts(10)
        data.txtSHeadingLine2 = parts(11)
        data.txtSTextPrefix = parts(12)
        data.txtSTextSuffix = parts(13)
        data.cboAddToGroup = parts(14)
        data.txtdcrankdistance = Val(parts(15))
        data.txtdTextDistFromCrank = Val(parts(16))
    End Sub
    ''' <summary>
    ''' Constant identifier written first by makeString.
    ''' </summary>
    ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            FID = "ProfileCh"
        End Get
    End Property

    ''' <summary>
    ''' Builds the one-line summary of the band's headings, for example "Chainage Heading = Chainage
    ''' " in profile usage with non-Imperial units.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        If _CurrentUsage = "P" Then
            If zdat.myDefaults.mUnits = "Imperial" Then
                makeFormString = "Station Heading = "
            Else
                makeFormString = "Chainage Heading = "
            End If
        Else
            ' Any usage other than "P", including the cross-section "X", gets the offsets wording,
            ' which has no equals sign.
            makeFormString = "Offsets Heading "
        End If
        makeFormString = makeFormString & data.txtSHeadingLine1 & "  "
        makeFormString = makeFormString & data.txtSHeadingLine2
    End Function

    ''' <summary>
    ''' Draws one vertical tick per chainage position in the profile band, cranked when the label
    ''' was moved sideways, then adds a rotated chainage label at each position.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        If Not plottedInBands Then Exit Sub

        ' Positions come from the common settings when it has a dictionary, otherwise from the
        ' local cross-section settings; iteration follows the dictionary's string key order.
        Dim thisDic As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            thisDic = basicSettings.plotOffsetsSearchSortedDict
        Else
            thisDic = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        Dim thisLine As clsAutocadLine
        Dim thisText As clsAutocadText
        Dim decimalplaces As Integer
        Dim firstboolean As Boolean
        Dim crankdistanceParent As Double
        Dim crankdistance2 As Double

        For Each thiskeyvalue As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In thisDic
            ' A crank is drawn only when the label was shifted by more than 0.01 from its true
            ' scaled position and this is the last band plotted; otherwise a single straight tick
            ' is drawn.
            If Math.Abs(thiskeyvalue.Value.crankedScalePosition - thiskeyvalue.Value.originalScaledPosition) > 0.01 And lastPlotted Then

                ' Worked case: topLineY 100, crank distances 5 and 10 and maximum Y 108 give a
                ' second crank of 110, which is clamped to 108, and the first crank becomes 100 +
                ' 0.5 * 8 = 104.
                crankdistanceParent = topLineY + basicSettingSection.data.txtDCrankingDistance1
                crankdistance2 = topLineY + basicSettingSection.data.txtdCrankingDistance2
                If crankdistance2 > thiskeyvalue.Value.maximumScaledYValue Then
                    crankdistance2 = thiskeyvalue.Value.maximumScaledYValue
                    crankdistanceParent = topLineY + 0.5 * (crankdistance2 - topLineY)
                End If
                ' Three segments are drawn: up from the band bottom at the shifted position, a
                ' diagonal across to the true position, then up to the maximum Y at the true
                ' position.
                thisLine = New clsAutocadLine
                thisLine.x1 = thiskeyvalue.Value.crankedScalePosition
                thisLine.x2 = thisLine.x1
                thisLine.y1 = bottomLineY
                thisLine.y2 = crankdistanceParent
                thisLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(thisLine)

                thisLine = New clsAutocadLine
                thisLine.x1 = thiskeyvalue.Value.crankedScalePosition
                thisLine.y1 = crankdistanceParent
                thisLine.x2 = thiskeyvalue.Value.originalScaledPosition
                thisLine.y2 = crankdistance2
                thisLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(thisLine)

                thisLine = New clsAutocadLine
                thisLine.x1 = thiskeyvalue.Value.originalScaledPosition
                thisLine.y1 = crankdistance2
                thisLine.x2 = thiskeyvalue.Value.originalScaledPosition
                thisLine.y2 = thiskeyvalue.Value.maximumScaledYValue
                thisLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(thisLine)
            Else

                ' The last band extends its tick up to the position's maximum Y; any other band
                ' stops it at its own top line.
                thisLine = New clsAutocadLine
                thisLine.x1 = thiskeyvalue.Value.crankedScalePosition
                thisLine.x2 = thisLine.x1
                thisLine.y1 = bottomLineY
                If lastPlotted Then
                    thisLine.y2 = thiskeyvalue.Value.maximumScaledYValue
                Else
                    thisLine.y2 = topLineY
                End If
                thisLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(thisLine)
            End If
        Next

        'add altered format loop so text is printed bottom to top so top text is always
        'not obscured by text printed at a later stage.
        decimalplaces = Val(data.cboDecimals)
        ' The first label is moved right by the above/below offset and top-aligned, the others are
        ' moved left and baseline-aligned, so the first label sits on the other side of its tick.
        firstboolean = True
        For Each thiskeyvalue As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In thisDic
            thisText = New clsAutocadText
            If firstboolean Then
                thisText.x = thiskeyvalue.Value.crankedScalePosition + basicSettings.basicClass.data.txtDTextAboveBelowOffset
                thisText.verticalMode = TextVerticalMode.TextTop
            Else
                thisText.x = thiskeyvalue.Value.crankedScalePosition - basicSettings.basicClass.data.txtDTextAboveBelowOffset
                thisText.verticalMode = TextVerticalMode.TextBase
            End If
            ' Labels hang down from the band top by the start/end offset and are right-justified,
            ' so after rotation each string ends at that point.
            thisText.y = topLineY - basicSettings.basicClass.data.txtDTextStartEndOffset
            thisText.text = removeUnder(data.txtSTextPrefix & Trim(myUtility.fPbFormat(thiskeyvalue.Value.actualChainage, 10, decimalplaces)) & data.txtSTextSuffix)
            thisText.textSize = data.txtDTextHeight

            ' 90 degrees expressed in radians, so the text reads upward along the tick.
            thisText.textAngle = (90 * Math.PI) / 180
            thisText.textStyle = data.cboTextStyle
            thisText.textLayer = data.cboTextLayer
            thisText.horizontalMode = TextHorizontalMode.TextRight
            plotobjects.text.Add(thisText)
            firstboolean = False
        Next

    End Sub


    ''' <summary>
    ''' Fills the heading value object from this band and the common settings and draws the heading
    ''' and horizontal frame at row 1, column 1 with default top settings.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Not plottedInBands Then Exit Sub
        Dim headingsproperties As New clsProfilePlotHeadingValues
        With headingsproperties
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtSHeadingLine1
            .txtSHeadingLine2 = data.txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            ' The right end of the frame is the largest X plotted, the same value used for
            ' _MaxXValue.
            .rightXOffset = basicSettings.maximumXValuePlotted
            .chkdrawheading = "1"
        End With
        Dim headsAndFrameTopDefaults As New clsfrmxsectplotHeadings9
        With headsAndFrameTopDefaults
            .cboHeadingBlock = ""
            .chkRotateHeadingText = "0"
            .formatData = New clsfrmxsectplotFormat24Data
        End With

        drawHeadingAndFrame(headingsproperties, headsAndFrameTopDefaults, 1, 1, Nothing)

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub

    ''' <summary>
    ''' The top row position is the stored topLineY itself, so setting it moves the band top
    ''' directly.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Set(value As Double)
            topLineY = value
        End Set
        Get
            Return topLineY
        End Get
    End Property
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Set(value As Double)
            bottomLineY = value

        End Set
        Get
            Return bottomLineY
        End Get
    End Property
    ''' <summary>
    ''' Nothing needs preparing for this band, so the method returns at once.
    ''' </summary>
    Public Sub setUpData() Implements IMultiPlotting.setUpData
        Exit Sub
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
    ''' This band reports no extents of its own; both extents methods return False and leave the
    ''' ByRef values unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
        Get
            Return data.txtIDrawingID
        End Get
    End Property

    ''' <summary>
    ''' With bands omitted the height is 0; otherwise the band's own row height wins unless it is
    ''' below 0.0001, e.g. row height 15 gives 15 and row height 0 takes the passed default.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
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
    ''' Measures each non-blank heading line at the heading text height and keeps the wider; a blank
    ''' line or a height of 0.001 or less leaves that width at 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim ch1, ch2, beginHeight As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(data.txtSHeadingLine1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtSHeadingLine1, data.cboHeadingStyle, data.txtDHeadingHeight, ch1, beginHeight)
            End If

            If Trim(data.txtSHeadingLine2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtSHeadingLine2, data.cboHeadingStyle, data.txtDHeadingHeight, ch2, beginHeight)
            End If
            ' With both lines skipped the width is Math.Max(0, 0) = 0.
            headingWidth = Math.Max(ch1, ch2)
        End If

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Set(value As Double)
            headingWidth = value
        End Set
        Get
            Return headingWidth
        End Get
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
    ''' A band height under 0.002 collapses the band so top equals bottom; otherwise, e.g., bottom
    ''' 40 with height 15 gives top 55.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub

    ''' <summary>
    ''' This band adds no vertical curve rows, so the running position is returned unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Set(value As Boolean)
            _firstPlotted = value
        End Set
        Get
            Return _firstPlotted
        End Get
    End Property
    Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Set(value As Boolean)
            _lastPlotted = value
        End Set
        Get
            Return _lastPlotted
        End Get
    End Property
    ''' <summary>
    ''' Every plot method here exits at once when this is False, i.e. when chkOmitBands is "1".
    ''' </summary>
    ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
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
    ''' Sets the translation of this band's collection and any pending label collections, then
    ''' appends them to the caller's list with XDATA built from the driveway ID and drawing ID.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' In cross-section ("X") and profile ("P") usage the sheet's left X and Y are added to the
        ' translation; in any other usage only the corner, page and passed offsets apply.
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
        If Not labelsPlotting Is Nothing Then
            With cornerAdjust
                For Each thisobj As clsMyObjectCollection In labelsPlotting
                    ' Label collections always include the sheet's left X and Y, whatever the
                    ' usage.
                    thisobj.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                    thisobj.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
                Next
            End With
            plotting.AddRange(labelsPlotting)
        End If
        ' Resetting the field after the append keeps a later call from adding the same label
        ' collections again.
        labelsPlotting = Nothing
        Dim myXdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = myXdata.makeString
        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' The band always reports 0 above the datum, and the setter discards what it is given.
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
    ''' The band's vertical text size is its label text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets


    End Sub

    ''' <summary>
    ''' Cross-section form of the heading and frame: the frame spans the local settings' plotted
    ''' left and right text positions, and the sheet row and column select the cell.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        If Not plottedInBands Then Exit Sub
        Dim headingsproperties As New clsProfilePlotHeadingValues
        With headingsproperties
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtSHeadingLine1
            .txtSHeadingLine2 = data.txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .leftxoffset = localSettingsSection.xleftDrawText.plotted
            .rightXOffset = localSettingsSection.xrightDrawText.plotted
            .cboSampleLayer = ""

        End With


        ' Global heading and top settings are passed when a global section exists; otherwise both
        ' are Nothing.
        If Not globalSettingsSection Is Nothing Then
            drawHeadingAndFrame(headingsproperties, globalSettingsSection.headingsSetting, localSettingsSection.rowNum, localSettingsSection.columnNum, globalSettingsSection.topsettings)
        Else
            drawHeadingAndFrame(headingsproperties, Nothing, localSettingsSection.rowNum, localSettingsSection.columnNum, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Marks which cross-section offsets get a label and hands the list to plotandcrank, which
    ''' builds the lines, cranks and text into labelsPlotting.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        If Not plottedInBands Then Exit Sub
        If bandHeight < 0.001 Then Exit Sub
        Dim thisLine As clsAutocadLine
        Dim thisText As clsAutocadText
        If bandHeight > 0.001 Then

            Dim decimalplaces As Integer
            Dim firstboolean As Boolean
            Dim thisKey As String
            Dim sorteddict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
            decimalplaces = Val(data.cboDecimals)
            firstboolean = True
            ' The sorted offsets are fetched for this band's group, with True as the second
            ' argument.
            sorteddict = localSettingsSection.plotOffsetsSearchSortedDict(data.cboAddToGroup, True)
            Dim mylist As New List(Of clsfrmprofilePlotChainagePosition)

            For Each thiskeyvalue As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In sorteddict
                mylist.Add(thiskeyvalue.Value)
                ' Each position is reset first so that labels and modes left from an earlier plot
                ' do not carry over into this one.
                thiskeyvalue.Value.toplot.Clear()
                thiskeyvalue.Value.plotmode = whatToPlot.plotNothing
                ' Only offsets inside the left-to-right draw window, with 0.001 tolerance, get a
                ' text entry; the rest stay in the list with plotNothing.
                If inBetweenWithTolerance(thiskeyvalue.Value.actualChainage, localSettingsSection.xleftDrawText.world, localSettingsSection.xrightDrawText.world, 0.001) Then
                    thisKey = data.txtSTextPrefix & Trim(myUtility.fPbFormat(thiskeyvalue.Value.actualChainage, 10, decimalplaces)) & data.txtSTextSuffix
                    thisKey = removeUnder(thisKey)
                    thiskeyvalue.Value.toplot.Add(New clsTextAndSet(thisKey, "T", "S"))
                    ' An offset within 0.001 of the window's left edge is marked as the first
                    ' label, the rest as normal labels.
                    If Math.Abs(thiskeyvalue.Value.actualChainage - localSettingsSection.xleftDrawText.world) < 0.001 Then
                        thiskeyvalue.Value.plotmode = whatToPlot.plotlinetextFirst
                    Else
                        thiskeyvalue.Value.plotmode = whatToPlot.plotlinetextnormal
                    End If

                End If

            Next
            ' The full list, including positions set to plotNothing, is passed along with the
            ' band's top and bottom, the three label styles and the crank distance.
            plotandcrank(data.cboAddToGroup, topLineY, bottomLineY, labelsPlotting, basicSettingSection, globalSettingsSection, localSettingsSection, data.txtIDrawingID, labelscache, leftTextStyle, lineOnlyStyle, textStyle, data.txtdcrankdistance, "Default", mylist, profileChainageOffset)
        End If


    End Sub

    ''' <summary>
    ''' Replaces the settings objects made in the constructor with the caller's shared instances;
    ''' globalSettingsSection may become Nothing, which plotHeadingsAndHorFrameSection allows for.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub
    Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Set(value As String)
            _CurrentUsage = value
        End Set
        Get
            Return _CurrentUsage
        End Get
    End Property

    ''' <summary>
    ''' Lists the heading layer and text layer only, in that order; the linework layer from the
    ''' basic settings is not included.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        returnLayers = New List(Of String)
        returnLayers.Add(data.cboHeadingLayer)
        returnLayers.Add(data.cboTextLayer)
    End Function

    Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Set(value As String)
            _editDateTime = value
        End Set
        Get
            Return _editDateTime
        End Get
    End Property
    Private _editDateTime As String

    ''' <summary>
    ''' Returns False without changing miny, so this band supplies no datum.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Set(value As Integer)
            _bandLocation = value
        End Set
        Get
            Return _bandLocation
        End Get
    End Property
    Dim _bandLocation As Integer

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    ''' <summary>
    ''' These numbered members return 0 without doing any work.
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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
        Get
            Return _drawDownTopLeaders
        End Get
    End Property
    Dim _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Returns 0 because its body sets no value.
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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' The band names no plot list, so Nothing is returned.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        Return Nothing
    End Function
End Class

' Stores the settings for one plot band with two heading lines and text options, and draws that
' band's vertical chainage lines and its heading frame. The settings record `data` is flattened
' into a pipe-delimited string by makeString and read back by breakString. Before plotting,
' setCommonSettings must supply basicSettings, and the band height and row positions must be
' computed so that topLineY and bottomLineY hold real values. The plotting methods add lines to
' the shared `plotobjects` collection. drawTheDataNow then sets that collection's page translation
' and hands it to the caller's list. Many interface members here are empty and return their type's
' default value.
Option Compare Text

''' <summary>
''' Text comparison mode makes every `=` on strings in this class case-insensitive, so chkOmitBands
''' = "1" and CurrentUsage = "X" or "P" also match lowercase values.
''' </summary>
Public Class clsraw63
    Implements IMultiPlotting

    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    Private headingWidth As Double

    ''' <summary>
    ''' Writes FID and then the thirteen data fields, each followed by "|", so the result always
    ''' ends with a trailing separator. Splitting it gives fifteen parts: index 0 is FID and index
    ''' 14 is empty, which is the layout breakString expects.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim returnString As String = ""
        returnString = FID & "|"
        returnString = returnString & data.txtsHeading1 & "|"
        returnString = returnString & data.txtsHeading2 & "|"
        returnString = returnString & data.txtIDrawingID & "|"
        returnString = returnString & data.cboTextLayer & "|"
        returnString = returnString & data.cboTextStyle & "|"
        returnString = returnString & data.txtDTextHeight & "|"
        returnString = returnString & data.txtSTextPrefix & "|"
        returnString = returnString & data.cboDecimals & "|"
        returnString = returnString & data.txtSTextSuffix & "|"
        returnString = returnString & data.txtDRowHeight & "|"
        returnString = returnString & data.cboHeadingLayer & "|"
        returnString = returnString & data.cboHeadingStyle & "|"
        returnString = returnString & data.txtDHeadingHeight & "|"
        makeString = returnString
    End Function

    ''' <summary>
    ''' Reads indexes 1 to 13 in the order makeString wrote them, so index 0 (the FID) is ignored.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim strParts() As String
        strParts = Split(param, "|")
        ' Any field that fails, whether from a missing index in a short string or a text-to-number
        ' conversion error, is skipped silently. That field keeps its previous value, for example
        ' the constructor default.
        On Error Resume Next

        data.txtsHeading1 = strParts(1)
        data.txtsHeading2 = strParts(2)
        ' Val reads the leading number and returns 0 for text that does not start with one, so
        ' "12abc" gives 12 and "" gives 0.
        data.txtIDrawingID = Val(strParts(3))
        data.cboTextLayer = strParts(4)
        data.cboTextStyle = strParts(5)
        data.txtDTextHeight = strParts(6)
        data.txtSTextPrefix = strParts(7)
        data.cboDecimals = strParts(8)
        data.txtSTextSuffix = strParts(9)
        data.txtDRowHeight = strParts(10)
        data.cboHeadingLayer = strParts(11)
        data.cboHeadingStyle = strParts(12)
        data.txtDHeadingHeight = strParts(13)
    End Sub

    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString63"
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption "Option 63", then heading 1, two spaces and heading 2, with no separator
    ''' after the prefix. With the constructor defaults this gives "Option 63Option 63  ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim txtString As String
        txtString = "Option 63"
        txtString = txtString & data.txtsHeading1 & "  "
        txtString = txtString & data.txtsHeading2
        makeFormString = txtString
    End Function

    ''' <summary>
    ''' Draws one vertical line per chainage position, either straight or cranked. basicSettings
    ''' must already be set through setCommonSettings, because it is read before the loop.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim lines1 As clsAutocadLine
        Dim text1 As clsAutocadText
        Dim chainList As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' The common settings' offset dictionary takes priority, and the section's local settings
        ' are only the fallback. The sorted dictionary makes the lines come out in key order.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            chainList = basicSettings.plotOffsetsSearchSortedDict
        Else
            chainList = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chainList

            ' The three-segment cranked line is drawn only when the band is the last plotted one
            ' and the cranked and original x positions differ by more than 0.01 drawing units.
            ' Otherwise a single straight line is drawn at the cranked position.
            If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                Dim pt1y As Double
                Dim pt2y As Double
                ' The crank starts txtDCrankingDistance1 above the band top and ends
                ' txtdCrankingDistance2 above it. For example, with topLineY = 10 and distances 2
                ' and 5, the diagonal runs from y = 12 to y = 15.
                pt1y = topLineY + basicSettingSection.data.txtDCrankingDistance1
                pt2y = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the crank would end above the line's top point, it is clamped to that top
                ' point and the start moves halfway between the band top and that point. With
                ' topLineY = 10 and maximum Y = 13, pt2y becomes 13 and pt1y becomes 11.5.
                If pt2y > kvp.Value.maximumScaledYValue Then
                    pt2y = kvp.Value.maximumScaledYValue
                    pt1y = topLineY + 0.5 * (pt2y - topLineY)
                End If
                ' First segment: vertical from the band bottom up to the crank start, at the
                ' cranked x.
                lines1 = New clsAutocadLine
                lines1.x1 = kvp.Value.crankedScalePosition
                lines1.x2 = lines1.x1
                lines1.y1 = bottomLineY
                lines1.y2 = pt1y
                lines1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lines1)

                ' Second segment: diagonal from the cranked x at pt1y to the original x at pt2y.
                lines1 = New clsAutocadLine
                lines1.x1 = kvp.Value.crankedScalePosition
                lines1.y1 = pt1y
                lines1.x2 = kvp.Value.originalScaledPosition
                lines1.y2 = pt2y
                lines1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lines1)

                ' Third segment: vertical at the original x from the crank end up to the
                ' position's maximum scaled Y.
                lines1 = New clsAutocadLine
                lines1.x1 = kvp.Value.originalScaledPosition
                lines1.y1 = pt2y
                lines1.x2 = kvp.Value.originalScaledPosition
                lines1.y2 = kvp.Value.maximumScaledYValue
                lines1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lines1)
            Else
                lines1 = New clsAutocadLine
                lines1.x1 = kvp.Value.crankedScalePosition
                lines1.x2 = lines1.x1
                lines1.y1 = bottomLineY
                ' Only the last plotted band extends its lines up to the position's maximum Y.
                ' Other bands stop at their own top edge.
                If lastPlotted Then
                    lines1.y2 = kvp.Value.maximumScaledYValue
                Else
                    lines1.y2 = topLineY
                End If
                lines1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lines1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws nothing when bands are omitted. Otherwise it copies this band's geometry and heading
    ''' text into a clsProfilePlotHeadingValues and passes it to the shared heading-and-frame
    ''' drawing routine.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub

        Dim headData As New clsProfilePlotHeadingValues
        With headData
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The same maximum plotted X value is used both as the frame's maximum X and as its
            ' right offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' A band location of 2 marks the band as the top section. Any other value leaves
            ' topSection at its default.
            If bandLocation = 2 Then
                .topSection = True
            End If
        End With
        modSectionProfileDrawing.drawHeadingAndFrame(headData, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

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

    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    ''' <summary>
    ''' Fills in default text and heading settings and creates this band's own collection and
    ''' settings objects. passInSectionClasses can later replace the three settings objects with
    ''' shared ones.
    ''' </summary>
    Public Sub New(ByVal formatting As String)

        data = New clsraw63Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 63"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        headingCLearance = profilePlotHeadingClearance

        ' Both update flags are turned on so that the lines and text this band adds are output
        ' when the collection is drawn.
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1

        ' The local section settings are the only object built from the formatting argument.
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub
    ''' <summary>
    ''' Gap between the heading text and the frame, copied once at construction and then passed to
    ''' the heading drawing routine.
    ''' </summary>
    Dim headingCLearance As Double
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Receives every line and text item this band draws. drawTheDataNow translates it and hands it
    ''' on to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection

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
    ''' Always returns False with the arguments unchanged, so this band reports no extents of its
    ''' own.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function


    ''' <summary>
    ''' Common plot data set by setCommonSettings. The plotting and heading methods read it without
    ''' a null check.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData

    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    ''' <summary>
    ''' Works out the band height in three steps. It is 0 when bands are omitted. If this band's own
    ''' row height is below 0.0001, the default passed in is used. Otherwise this band's own row
    ''' height is used. For example, a default of 8 with a row height of 0 gives 8, and a row height
    ''' of 12 gives 12.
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
    ''' Sets headingWidth to the wider of the two heading lines as measured in the heading style and
    ''' height. A blank heading, or a heading height of 0.001 or less, is not measured and counts as
    ''' 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        Dim width1 As Double
        Dim width2 As Double
        Dim height As Double

        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, width1, height)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, width2, height)
        End If
        ' A heading that was skipped leaves its width at 0, so with only heading 1 measured at 40
        ' units the result is 40.
        headingWidth = Math.Max(width1, width2)

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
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
    ''' Must run after the band height and RowPositionBottom are set, because the plotting methods
    ''' read topLineY. For example, bottom 100 and band height 8 give top 108. A band height below
    ''' 0.002 collapses the band to zero height.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' This band takes no vertical space for grade and length labels, so the running position is
    ''' passed back unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    Private _firstPlotted As Boolean

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Private _lastPlotted As Boolean

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' The property value is returned by assigning to the property name, and it is False only when
    ''' the omit-bands option is "1".
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            'check to see if omit bands has been selected as a plot option
            If basicSettingSection.data.chkOmitBands = "1" Then
                plottedInBands = False
            Else
                plottedInBands = True
            End If

        End Get

    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    Public data As clsraw63Data

    Private _CurrentUsage As String

    ''' <summary>
    ''' Sets the collection's translation from the corner, page and caller offsets, then tags it
    ''' with extended data built from the driveway ID and this band's drawing ID. It adds this
    ''' instance's collection itself to the caller's list rather than a new one, so a later call
    ''' retranslates what is already in the list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            ' For usage "X" or "P" the sheet origin from the local section settings is added as
            ' well. Any other usage, including an unset one, uses the offsets alone.
            If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If
        End With
        Dim dataString As New clsDriveXDATA(drivewayID, data.txtIDrawingID)

        plotobjects.setOutXData = dataString.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reads 0, and assigned values are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)

        End Set
    End Property

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub

    ''' <summary>
    ''' Reports the ordinary text height as the band's vertical text height.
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
    ''' Replaces the section, global, local and basic settings objects created in the constructor
    ''' with the caller's instances, so later changes to them are seen by this band. The section
    ''' list argument is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub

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
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Builds three label styles from the current text settings and bandHeight, so it should run
    ''' after the band height has been set. The line-only style has zero text height and offsets and
    ''' no text style, and it keeps only the text layer. The left style is set up through
    ''' addPlotSettingsRight.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems()
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems()
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems()
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function

    Private _bandLocation As Integer
    Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Functions with no Return statement give their type's default value, so this and the numbered
    ''' interface functions below return 0, and the list-returning and string-returning ones return
    ''' Nothing.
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

    Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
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

    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class

''' <summary>
''' Settings record with the same thirteen fields, in the same order, that makeString writes and
''' breakString reads.
''' </summary>
Public Class clsraw64Data

    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

End Class

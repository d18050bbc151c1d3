' Defines a heading-only band for a profile or section plot that holds heading text and style
' settings and draws nothing between its top and bottom lines except frame linework. Settings
' travel as a pipe-delimited string through makeString and breakString, and the constructor's
' defaults apply until a string is loaded. The caller must hand in shared settings through
' setCommonSettings before drawing, since basicSettings supplies the offsets and line layer. Band
' height comes from setdefaultbandheight, then computeRowPositions places the top line from the
' bottom line. The drawing methods add lines to plotobjects, and drawTheDataNow sets that
' collection's translation and adds it to the caller's list. With Option Compare Text, string
' tests such as chkOmitBands = "1" or _CurrentUsage = "X" ignore case, so "x" also selects the
' sheet-offset branch.
Option Compare Text
Imports ArdLibGenericMethods.torriRia.modConstants
Imports ArdLibGenericMethods.torriRia.modSectionProfileDrawing
Public Class clsraw67
    Implements IMultiPlotting
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the heading text block, set by computeHeadingTextWidth or the HeadingTextWidthValue
    ''' property, and zero when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Shared plot data received through setCommonSettings; it stays Nothing until that call, and
    ''' both frame-drawing methods read from it.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>The height of the band or zero if not plotted in bands.</summary>
    Private _bandHeight As Double
    ''' <summary>
    ''' The datum for the band or horizontal linework
    ''' </summary>
    Private _datumLevel As Double

    ''' <summary>The Y Values of the Top and Bottom line in the 'band' set with the RowPositionBottom and RowPositionTop functions.</summary>
    Private bottomLineY, topLineY, datum As Double
    ''' <summary>
    ''' Collection that receives every line this band draws; drawTheDataNow sets its translation and
    ''' adds it to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    ''' <summary>
    ''' When True, vertical lines at offsets run up to each position's maximum scaled Y value
    ''' instead of stopping at the band top.
    ''' </summary>
    Private _lastPlotted As Boolean
    Public data As clsraw67Data
    ''' <summary>Is the Plot Item only used for Crossing Section, Profile or Property</summary>
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String

    ''' <summary>
    ''' Writes the FID and then thirteen data fields, each followed by "|", so a string has fourteen
    ''' pipe-terminated segments; breakString reads them back by position 1 to 13, so this field
    ''' order must not change.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim strToreturn As String
        strToreturn = FID & "|"
        strToreturn = strToreturn & data.txtsHeading1 & "|"
        strToreturn = strToreturn & data.txtsHeading2 & "|"
        strToreturn = strToreturn & data.txtIDrawingID & "|"
        strToreturn = strToreturn & data.cboTextLayer & "|"
        strToreturn = strToreturn & data.cboTextStyle & "|"
        strToreturn = strToreturn & data.txtDTextHeight & "|"
        strToreturn = strToreturn & data.txtSTextPrefix & "|"
        strToreturn = strToreturn & data.cboDecimals & "|"
        strToreturn = strToreturn & data.txtSTextSuffix & "|"
        strToreturn = strToreturn & data.txtDRowHeight & "|"
        strToreturn = strToreturn & data.cboHeadingLayer & "|"
        strToreturn = strToreturn & data.cboHeadingStyle & "|"
        strToreturn = strToreturn & data.txtDHeadingHeight & "|"
        Return strToreturn
    End Function
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim bits() As String
        ' Split with a trailing "|" yields one extra empty element after the last field; it is
        ' never read.
        bits = Split(param, "|", , vbTextCompare)
        'the first entry is the FID - not needed for this.
        On Error Resume Next

        data.txtsHeading1 = bits(1)
        data.txtsHeading2 = bits(2)
        ' Val returns 0 for text that does not start with a number, so a bad drawing ID loads as 0
        ' rather than raising an error.
        data.txtIDrawingID = Val(bits(3))
        data.cboTextLayer = bits(4)
        data.cboTextStyle = bits(5)
        data.txtDTextHeight = bits(6)
        data.txtSTextPrefix = bits(7)
        data.cboDecimals = bits(8)
        data.txtSTextSuffix = bits(9)
        data.txtDRowHeight = bits(10)
        data.cboHeadingLayer = bits(11)
        data.cboHeadingStyle = bits(12)
        data.txtDHeadingHeight = bits(13)
    End Sub
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            ' Fixed identifier written as the first segment of makeString's output and ignored by
            ' breakString.
            Return "profileBasicIDString67"
        End Get
    End Property
    ''' <summary>
    ''' Builds the label for a form list; heading 1 follows the prefix with no separator, so
    ''' headings "Levels" and "" give "Option 67Levels  ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim strToreturn As String
        strToreturn = "Option 67"
        strToreturn = strToreturn & data.txtsHeading1 & "  "
        strToreturn = strToreturn & data.txtsHeading2
        Return strToreturn
    End Function
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim l1 As clsAutocadLine
        Dim txt1 As clsAutocadText
        Dim plotOffsets As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        'code to find the offsets to be plotted.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            'This collection is pregenerated in clsFrmProfilePlot - can be linked to either left or right settings
            'based on boolean settings - section, bound. or left or right sectoring defined in GLOBAL module
            plotOffsets = basicSettings.plotOffsetsSearchSortedDict
        Else
            plotOffsets = localSettingsSection.plotOffsetsSearchSortedDict()
        End If
        'for everything needing plotting - plot a line just below the top.
        For Each d1 As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In plotOffsets
            ' A position counts as cranked only if its cranked and original scaled X differ by
            ' more than 0.01 and this is the last band plotted; otherwise one straight vertical
            ' line is drawn.
            If Math.Abs(d1.Value.crankedScalePosition - d1.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                'scaled crossing point of Xsect moved to LHS then shifted up then back across. ' 7 November 2011
                Dim ytop, ybottom As Double
                ' Worked case: topLineY 110 with cranking distances 2 and 5 gives ytop 112 and
                ' ybottom 115.
                ytop = topLineY + basicSettingSection.data.txtDCrankingDistance1
                ybottom = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the position's maximum Y is 113, ybottom is cut to 113 and ytop becomes 110 +
                ' 0.5 × 3 = 111.5, so the diagonal stays below the maximum.
                If ybottom > d1.Value.maximumScaledYValue Then
                    ybottom = d1.Value.maximumScaledYValue
                    ytop = topLineY + 0.5 * (ybottom - topLineY)
                End If
                ' First segment runs vertically at the cranked X from the band bottom up to ytop.
                l1 = New clsAutocadLine
                l1.x1 = d1.Value.crankedScalePosition
                l1.x2 = l1.x1
                l1.y1 = bottomLineY
                l1.y2 = ytop
                l1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(l1)
                ' Second segment is the diagonal from the cranked X at ytop across to the original
                ' X at ybottom.
                l1 = New clsAutocadLine
                l1.x1 = d1.Value.crankedScalePosition
                l1.y1 = ytop
                l1.x2 = d1.Value.originalScaledPosition
                l1.y2 = ybottom
                l1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(l1)
                ' Third segment continues vertically at the original X from ybottom up to the
                ' position's maximum Y.
                l1 = New clsAutocadLine
                l1.x1 = d1.Value.originalScaledPosition
                l1.y1 = ybottom
                l1.x2 = d1.Value.originalScaledPosition
                l1.y2 = d1.Value.maximumScaledYValue
                l1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(l1)
            Else
                l1 = New clsAutocadLine
                l1.x1 = d1.Value.crankedScalePosition
                l1.x2 = l1.x1
                l1.y1 = bottomLineY
                ' Only the last band extends the line up to the maximum Y; other bands stop at
                ' their own top line.
                If lastPlotted Then
                    l1.y2 = d1.Value.maximumScaledYValue
                Else
                    l1.y2 = topLineY
                End If
                l1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(l1)
            End If
        Next

    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        Dim tblock As clsProfilePlotHeadingValues
        'plot heading and band wall
        If plottedInBands = False Then Exit Sub
        ' Copies the band's geometry, heading settings and plot collection into a value block for
        ' the shared drawing routine; lines go into this band's own plotobjects.
        tblock = New clsProfilePlotHeadingValues
        With tblock
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The maximum plotted X from the shared settings serves both as the max X value and as
            ' the right X offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Band location 2 marks the block as a top section; any other value leaves topSection
            ' at its default.
            If bandLocation = 2 Then .topSection = True
        End With

        drawHeadingAndFrame(tblock, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        'this one does nothing.
    End Sub
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property
    Public Sub setUpData() Implements IMultiPlotting.setUpData
        'this does nothing
    End Sub
    ''' <summary>
    ''' The formatting string is passed only to the local section settings created here;
    ''' passInSectionClasses can later replace all three settings objects.
    ''' </summary>
    Sub New(ByVal formatting As String)
        data = New clsraw67Data

        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 means setdefaultbandheight uses the caller's default band height.
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 67"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub
    ''' <summary>
    ''' This and the following list and usage queries all return False, so this band reports no
    ''' alignments, layers or surfaces and no extents.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return False
    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        Return False
    End Function

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Return False
    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return False
    End Function

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return False
    End Function
    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return False
    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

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

    ''' <summary>Use this to set the band height for each class - drawing classes will return a zero value.</summary>
    ''' <param name="bandHeight">The default height for the band.</param>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        ' Omitted bands give a height of 0; otherwise a row height below 0.0001 falls back to the
        ' default, so row height 0 with default 10 gives 10, while row height 7.5 gives 7.5.
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.txtDRowHeight < 0.0001 Then _bandHeight = bandHeight Else _bandHeight = data.txtDRowHeight
        End If
    End Sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim ht1, ht2, ht3 As Double
        ' Omitted bands give a heading width of 0, matching the zero band height from
        ' setdefaultbandheight.
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            'updated 24 Jul 2023
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, ht1, ht3)
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, ht2, ht3)
            headingWidth = Math.Max(ht1, ht2)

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

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Needs RowPositionBottom and the band height set first; bottom 100 with band 10 gives top
    ''' 110, and a band under 0.002 collapses the top onto the bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 2 / 1000 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If


    End Sub

    ''' <summary>
    ''' Returns the incoming position unchanged, so this band takes no space for vertical-curve
    ''' grade and length text.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition

    End Function

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal Value As Boolean)
            _firstPlotted = Value
        End Set
    End Property

    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal Value As Boolean)
            _lastPlotted = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the omit-bands flag on every call; only the exact text "1" counts as omitted.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then Return False Else Return True

        End Get
    End Property
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub

    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        Dim xd1 As clsDriveXDATA

        ' Usage "X" or "P" adds the sheet's left X and Y to the translation; corner 10, page 200,
        ' offset 5 and sheet left 50 give xTrans 265.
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


        ' Marks the plotted objects with extended data built from the driveway ID and this band's
        ' drawing ID before the collection is handed over.
        xd1 = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xd1.makeString
        plotting.Add(plotobjects)
    End Sub


    ''' <summary>
    ''' Always reports 0, and the setter discards any value.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal Value As Double)
        End Set
    End Property

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
        'we DON"T need to do this for Heading types band.
    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
        'we DON"T need to do this for Heading types band.
    End Sub
    ''' <summary>
    ''' Vertical text height is the band's plain text height, not the heading height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub
    ''' <summary>
    ''' Usageless procedure for compliance only
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub

    ''' <summary>
    ''' Replaces the settings objects made in the constructor, so later calls read the omit-bands
    ''' flag, cranking distances and offsets from the caller's objects.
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
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal Value As String)
            _editDateTime = Value
        End Set
    End Property
    Public textStyle, lineOnlyStyle, leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Reads bandHeight, so it should run after setdefaultbandheight, or every style is built with
    ''' height 0; the line-only style gets zero text sizes and blank styles and keeps only the text
    ''' layer.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Private _bandLocation As Integer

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

    ''' <summary>
    ''' Stores the flag only; no drawing method shown reads it.
    ''' </summary>
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Private _drawDownTopLeaders As Boolean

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
''' <summary>
''' Holds thirteen settings with the same names as the fields makeString writes and breakString
''' reads back through the pipe-delimited string.
''' </summary>
Public Class clsraw68Data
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

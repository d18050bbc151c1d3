' Runs one plotting band inside a profile or cross-section sheet layout by implementing
' IMultiPlotting, and draws only frame lines and a two-line heading. The constructor sets default
' text and heading settings. makeString and breakString save and restore those settings as one
' pipe-delimited string. The caller must hand in common settings through setCommonSettings before
' plotting, because the plot methods read basicSettings. Band height comes from
' setdefaultbandheight, which feeds computeRowPositions to derive topLineY from bottomLineY. The
' plot methods then add lines to plotobjects, and drawTheDataNow sets that collection's
' translation and appends it to the caller's list. Option Compare Text makes string tests such as
' the usage codes and the omit-bands flag case-insensitive.
Option Compare Text

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput


Public Class clsraw48
    Implements IMultiPlotting

    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Widest heading text, filled by computeHeadingTextWidth or HeadingTextWidthValue and passed
    ''' on to the heading drawer.
    ''' </summary>
    Private headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Height of this band after setdefaultbandheight resolves it; zero when bands are omitted.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Lower edge of the band, set by the caller through RowPositionBottom before
    ''' computeRowPositions runs.
    ''' </summary>
    Private bottomLineY As Double
    ''' <summary>
    ''' Upper edge of the band, derived from bottomLineY and _bandHeight in computeRowPositions.
    ''' </summary>
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Collects every line this band creates; drawTheDataNow hands it to the caller's plotting
    ''' list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double   'the distance between start of heading text block and
    Private _firstPlotted As Boolean    'is this the first thing on this sheet.
    Private _lastPlotted As Boolean     'is this the last thing on this sheet.
    Public data As clsraw48Data
    Private _CurrentUsage As String		'set the class usage, M normal plotting on screen, D plotting from drivewayID data, Notation VC - plotting vertical curve sheet
    Public section As clsSection2
    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _bandLocation As Integer			'see mcsLocationCode
    Private _drawDownTopLeaders As Boolean


    ''' <summary>
    ''' Writes FID first, then thirteen settings, each followed by "|". The string therefore ends
    ''' with a pipe, and Split gives fifteen parts: index 0 is FID, indexes 1 to 13 are the settings
    ''' and index 14 is empty. breakString reads those indexes in the same order, so any field added
    ''' here must be added at the matching index there.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim str As String
        str = FID & "|"
        str = str & data.txtsHeading1 & "|"
        str = str & data.txtsHeading2 & "|"
        str = str & data.txtIDrawingID & "|"
        str = str & data.cboTextLayer & "|"
        str = str & data.cboTextStyle & "|"
        str = str & data.txtDTextHeight & "|"
        str = str & data.txtSTextPrefix & "|"
        str = str & data.cboDecimals & "|"
        str = str & data.txtSTextSuffix & "|"
        str = str & data.txtDRowHeight & "|"
        str = str & data.cboHeadingLayer & "|"
        str = str & data.cboHeadingStyle & "|"
        str = str & data.txtDHeadingHeight & "|"

        Return str
    End Function

    ''' <summary>
    ''' Element 0 (the FID) is never read back. Settings are taken from indexes 1 to 13 in the order
    ''' makeString wrote them.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim str() As String
        str = Split(param, "|")

        ' A string with fewer parts causes index errors, and a text that won't convert to a number
        ' causes conversion errors. Each failing assignment is skipped, so that field keeps its
        ' current value, usually the constructor default.
        On Error Resume Next

        data.txtsHeading1 = str(1)
        data.txtsHeading2 = str(2)
        ' Val reads only the leading numeric part of the text, so "12abc" gives 12 and text with
        ' no leading digits gives 0.
        data.txtIDrawingID = Val(str(3))
        data.cboTextLayer = str(4)
        data.cboTextStyle = str(5)
        data.txtDTextHeight = str(6)
        data.txtSTextPrefix = str(7)
        data.cboDecimals = str(8)
        data.txtSTextSuffix = str(9)
        data.txtDRowHeight = str(10)
        data.cboHeadingLayer = str(11)
        data.cboHeadingStyle = str(12)
        data.txtDHeadingHeight = str(13)

    End Sub

    ''' <summary>
    ''' Fixed key written as the first field of makeString, which identifies this band type in saved
    ''' data.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString48"
        End Get
    End Property

    ''' <summary>
    ''' Builds a display label: the fixed text, then heading 1 with nothing between them, then two
    ''' spaces and heading 2.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim str As String

        str = "Option 48"
        str = str & data.txtsHeading1 & "  "
        str = str & data.txtsHeading2

        Return str
    End Function

    ''' <summary>
    ''' Draws one vertical line, or a three-segment crank, at each chainage position. The positions
    ''' come from the common settings when those supply a dictionary, and otherwise from the local
    ''' section settings.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim mline As clsAutocadLine
        Dim mText As clsAutocadText
        Dim chterPositions As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            chterPositions = basicSettings.plotOffsetsSearchSortedDict
        Else
            chterPositions = localSettingsSection.plotOffsetsSearchSortedDict()
        End If


        Dim chainage As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition)

        ' Keys are strings in a SortedDictionary, so positions are visited in key order, not in
        ' numeric x order.
        For Each chainage In chterPositions
            ' A chainage counts as cranked when its cranked and original x differ by more than
            ' 0.01. The offset shape is drawn only on the last plotted band, so lower bands keep
            ' plain vertical lines.
            If Math.Abs(chainage.Value.crankedScalePosition - chainage.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                Dim ypos1 As Double
                Dim ypos2 As Double

                'open up a gap in the profile
                ypos1 = topLineY + basicSettingSection.data.txtDCrankingDistance1
                ' Example: topLineY 50 with cranking distances 5 and 10 gives ypos1 55 and ypos2
                ' 60.
                ypos2 = topLineY + basicSettingSection.data.txtdCrankingDistance2

                If ypos2 > chainage.Value.maximumScaledYValue Then
                    'sometimes this happens on the last chainage - as the scale is rounded up
                    'the last plotted y position may be above the maximum y.  If this happens
                    'change the gapping position
                    ypos2 = chainage.Value.maximumScaledYValue
                    ' Continuing the example, a maximum of 58 clamps ypos2 to 58 and moves ypos1
                    ' halfway up, to 50 + 0.5 × 8 = 54, so the slope stays between the top line
                    ' and the maximum.
                    ypos1 = topLineY + 0.5 * (ypos2 - topLineY)
                End If

                mline = New clsAutocadLine()

                ' First segment: vertical at the cranked x, from the band bottom up to ypos1.
                mline.x1 = chainage.Value.crankedScalePosition
                mline.x2 = mline.x1
                mline.y1 = bottomLineY
                mline.y2 = ypos1
                mline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(mline)

                ' Second segment: diagonal from the cranked x at ypos1 over to the original x at
                ' ypos2.
                mline = New clsAutocadLine()
                mline.x1 = chainage.Value.crankedScalePosition
                mline.y1 = ypos1
                mline.x2 = chainage.Value.originalScaledPosition
                mline.y2 = ypos2
                mline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(mline)

                ' Third segment: vertical at the original x, from ypos2 up to the maximum y for
                ' that chainage.
                mline = New clsAutocadLine()
                mline.x1 = chainage.Value.originalScaledPosition
                mline.y1 = ypos2
                mline.x2 = chainage.Value.originalScaledPosition
                mline.y2 = chainage.Value.maximumScaledYValue
                mline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(mline)

            Else
                'just plot line from datum to top of band
                mline = New clsAutocadLine()
                mline.x1 = chainage.Value.crankedScalePosition
                mline.x2 = mline.x1

                mline.y1 = bottomLineY
                ' On the last band the line runs up to the maximum y, so it continues through the
                ' area above; other bands stop at their own top line.
                If lastPlotted Then
                    'if is the last and cranked data - use the height of the text + chainage
                    'information block to draw the cranking line.using maximumScaledYValue
                    mline.y2 = chainage.Value.maximumScaledYValue
                Else
                    'other wise use the top line of the band
                    mline.y2 = topLineY
                End If

                mline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(mline)

            End If
        Next chainage
    End Sub


    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it packs the band geometry, heading text and
    ''' layers into a heading-values object for drawHeadingAndFrame.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If plottedInBands() = False Then
            Exit Sub
        End If

        Dim hdr As New clsProfilePlotHeadingValues
        With hdr
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The maximum plotted x is used both as the frame's maximum x and as its right offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' topSection is set only when this band sits at the top; otherwise it keeps the
            ' object's default value.
            If bandLocation = bandLocationEnum.top Then
                .topSection = True
            End If

        End With
        drawHeadingAndFrame(hdr, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub


    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub


    ''' <summary>
    ''' The caller reads this after computeRowPositions to place the next band.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property


    ''' <summary>
    ''' Set by the caller before computeRowPositions, which measures the top from this value.
    ''' </summary>
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property


    Public Sub setUpData() Implements IMultiPlotting.setUpData


    End Sub


    ''' <summary>
    ''' The formatting text is passed only to the local section settings. The three settings objects
    ''' created here are replaced when passInSectionClasses runs.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw48Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight use the caller's default height.
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 48"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        ' Copied into the heading-values object when the heading is drawn.
        headingCLearance = profilePlotHeadingClearance

        plotobjects = New clsMyObjectCollection()
        ' Both update flags are switched on for this band's collection.
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics()
        globalSettingsSection = New clsXsectGlobals1()
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub


    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList


    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList


    End Function

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList


    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed


    End Function
    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed


    End Function
    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed


    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals


    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    ''' <summary>
    ''' Must run before plotVerticalFrameAndText and plotHeadingsAndHorFrame, which both read
    ''' basicSettings.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Reads and writes the same drawing id that makeString saves and drawTheDataNow places in the
    ''' extended data.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get

        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Order of precedence: omitted bands force 0; otherwise a stored row height below 0.0001 falls
    ''' back to the supplied default; otherwise the stored height wins. Example: stored 0 with a
    ''' default of 8 gives 8, and stored 12 gives 12 whatever the default is.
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
    ''' Measures each heading line with its heading style and height, and keeps the wider one. A
    ''' blank line, or a height of 0.001 or less, is not measured and counts as width 0. Example:
    ''' heading 1 measuring 30 with heading 2 blank gives 30. H receives the measured height but is
    ''' not used.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim w1 As Double
        Dim w2 As Double
        Dim H As Double

        ' Omitted bands reserve no heading width.
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If


        If Trim$(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1,
                data.cboHeadingStyle,
                data.txtDHeadingHeight, w1, H)
        End If

        If Trim$(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2,
                data.cboHeadingStyle,
                data.txtDHeadingHeight, w2, H)
        End If

        headingWidth = Math.Max(w1, w2)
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
    ''' the Height of this band
    ''' </summary>
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property


    ''' <summary>
    ''' A band shorter than 0.002 collapses to zero height. Otherwise the top is the bottom plus the
    ''' band height; for example, a bottom of 100 and a height of 8 give a top of 108.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
            Exit Sub
        End If

        topLineY = bottomLineY + _bandHeight

    End Sub

    ''' <summary>
    ''' Returns the incoming position unchanged, so this band adds nothing to the chain of
    ''' positions.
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


    ''' <summary>
    ''' Decides whether plotVerticalFrameAndText draws crank offsets and full-height lines, and it
    ''' is also passed to the heading drawer.
    ''' </summary>
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' False only when the omit-bands flag is "1". plotHeadingsAndHorFrame uses it to skip drawing.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets


    End Sub
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' Sets the collection's translation, tags it with extended data built from the driveway id and
    ''' drawing id, and appends plotobjects to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim dvdata As clsDriveXDATA

        ' For usage codes X or P, matched case-insensitively, the sheet's left x and y from the
        ' local settings are added to the corner, page and supplied offsets. Example: corner 10,
        ' page 200, xoffset 5 and sheet left 20 give an xTrans of 235 under X, and 215 for any
        ' other usage.
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            'the screen intensity for best collection, needs to be calculated including the grid, so is calculated for the top of the worksheet
            'so need to add in the additional distance to the plotobjects.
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

        dvdata = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = dvdata.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reports 0, and the setter ignores the value it is given.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand


    End Sub

    ''' <summary>
    ''' Gives the band's text height as its vertical text height.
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
    ''' Swaps in the caller's section and settings objects in place of those the constructor
    ''' created. The section list argument is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub

    ''' <summary>
    ''' drawTheDataNow compares this value with "X" and "P" to decide whether the sheet offset is
    ''' added.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property


    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    ''' <summary>
    ''' Only stores the edit time; makeString does not write it.
    ''' </summary>
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property


    ''' <summary>
    ''' Builds three label styles from the current text settings and reads bandHeight at the time of
    ''' the call, so each style uses the height set before this call. The line-only style has zero
    ''' text height and no style name but keeps the text layer; the left style is built through the
    ''' right-hand settings method.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset,
                               1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset,
                               1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function
    ''' <summary>
    ''' Compared against bandLocationEnum.top when the heading is prepared.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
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

    ''' <summary>
    ''' Only stores the flag; nothing else here reads it.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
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
''' Declares the same thirteen field names that clsraw48 reads and writes through its data member:
''' two headings, a drawing id, text and heading layer, style and height, prefix, suffix, decimals
''' and row height.
''' </summary>
Public Class clsraw49Data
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

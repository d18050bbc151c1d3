' Defines one plot band for profile drawings. The band keeps its heading and text settings in
' data, saves and restores them as a pipe-delimited record, and works out its own height, top line
' and heading width. It draws its heading and horizontal frame through the shared drawing module
' and adds vertical leaders at each chainage position to plotobjects, which drawTheDataNow then
' shifts and hands to the caller. The plotting methods read topLineY and bottomLineY, so
' RowPositionBottom must be set and computeRowPositions run first. They also read basicSettings,
' so setCommonSettings must be called before them. Option Compare Text makes every string "=" test
' here case-insensitive.
Option Compare Text

Public Class clsraw44
    Implements IMultiPlotting
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the wider heading line, set by computeHeadingTextWidth or HeadingTextWidthValue; it
    ''' is 0 when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height used by computeRowPositions and the label styles; setdefaultbandheight forces it
    ''' to 0 when bands are omitted.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private bottomLineY, topLineY, datum As Double  ' bottomLineY and topLineY are the y coordinates of the bottom and top of the plot band
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    ''' <summary>
    ''' When true, plotVerticalFrameAndText runs its leaders past the band top up to each position's
    ''' maximum scaled Y, and the heading values passed on carry the same flag.
    ''' </summary>
    Private _lastPlotted As Boolean
    Public data As clsraw44Data
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' A value of 2 marks the heading frame as a top section in plotHeadingsAndHorFrame.
    ''' </summary>
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Builds the save record as FID followed by the 13 data fields, each ending in "|". A trailing
    ''' "|" therefore follows the last field, and breakString reads the fields back from index 1 in
    ''' the same order.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        ' // get ready to save multi_plotting
        Dim thestring As String
        thestring = FID & "|"
        With data
            thestring = thestring & .txtsHeading1 & "|"
            thestring = thestring & .txtsHeading2 & "|"
            thestring = thestring & .txtIDrawingID & "|"
            thestring = thestring & .cboTextLayer & "|"
            thestring = thestring & .cboTextStyle & "|"
            thestring = thestring & .txtDTextHeight & "|"
            thestring = thestring & .txtSTextPrefix & "|"
            thestring = thestring & .cboDecimals & "|"
            thestring = thestring & .txtSTextSuffix & "|"
            thestring = thestring & .txtDRowHeight & "|"
            thestring = thestring & .cboHeadingLayer & "|"
            thestring = thestring & .cboHeadingStyle & "|"
            thestring = thestring & .txtDHeadingHeight & "|"
        End With

        Return thestring
    End Function

    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' Index 0 of the split holds the FID, so field positions 1 to 13 match the order written
        ' by makeString.
        Dim substring() As String = Split(param, "|")
        ' A record with fewer fields would raise an index error on the first missing position.
        ' Resuming past each error leaves every field not present at its earlier value, such as
        ' the constructor defaults.
        On Error Resume Next
        With data
            .txtsHeading1 = substring(1)
            .txtsHeading2 = substring(2)
            ' Val returns 0 for text that does not start with a number, so a bad drawing ID
            ' becomes 0 rather than an error.
            .txtIDrawingID = Val(substring(3))
            .cboTextLayer = substring(4)
            .cboTextStyle = substring(5)
            .txtDTextHeight = substring(6)
            .txtSTextPrefix = substring(7)
            .cboDecimals = substring(8)
            .txtSTextSuffix = substring(9)
            .txtDRowHeight = substring(10)
            .cboHeadingLayer = substring(11)
            .cboHeadingStyle = substring(12)
            .txtDHeadingHeight = substring(13)
        End With
    End Sub

    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            FID = "profileBasicIDString44"
        End Get
    End Property
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        ' The prefix is joined to the first heading with no separator, so the default heading
        ' gives "Option 44Option 44" followed by two spaces and an empty second heading.
        Dim formString As String = "Option 44"
        formString = formString & data.txtsHeading1 & "  "
        formString = formString & data.txtsHeading2
        Return formString
    End Function
    ''' <summary>
    ''' Adds one vertical frame line per chainage position, using the layer of the basic line work.
    ''' A straight line is drawn when the position is not cranked or this is not the last band. A
    ''' three-segment bent leader is drawn when this is the last band and the cranked X differs from
    ''' the original X.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        '
        Dim nline As clsAutocadLine
        Dim ntext As clsAutocadText
        Dim secondBendYValue As Double
        Dim thirdBendYValue As Double
        Dim theOffsets As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' Offsets held in the common settings take priority; the local section settings are used
        ' only when the common dictionary is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            theOffsets = basicSettings.plotOffsetsSearchSortedDict
        Else
            theOffsets = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        '      ' create the plot objects

        For Each itemPair As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In theOffsets

            ' The 0.01 tolerance treats tiny cranking shifts as unshifted. Only the last plotted
            ' band bends its leaders, because only that band runs them above its top line.
            If (Math.Abs(itemPair.Value.crankedScalePosition - itemPair.Value.originalScaledPosition) > 0.01) And lastPlotted Then
                secondBendYValue = topLineY + basicSettingSection.data.txtDCrankingDistance1
                thirdBendYValue = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' When the second cranking distance would carry the bend past the position's
                ' maximum Y, the upper bend is pinned there and the lower bend is put halfway
                ' between. For example, topLineY 10, distances 2 and 6, and maximum 14 give a
                ' third bend of 16, clamped to 14, with the second bend at 10 + 0.5 × 4 = 12.
                If thirdBendYValue > itemPair.Value.maximumScaledYValue Then
                    thirdBendYValue = itemPair.Value.maximumScaledYValue
                    secondBendYValue = topLineY + 0.5 * (thirdBendYValue - topLineY)
                End If
                ' First segment: vertical at the cranked X from the band bottom to the lower bend.
                nline = New clsAutocadLine
                With nline
                    .x1 = itemPair.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    .y2 = secondBendYValue
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(nline)
                ' Second segment: slanted line from the cranked X at the lower bend to the
                ' original X at the upper bend.
                nline = New clsAutocadLine
                With nline
                    .x1 = itemPair.Value.crankedScalePosition
                    .y1 = secondBendYValue
                    .x2 = itemPair.Value.originalScaledPosition
                    .y2 = thirdBendYValue
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(nline)
                ' Third segment: vertical at the original X from the upper bend to the position's
                ' maximum scaled Y.
                nline = New clsAutocadLine
                With nline
                    .x1 = itemPair.Value.originalScaledPosition
                    .y1 = thirdBendYValue
                    .x2 = itemPair.Value.originalScaledPosition
                    .y2 = itemPair.Value.maximumScaledYValue
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(nline)

            Else

                nline = New clsAutocadLine
                With nline
                    .x1 = itemPair.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    ' Only the last band reaches the maximum Y; any other band stops its line at
                    ' its own top line.
                    If lastPlotted Then
                        .y2 = itemPair.Value.maximumScaledYValue
                    Else
                        .y2 = topLineY
                    End If
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(nline)

            End If

        Next

    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' With bands omitted there is no frame or heading to draw.
        If plottedInBands = False Then Exit Sub
        Dim hvalues As New clsProfilePlotHeadingValues
        With hvalues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The horizontal frame extends to the largest X plotted in the common settings, which
            ' is also used as the right offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            If bandLocation = 2 Then
                .topSection = True
            End If

        End With

        ' The heading values object carries the whole layout, including the plotobjects
        ' collection, so the shared routine can add its lines and text to this band's output.
        Call modSectionProfileDrawing.drawHeadingAndFrame(hvalues, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    ''' <summary>
    ''' Top of the band; computeRowPositions overwrites it from the bottom and band height.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            RowPositionTop = topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            RowPositionBottom = bottomLineY
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property
    Public Sub setUpData() Implements IMultiPlotting.setUpData
        ' if you need to do anything in particular to the data, typically just establish properly dimensioned arrays
    End Sub

    Public Sub New(ByVal formatting As String)
        data = New clsraw44Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight use the caller's default band height.
            .txtDRowHeight = 0#
            .txtsHeading1 = "Option 44"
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
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) _
             As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
    End Function

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            drawingID = data.txtIDrawingID
        End Get
        Set(ByVal Value As Integer)
            data.txtIDrawingID = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the band height. It is 0 when bands are omitted, otherwise the caller's default when
    ''' this band's own row height is below 0.0001, otherwise the band's own row height. For
    ''' example, with the default row height of 0 and a passed height of 8, the band is 8 high.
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
    ''' Measures both heading lines with the heading style and height and keeps the wider one. A
    ''' blank line, or a heading height of 0.001 or less, is skipped and counts as width 0, because
    ''' the local widths start at 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim theight As Double, width1 As Double, width2 As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, width1, theight)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, width2, theight)
            End If
            headingWidth = Math.Max(width1, width2)
        End If
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal Value As Double)
            headingWidth = Value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            bandHeight = _bandHeight
        End Get
        Set(ByVal Value As Double)
            _bandHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Places the top line from the bottom line. For example, a bottom of 50 and a band height of 8
    ''' give a top of 58. A height below 0.002 collapses the band so that top equals bottom, which
    ''' is the case when bands are omitted.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

        computeVCGradeAndLengPositions = lastPosition      ' no change here in this class!!

    End Function

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(ByVal Value As Boolean)
            _firstPlotted = Value
        End Set
    End Property

    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(ByVal Value As Boolean)
            _lastPlotted = Value
        End Set
    End Property
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                plottedInBands = False
            Else
                plottedInBands = True
            End If

        End Get
    End Property
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        ' if we need to do anything special here do it ... 

    End Sub
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition,
        ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


    End Sub
    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets plus the caller's
    ''' offsets. It then tags the collection with data linking it to the driveway and drawing IDs
    ''' and appends it to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double,
                        ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean,
                        ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' Usages "X" and "P" also shift by the sheet's left corner from the local settings. Under
        ' Option Compare Text, lower-case "x" and "p" match as well.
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
        ' The tagging string is built from the driveway ID and this band's drawing ID, so both
        ' must be set before drawing.
        Dim outString As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = outString.makeString
        plotting.Add(plotobjects)
    End Sub
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            distanceAboveDatum = 0      ' not processed or used in this case
        End Get
        Set(ByVal Value As Double)
        End Set
    End Property
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' Vertical text in this band uses the band's ordinary text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        bandVerticalTextHeight = data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        ' nothing to put here as this usage applies to profiles and there is no Sect offset as such.
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    ''' <summary>
    ''' Replaces the settings objects created in the constructor with the shared ones supplied by
    ''' the caller. From then on, chkOmitBands, cranking distances and sheet offsets come from the
    ''' shared settings.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics,
                                    ByVal section As clsSection2,
                          ByVal xsectGlobals As clsXsectGlobals1,
                          ByVal xsectlocal As clsXsectLocal2,
                           ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics

    End Sub

    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            CurrentUsage = _CurrentUsage
        End Get
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        'for single layer items access the layer here.
    End Function

    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            dateTimeofEdit = _editDateTime
        End Get
        Set(ByVal Value As String)
            _editDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds three label styles: centred text, a line-only style with zero text sizes and empty
    ''' style names, and a right-aligned text style. Each style copies bandHeight at call time, so
    ''' the band height must be set before this runs.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        With textStyle
            Call .addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset,
                    1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        End With
        lineOnlyStyle = New clsPlotDrawAllItems
        With lineOnlyStyle
            ' All text values are 0 or empty, so this style carries only the band height and the
            ' layer.
            Call .addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        End With
        leftTextStyle = New clsPlotDrawAllItems
        With leftTextStyle
            Call .addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset,
                    1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
        End With
    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double,
                                    ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            bandLocation = _bandLocation
        End Get
        Set(ByVal Value As Integer)
            _bandLocation = Value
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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            drawTopDownLeaders = _drawDownTopLeaders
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
    Public Sub createPlotLists(ByVal Globals As torriRia.clsObjGlobals) Implements torriRia.IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements torriRia.IMultiPlotting.returnPlotListName

    End Function
End Class

''' <summary>
''' Field set for one band record, in the same order that makeString writes and breakString reads.
''' </summary>
Public Class clsraw45Data
    Public txtsHeading1 As String                                  ' used for heading
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer                           ' identifies drawing
    Public cboTextLayer As String                                  ' variables for text
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double                                  ' vertical band height if desired
    Public cboHeadingLayer As String                               ' used for heading text
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double
End Class

' Builds one band of a profile or cross-section plot, holding a heading and frame lines in clsRaw,
' plus a plain settings record, clsProfileViewportData. Settings live in data and round-trip
' through the pipe-delimited makeString and breakString. A caller first hands over shared settings
' with setCommonSettings and passInSectionClasses, sets the bottom row position, then calls
' setdefaultbandheight and computeRowPositions to fix the band's top. computeHeadingTextWidth
' measures the headings, and the plotting subs add lines to plotobjects. drawTheDataNow then sets
' that collection's translation and XDATA and appends it to the output list. Option Compare Text
' makes every string test here, such as chkOmitBands = "1" and CurrentUsage = "X",
' case-insensitive.
Option Compare Text

Imports torriRia.modPublics

''' <summary>
''' Implements IMultiPlotting for one band, whose geometry is only bottomLineY and topLineY and
''' whose output goes into the single plotobjects collection.
''' </summary>
Public Class clsRaw
    Implements IMultiPlotting

    ''' <summary>
    ''' The constructor creates fresh instances of these three sections, and passInSectionClasses
    ''' replaces them with the caller's. basicSettingSection supplies chkOmitBands, the cranking
    ''' distances and the text offset used below.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Set by computeHeadingTextWidth or HeadingTextWidthValue, and forced to zero when bands are
    ''' omitted.
    ''' </summary>
    Dim headingWidth As Double
    '4.0.212  complete re-write of heading drawing sub
    Dim basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Written by setdefaultbandheight or the bandHeight property, and zero when bands are omitted.
    ''' </summary>
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' The caller sets bottomLineY through RowPositionBottom. topLineY is then derived from it in
    ''' computeRowPositions, unless RowPositionTop overrides it.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double
    ''' <summary>
    ''' Every line drawn by this band is added here. drawTheDataNow later sets its translation and
    ''' appends it to the caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Filled from the module value profilePlotHeadingClearance in the constructor and passed on to
    ''' heading drawing.
    ''' </summary>
    Dim headingCLearance As Double
    '****************************************************************************************
    '4.0.212  complete re-write of heading drawing sub
    Dim _firstPlotted As Boolean
    Dim _lastPlotted As Boolean
    '5.1.533
    Public data As clsRawData
    ''' <summary>
    ''' Only the values "X" and "P" select the sheet-offset translation in drawTheDataNow.
    ''' </summary>
    Dim _CurrentUsage As String
    '5.1.555
    Public section As clsSection2
    '5.1.548
    Dim _editDateTime As String
    '5.1.720
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    '5.1.837
    Dim _bandLocation As Integer
    Dim _drawDownTopLeaders As Boolean
#Region "Get and Set values for string"
    ''' <summary>
    ''' Joins FID and thirteen settings with "|", leaving a trailing separator. That puts FID at
    ''' index 0 and the settings at indices 1 to 13, which is the order breakString reads back, so
    ''' both methods must change together.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim sb As String = FID & "|"
        sb &= data.txtsHeading1 & "|"
        sb &= data.txtsHeading2 & "|"
        sb &= data.txtIDrawingID & "|"
        sb &= data.cboTextLayer & "|"
        sb &= data.cboTextStyle & "|"
        sb &= data.txtDTextHeight & "|"
        sb &= data.txtSTextPrefix & "|"
        sb &= data.cboDecimals & "|"
        sb &= data.txtSTextSuffix & "|"
        sb &= data.txtDRowHeight & "|"
        sb &= data.cboHeadingLayer & "|"
        sb &= data.cboHeadingStyle & "|"
        sb &= data.txtDHeadingHeight & "|"

        Return sb
    End Function

    ''' <summary>
    ''' On Error Resume Next makes each failing assignment skip silently. A short string such as
    ''' "id|A|B" sets the two headings, then every later index is out of range, so those fields keep
    ''' their previous values. CDbl on non-numeric text fails the same way, while Val returns 0
    ''' instead of failing. Index 0, the FID, is not read.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim ss() As String = Split(param, "|")
        On Error Resume Next

        data.txtsHeading1 = ss(1)
        data.txtsHeading2 = ss(2)
        data.txtIDrawingID = Val(ss(3))
        data.cboTextLayer = ss(4)
        data.cboTextStyle = ss(5)
        data.txtDTextHeight = CDbl(ss(6))
        data.txtSTextPrefix = ss(7)
        data.cboDecimals = ss(8)
        data.txtSTextSuffix = ss(9)
        data.txtDRowHeight = CDbl(ss(10))
        data.cboHeadingLayer = ss(11)
        data.cboHeadingStyle = ss(12)
        data.txtDHeadingHeight = CDbl(ss(13))
    End Sub

    ''' <summary>
    ''' Constant tag written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString"
        End Get
    End Property

    ''' <summary>
    ''' Builds a one-line label. The headings are appended straight after "Option 40" with no space,
    ''' so headings "VC Schematic" and "" give "Option 40VC Schematic" followed by two spaces.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        '4.0.617
        Dim ss As String = "Option 40"
        ss &= data.txtsHeading1 & "  "
        ss &= data.txtsHeading2
        Return ss
    End Function
#End Region

#Region "Profile plotting"

    ''' <summary>
    ''' Draws one vertical leader per chainage position, taken from the common settings' sorted
    ''' dictionary, or from the local section's when the common one is Nothing.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'PROFILE FRAME LINE????????????
        Dim line1 As clsAutocadLine
        Dim ptext As clsAutocadText
        Dim chainageDictionary As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
            If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
                chainageDictionary = basicSettings.plotOffsetsSearchSortedDict
            Else
                chainageDictionary = localSettingsSection.plotOffsetsSearchSortedDict
            End If
            For Each baslinedisp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chainageDictionary
                ' A position counts as cranked when its cranked and original scaled x differ by
                ' more than 0.01. Only the last plotted band draws the cranked dog-leg, and
                ' because And is not short-circuiting, both sides are always evaluated.
                If Math.Abs(baslinedisp.Value.crankedScalePosition - baslinedisp.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                    ' Both cranking levels are measured upward from the top of this band.
                    Dim ylevelpositionCranked As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                    Dim ylevelpositionMap As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                    ' The map level is clamped to the highest y at this chainage, and the cranked
                    ' level is moved halfway between the band top and that clamp. For example,
                    ' with topLineY 100, distances 5 and 10 and a maximum y of 106, the map level
                    ' 110 becomes 106 and the cranked level becomes 103.
                    If ylevelpositionMap > baslinedisp.Value.maximumScaledYValue Then
                        ylevelpositionMap = baslinedisp.Value.maximumScaledYValue
                        ylevelpositionCranked = topLineY + 0.5 * (ylevelpositionMap - topLineY)
                    End If
                    ' The first of three segments rises vertically at the cranked x from the band
                    ' bottom to the cranked level. A diagonal then runs to the original x at the
                    ' map level, and a vertical continues up to the maximum y.
                    line1 = New clsAutocadLine
                    line1.x1 = baslinedisp.Value.crankedScalePosition
                    line1.x2 = line1.x1
                    line1.y1 = bottomLineY
                    line1.y2 = ylevelpositionCranked
                    line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(line1)
                    'transition line
                    line1 = New clsAutocadLine
                    line1.x1 = baslinedisp.Value.crankedScalePosition
                    line1.y1 = ylevelpositionCranked
                    line1.x2 = baslinedisp.Value.originalScaledPosition
                    line1.y2 = ylevelpositionMap
                    line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(line1)
                    'transition line
                    line1 = New clsAutocadLine
                    line1.x1 = baslinedisp.Value.originalScaledPosition
                    line1.y1 = ylevelpositionMap
                    line1.x2 = baslinedisp.Value.originalScaledPosition
                    line1.y2 = baslinedisp.Value.maximumScaledYValue
                    line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(line1)
                Else
                    ' Positions that are not cranked, or any band that is not last, get a single
                    ' vertical at the cranked x.
                    line1 = New clsAutocadLine
                    line1.x1 = baslinedisp.Value.crankedScalePosition
                    line1.x2 = line1.x1
                    line1.y1 = bottomLineY
                    ' Only the last plotted band extends the leader up to the profile's maximum y;
                    ' other bands stop it at their own top line.
                    If lastPlotted Then
                        line1.y2 = baslinedisp.Value.maximumScaledYValue
                    Else
                        line1.y2 = topLineY
                    End If
                    line1.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(line1)
                End If
            Next baslinedisp
    End Sub

    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it copies this band's geometry, heading text
    ''' and layers into one value object for drawHeadingAndFrame. _MaxXValue and rightXOffset both
    ''' take maximumXValuePlotted, so the frame's right edge is the furthest plotted x.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub
        Dim headdata As New clsProfilePlotHeadingValues
        With headdata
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
            ._bandHeight = _bandHeight  '4.0.292
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
        End With
        '5.1.866 assume top level plot for heading settings
        drawHeadingAndFrame(headdata, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Read back after computeRowPositions. A set here is overwritten by the next
    ''' computeRowPositions call.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' The caller must set this before computeRowPositions, because the top line is derived from
    ''' it.
    ''' </summary>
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
    ''' Fills data with default settings and creates an empty plot collection that updates both
    ''' lines and text. formatting is only passed to the new local section.
    ''' </summary>
    Public Sub New(formatting As String)
        data = New clsRawData
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "VC Schematic"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        '4.1.058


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

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Returns False and leaves the ByRef extents untouched, so this band contributes no extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function


    ''' <summary>
    ''' Must run before any plotting call, since basicSettings is dereferenced there.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Backed by data.txtIDrawingID, which is also serialised as field 3 and written into the XDATA
    ''' by drawTheDataNow.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' When bands are omitted, the height is zero. A row height below 0.0001 counts as unset and
    ''' the passed default is used instead: txtDRowHeight 0 with bandHeight 8 gives 8, while
    ''' txtDRowHeight 12 gives 12.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        '4.0.055 allow no bands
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

    '------------------------------------------------
    '4.0.212  complete re-write of heading drawing sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        '5.1.353
        Dim trdHeadingWidth1 As Double
        Dim trdHeadingWidth2 As Double
        Dim trdHeadingGapSize As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, trdHeadingWidth1, trdHeadingGapSize)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, trdHeadingWidth2, trdHeadingGapSize)
            End If
            headingWidth = Math.Max(trdHeadingWidth1, trdHeadingWidth2)
        End If

    End Sub

    ''' <summary>
    ''' A set replaces the measured width until computeHeadingTextWidth runs again.
    ''' </summary>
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

    '------------------------------------------------------
    '4.0.292  PREVIOUSLY ERROR  resetting top line 
    '------------------------------------------------------
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        '4.0.055
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            '4.0.292
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    '------------------------------------------------------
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
    ''' Uses the same chkOmitBands test as setdefaultbandheight and computeHeadingTextWidth, so all
    ''' three agree on whether bands exist.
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
    ''' Sets the collection's translation, tags it with XDATA built from the driveway ID and drawing
    ''' ID, and appends plotobjects itself to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim xdata As clsDriveXDATA

        ' "X" and "P" also add the local section's sheet left x and y. Under Option Compare Text,
        ' "x" and "p" match as well.
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            End With
        Else
            'only true when sections
            'for sections NO ddatum level as in this case datum set by default in levels object
            'the translate represents x offset ie left side of band
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If

        xdata = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Always reports 0, and any assigned value is discarded.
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
    ''' The band's vertical text height is simply the configured data text height.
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
    ''' <summary>
    ''' Replaces the sections created in the constructor with the caller's shared instances, so
    ''' later reads of chkOmitBands and the sheet offsets see the caller's settings.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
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

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' Reads Me.bandHeight, so call it after setdefaultbandheight; otherwise the styles capture 0
    ''' or a stale height. textStyle and leftTextStyle share the text height, offset, layer and
    ''' style. lineOnlyStyle passes zeros and empty layer and style names, with only the text layer
    ''' as its last argument.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles


        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
            Me.bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, Me.bandHeight, "", "", data.cboTextLayer)
        'not rotated
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
            Me.bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub

    ''' <summary>
    ''' Returns the default False and leaves miny unchanged.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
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
'-------------------------------
'5.1.575
Public Class clsProfileViewportData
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
    ''' <summary>
    ''' The heading layer alone starts as "0". The other strings start as Nothing, and the numbers
    ''' start at 0.
    ''' </summary>
    Public cboHeadingLayer As String = "0"
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double
    '5.1.833
    Public txtdleftwidth As Double = zdat.myU.Value(15, 40)
    Public txtdrightwidth As Double = zdat.myU.Value(15, 40)
    '5.1.830
    Public chkOutLineOnly As String
    '5.1.837
    Public cboLocation As String   'a string not an integer
End Class

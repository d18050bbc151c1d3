' Defines a band row for a profile or cross-section plot that draws only frame geometry: a heading
' block, horizontal frame lines and vertical station lines, with no data values. Its settings live
' in a data object that is saved to and restored from a pipe-delimited string. The drawing methods
' read shared state that other calls set first. setCommonSettings and passInSectionClasses supply
' the settings objects, setdefaultbandheight and computeRowPositions fix the row's vertical extent
' from its bottom line, and computeHeadingTextWidth sizes the heading. The plot methods then add
' lines to plotobjects, which drawTheDataNow positions on the sheet and appends to the caller's
' list.
Option Compare Text
''' <summary>
''' Implements IMultiPlotting so a caller can drive this row like any other band row; members with
''' empty bodies return their type's default value.
''' </summary>
Public Class clsraw74
    Implements IMultiPlotting
    ''' <summary>
    ''' These three settings sections are placeholders created in the constructor;
    ''' passInSectionClasses replaces them with the caller's shared instances.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Set to the wider heading line by computeHeadingTextWidth, or directly through
    ''' HeadingTextWidthValue, and passed to the heading drawer.
    ''' </summary>
    Dim headingWidth As Double
    Dim basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Row depth chosen by setdefaultbandheight; computeRowPositions adds it to bottomLineY to get
    ''' topLineY.
    ''' </summary>
    Dim _bandHeight As Double
    Dim _datumLevel As Double
    ''' <summary>
    ''' Bottom and top frame lines of the row in plot units; the bottom comes from RowPositionBottom
    ''' and the top is derived from it.
    ''' </summary>
    Dim bottomLineY As Double
    Dim topLineY As Double
    Dim datum As Double
    ''' <summary>
    ''' Collects every line this row draws; drawTheDataNow gives it the sheet translation and hands
    ''' it to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Dim headingCLearance As Double
    Dim _firstPlotted As Boolean
    ''' <summary>
    ''' When set, station lines run up to each station's maximum Y and cranked leaders are drawn
    ''' instead of stopping at the row top.
    ''' </summary>
    Dim _lastPlotted As Boolean
    Public data As clsraw74Data
    ''' <summary>
    ''' A value of "X" or "P" makes drawTheDataNow add the sheet's left corner to the translation.
    ''' </summary>
    Dim _CurrentUsage As String
    Public section As clsSection2 'With XCollect-multi plot handling added in v8.3 this is used for cross sections
    Dim _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' A value of 2 makes plotHeadingsAndHorFrame draw the heading as a top section.
    ''' </summary>
    Dim _bandLocation As Integer

    Dim _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Writes FID first and then thirteen settings in a fixed order, each followed by "|";
    ''' breakString depends on this exact order. Because of the trailing separator, Split returns
    ''' fifteen parts: FID at index 0, the settings at 1 to 13, and an empty string at 14.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim holdstring As String = FID & "|"
        holdstring &= data.txtsHeading1 & "|"
        holdstring &= data.txtsHeading2 & "|"
        holdstring &= data.txtIDrawingID & "|"
        holdstring &= data.cboTextLayer & "|"
        holdstring &= data.cboTextStyle & "|"
        holdstring &= data.txtDTextHeight & "|"
        holdstring &= data.txtSTextPrefix & "|"
        holdstring &= data.cboDecimals & "|"
        holdstring &= data.txtSTextSuffix & "|"
        holdstring &= data.txtDRowHeight & "|"
        holdstring &= data.cboHeadingLayer & "|"
        holdstring &= data.cboHeadingStyle & "|"
        holdstring &= data.txtDHeadingHeight & "|"
        Return holdstring
    End Function

    ''' <summary>
    ''' Index 0 holds FID and is skipped, so the fields are read from 1 to 13 in the order
    ''' makeString writes them.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim temp() As String
        temp = Split(param, "|")
        ' With Resume Next, a line that fails is skipped and its field keeps its earlier value,
        ' usually the constructor default. A line can fail because the string has too few parts or
        ' because CDbl cannot parse the text.
        On Error Resume Next

        data.txtsHeading1 = temp(1)
        data.txtsHeading2 = temp(2)
        ' Val reads leading digits and does not raise an error on text, so "12abc" gives 12 and
        ' "abc" gives 0.
        data.txtIDrawingID = Val(temp(3))
        data.cboTextLayer = temp(4)
        data.cboTextStyle = temp(5)
        data.txtDTextHeight = CDbl(temp(6))
        data.txtSTextPrefix = temp(7)
        data.cboDecimals = temp(8)
        data.txtSTextSuffix = temp(9)
        data.txtDRowHeight = CDbl(temp(10))
        data.cboHeadingLayer = temp(11)
        data.cboHeadingStyle = temp(12)
        data.txtDHeadingHeight = CDbl(temp(13))
    End Sub

    ''' <summary>
    ''' Fixed identifier that makeString writes as the first field, which tags the saved string with
    ''' this row type.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString74"
        End Get
    End Property

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim formString As String = "Option 74"
        formString &= data.txtsHeading1 & "  "
        formString &= data.txtsHeading2
        Return formString
    End Function

    ''' <summary>
    ''' Draws one vertical line, or a three-segment cranked leader, at each station position.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim verticalLine As clsAutocadLine
        Dim verticalText As clsAutocadText
        ' Station positions come from the common settings' dictionary when one is set, and
        ' otherwise from the local section settings.
        Dim sortChainages As Generic.SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict Is Nothing = False Then
            sortChainages = basicSettings.plotOffsetsSearchSortedDict
        Else
            sortChainages = localSettingsSection.plotOffsetsSearchSortedDict()
        End If

        For Each stationKVP In sortChainages
            ' A crank is drawn only when the row is the last one plotted and the station's cranked
            ' position is more than 0.01 from its original position. The leader then rises at the
            ' cranked x to crankHeight1, runs diagonally to the original x at crankHeight2, and
            ' rises again to the station's maximum Y.
            If Math.Abs(stationKVP.Value.crankedScalePosition - stationKVP.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                Dim crankHeight1 As Double
                Dim crankHeight2 As Double
                crankHeight1 = topLineY + basicSettingSection.data.txtDCrankingDistance1
                crankHeight2 = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' The crank is capped below the station's maximum Y. For example, with topLineY
                ' 100, crank distances 2 and 5 and maximum Y 103, crankHeight2 becomes 103 and
                ' crankHeight1 becomes 100 + 3 × 0.5 = 101.5.
                If crankHeight2 > stationKVP.Value.maximumScaledYValue Then
                    crankHeight2 = stationKVP.Value.maximumScaledYValue
                    crankHeight1 = topLineY + (crankHeight2 - topLineY) * 0.5  'introduced in v8
                End If
                verticalLine = New clsAutocadLine
                verticalLine.x1 = stationKVP.Value.crankedScalePosition
                verticalLine.x2 = verticalLine.x1
                verticalLine.y1 = bottomLineY
                verticalLine.y2 = crankHeight1
                verticalLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(verticalLine)
                verticalLine = New clsAutocadLine
                verticalLine.x1 = stationKVP.Value.crankedScalePosition
                verticalLine.y1 = crankHeight1
                verticalLine.x2 = stationKVP.Value.originalScaledPosition
                verticalLine.y2 = crankHeight2
                verticalLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(verticalLine)
                verticalLine = New clsAutocadLine
                verticalLine.x1 = stationKVP.Value.originalScaledPosition
                verticalLine.y1 = crankHeight2
                verticalLine.x2 = stationKVP.Value.originalScaledPosition
                verticalLine.y2 = stationKVP.Value.maximumScaledYValue
                verticalLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(verticalLine)
            Else
                verticalLine = New clsAutocadLine
                verticalLine.x1 = stationKVP.Value.crankedScalePosition
                verticalLine.x2 = verticalLine.x1
                verticalLine.y1 = bottomLineY
                If lastPlotted = True Then
                    verticalLine.y2 = stationKVP.Value.maximumScaledYValue
                Else
                    verticalLine.y2 = topLineY
                End If
                verticalLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(verticalLine)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Copies this row's geometry and heading settings into a clsProfilePlotHeadingValues object
    ''' and lets modSectionProfileDrawing.drawHeadingAndFrame draw the heading and horizontal frame
    ''' into plotobjects.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        ' Nothing is drawn when bands are omitted, matching the zero band height and zero heading
        ' width set elsewhere in that case.
        If plottedInBands = False Then Exit Sub

        Dim headingValues As New clsProfilePlotHeadingValues

        With headingValues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The plotted maximum X serves as both the frame's right end and its right offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            If bandLocation = 2 Then .topSection = True
        End With
        modSectionProfileDrawing.drawHeadingAndFrame(headingValues, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub

    ''' <summary>
    ''' Exposes topLineY; a later call to computeRowPositions overwrites any value set here.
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
    ''' The caller sets the row's bottom line here, and computeRowPositions builds the top from it.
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
    ''' Seeds default text and heading settings. A row height of 0 makes setdefaultbandheight fall
    ''' back to the common band height.
    ''' </summary>
    Public Sub New(formatting As String)
        data = New clsraw74Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 74"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5

        End With
        ' The heading clearance is copied once at construction, so later changes to
        ' profilePlotHeadingClearance do not reach this row.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        ' Placeholder sections so the settings fields are not Nothing before passInSectionClasses
        ' runs; formatting is passed only to the local section.
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)


    End Sub

    Public Function addAlignmentToList(list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function


    ''' <summary>
    ''' Must run before plotVerticalFrameAndText and plotHeadingsAndHorFrame, which both read
    ''' basicSettings.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings

    End Sub

    ''' <summary>
    ''' Backed by data.txtIDrawingID, so the value is also saved by makeString and written into the
    ''' XDATA in drawTheDataNow.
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
    ''' If bands are omitted the height is 0. Otherwise the row's own height is used when it is at
    ''' least 0.0001. For example, a row height of 0 with a common height of 10 gives 10, and a row
    ''' height of 6 gives 6.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSection.data.chkOmitBands = "1" Then _bandHeight = 0 : Exit Sub
        If data.txtDRowHeight < 0.0001 Then 'all bands will have a common depth unless drive is set to different depth. The 0.0001 is tiny number below which drives row depth is NOT SET and uses common height
            _bandHeight = bandHeight
        Else
            _bandHeight = data.txtDRowHeight
        End If
    End Sub

    ''' <summary>
    ''' Measures both heading lines with clsACW.textSize in the heading style and height and keeps
    ''' the wider one. The second output of textSize is discarded.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then headingWidth = 0 : Exit Sub
        Dim HW, HW2, temp As Double
        ' A blank line, or a heading height of 0.001 or less, is not measured and counts as width
        ' 0, so two blank lines give a width of 0.
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, HW, temp)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, HW2, temp)
        End If
        headingWidth = Math.Max(HW, HW2)
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) _
        Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    ''' <summary>
    ''' Holds the value chosen by setdefaultbandheight; createDefaultLabelStyles reads it through
    ''' this property.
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
    ''' Needs bottomLineY and _bandHeight set first. Heights below 0.002 collapse the row so its top
    ''' equals its bottom; for example, bottom 50 with band 12 gives a top of 62.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Returns the position it was given unchanged, so this row takes up no space in the grade and
    ''' length layout.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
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
    ''' True unless the basic settings' omit-bands flag is the string "1".
    ''' </summary>
    ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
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
    ''' Sets the collection's translation and appends it to the caller's plotting list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' Option Compare Text makes these comparisons ignore case, so "x" and "p" also match. For
        ' example, corner 10, page 200, xoffset 5 and sheet left 30 give an xTrans of 245 for
        ' usage "X" and 215 for any other usage.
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

        ' Builds an XDATA string from the driveway ID and this row's drawing ID and attaches it to
        ' everything in the collection.
        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reads 0, and the setter discards the value it is given.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum

        Get
            Return 0
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Uses the row's text height as the band's vertical text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'no data associated with a raw row so no section to draw

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Replaces the constructor's placeholder sections with the caller's instances; sectionlist is
    ''' not stored.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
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

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Builds three styles from the row's text settings and the current bandHeight, so it should
    ''' run after setdefaultbandheight for the styles to use the final height.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset,
                                        1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        ' This style has zero text height, no text style and only the text layer.
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0,
                                         bandHeight, "", "", data.cboTextLayer)

        ' Same inputs as textStyle but built with addPlotSettingsRight, and with no second layer
        ' argument.
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset,
                                    1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where 2 marks the top section.
    ''' </summary>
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

    ''' <summary>
    ''' Only stored here; none of this class's drawing methods read it.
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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class
''' <summary>
''' Holds the same thirteen settings, under the same names, that clsraw74 serializes, as plain
''' public fields with no validation.
''' </summary>
Public Class clsraw75Data

    Public txtsHeading1 As String
    Public txtsHeading2 As String
    ''' <summary>
    ''' Stored as an Integer, which is why breakString passes it through Val.
    ''' </summary>
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    ''' <summary>
    ''' Values below 0.0001 mean "use the common band height" in setdefaultbandheight.
    ''' </summary>
    Public txtDRowHeight As Double
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    ''' <summary>
    ''' A heading height of 0.001 or less stops computeHeadingTextWidth from measuring the heading
    ''' lines.
    ''' </summary>
    Public txtDHeadingHeight As Double

End Class

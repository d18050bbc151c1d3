' Draws one band row of a profile or cross-section plot that holds only frame lines and headings,
' with no data values. The constructor fills in default settings, and makeString and breakString
' turn those settings into a pipe-separated string and back. setCommonSettings must run before the
' plot methods because they dereference basicSettings. setdefaultbandheight must come before
' computeRowPositions, which derives the row's top Y from its bottom Y. The lines and headings go
' into plotobjects, and drawTheDataNow then offsets that collection, tags it and adds it to the
' caller's list. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text

Public Class clsraw80
    Implements IMultiPlotting

    ''' <summary>
    ''' Fills in default text and heading settings. A row height of 0 makes setdefaultbandheight
    ''' fall back to the height it is given. The settings-section objects made here are replaced
    ''' whenever passInSectionClasses is called.
    ''' </summary>
    Public Sub New(formatting As String)
        MyBase.New()
        data = New clsraw80Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 80"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        headingCLearance = modConstants.profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub

    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the wider heading line, set by computeHeadingTextWidth or HeadingTextWidthValue and
    ''' handed to the heading drawer.
    ''' </summary>
    Dim headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Scaled Y of this row's bottom frame line; topLineY below is the top line, derived from it by
    ''' computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Gap between the heading text and the frame, taken from modConstants.
    ''' </summary>
    Dim headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public data As clsraw80Data

    ''' <summary>
    ''' Field 0 is FID and fields 1 to 13 are the data values in the order breakString reads them.
    ''' The trailing separator adds an empty last field, and any change of order here must be
    ''' matched in breakString.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim fS As String
        fS = FID & "|"
        fS = fS & data.txtsHeading1 & "|"
        fS = fS & data.txtsHeading2 & "|"
        fS = fS & data.txtIDrawingID & "|"
        fS = fS & data.cboTextLayer & "|"
        fS = fS & data.cboTextStyle & "|"
        fS = fS & data.txtDTextHeight & "|"
        fS = fS & data.txtSTextPrefix & "|"
        fS = fS & data.cboDecimals & "|"
        fS = fS & data.txtSTextSuffix & "|"
        fS = fS & data.txtDRowHeight & "|"
        fS = fS & data.cboHeadingLayer & "|"
        fS = fS & data.cboHeadingStyle & "|"
        fS = fS & data.txtDHeadingHeight & "|"
        Return fS
    End Function

    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim bits() As String
        ' A string built by makeString splits into 15 elements; the FID at index 0 is never read
        ' back.
        bits = Split(param, "|", , vbTextCompare)
        ' A shorter string, or a value that will not convert to a field's type, raises an error
        ' that is skipped, so those fields keep their current values, such as the constructor
        ' defaults.
        On Error Resume Next
        With data
            .txtsHeading1 = bits(1)
            .txtsHeading2 = bits(2)
            ' Val turns a non-numeric drawing ID into 0 instead of raising an error.
            .txtIDrawingID = Val(bits(3))
            .cboTextLayer = bits(4)
            .cboTextStyle = bits(5)
            .txtDTextHeight = bits(6)
            .txtSTextPrefix = bits(7)
            .cboDecimals = bits(8)
            .txtSTextSuffix = bits(9)
            .txtDRowHeight = bits(10)
            .cboHeadingLayer = bits(11)
            .cboHeadingStyle = bits(12)
            .txtDHeadingHeight = bits(13)
        End With
    End Sub

    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString80"
        End Get
    End Property

    ''' <summary>
    ''' Label for this row in the form's list: the fixed text, then heading 1 and two spaces, then
    ''' heading 2.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim fS As String
        fS = "Option 80"
        fS = fS & data.txtsHeading1 & "  "
        fS = fS & data.txtsHeading2
        Return fS
    End Function

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim lineToPlot As clsAutocadLine, lineTexttoPLot As clsAutocadText
        Dim offsetsPlottingLocalData As System.Collections.Generic.SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' The offset dictionary in the shared settings, when present, takes precedence over the
        ' one computed from the local cross-section settings.
        If basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            offsetsPlottingLocalData = localSettingsSection.plotOffsetsSearchSortedDict()
        Else
            offsetsPlottingLocalData = basicSettings.plotOffsetsSearchSortedDict
        End If

        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In offsetsPlottingLocalData
            'vertical line first
            If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                Dim cy, ct As Double
                cy = topLineY + basicSettingSection.data.txtDCrankingDistance1
                ct = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Keeps the slant from ending above the position's maximum Y and moves the bend
                ' point to halfway between the row top and that maximum. For example, with top 10,
                ' distances 2 and 5 and maximum 13, ct of 15 becomes 13 and cy becomes 11.5.
                If ct > kvp.Value.maximumScaledYValue Then
                    ct = kvp.Value.maximumScaledYValue
                    cy = topLineY + 0.5 * (ct - topLineY)
                End If

                lineToPlot = New clsAutocadLine
                lineToPlot.x1 = kvp.Value.crankedScalePosition
                lineToPlot.x2 = lineToPlot.x1
                lineToPlot.y1 = bottomLineY
                lineToPlot.y2 = cy
                lineToPlot.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineToPlot)

                lineToPlot = New clsAutocadLine
                lineToPlot.x1 = kvp.Value.crankedScalePosition
                lineToPlot.y1 = cy
                lineToPlot.x2 = kvp.Value.originalScaledPosition
                lineToPlot.y2 = ct
                lineToPlot.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineToPlot)

                lineToPlot = New clsAutocadLine
                lineToPlot.x1 = kvp.Value.originalScaledPosition
                lineToPlot.y1 = ct
                lineToPlot.x2 = kvp.Value.originalScaledPosition
                lineToPlot.y2 = kvp.Value.maximumScaledYValue
                lineToPlot.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineToPlot)
            Else
                lineToPlot = New clsAutocadLine
                lineToPlot.x1 = kvp.Value.crankedScalePosition
                lineToPlot.x2 = lineToPlot.x1
                lineToPlot.y1 = bottomLineY
                ' Only the last plotted row takes the line up to the position's maximum Y; other
                ' rows stop at their own top line.
                If lastPlotted Then
                    lineToPlot.y2 = kvp.Value.maximumScaledYValue
                Else
                    lineToPlot.y2 = topLineY
                End If
                lineToPlot.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineToPlot)
            End If

        Next

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' When bands are omitted no heading or frame is drawn, in line with the zero band height
        ' and heading width set for that case.
        If Not plottedInBands Then Exit Sub
        ' Hands the row geometry, heading text and styling to the heading values object, along
        ' with this row's own plotobjects collection.
        Dim pl As New clsProfilePlotHeadingValues
        With pl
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
            ' The plot's maximum X is used both as the right offset and as the maximum X value.
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' A bandLocation of 2 marks this row as the top section; other values leave the flag
            ' untouched here.
            If bandLocation = 2 Then .topSection = True
        End With
        drawHeadingAndFrame(pl, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    ''' <summary>
    ''' Empty, like the other members below without bodies, so this row draws no profile line.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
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
    ''' These Boolean functions have empty bodies and return False, so this row reports no
    ''' alignment, layer or surface as added or used.
    ''' </summary>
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
    ''' Both extent functions return False and leave the ByRef values as the caller passed them.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
    End Function
    ''' <summary>
    ''' Stores the shared plot data that plotVerticalFrameAndText and plotHeadingsAndHorFrame
    ''' dereference, so it must be called before either of them.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' With omitted bands the height is 0. Otherwise this row's own height is used when it is at
    ''' least 0.0001, and the passed default when it is not. For example, own height 0 with default
    ''' 6 gives 6, while own height 4 gives 4.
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
    ''' Keeps the wider of the widths clsACW.textSize returns for the two heading lines. A blank
    ''' line, or a heading height of 0.001 or less, leaves that width at 0, and omitted bands force
    ''' the whole width to 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim w1 As Double, w2 As Double, h As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, w1, h)
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, w2, h)
        headingWidth = Math.Max(w1, w2)
    End Sub
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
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
    ''' The top line sits one band height above the bottom, so bottom 20 with band 7 gives top 27. A
    ''' band under 0.002 collapses the row so that top equals bottom, and the bottom must be set
    ''' first.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Returns lastPosition unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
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
    ''' Reads the same chkOmitBands flag that zeroes the band height and heading width.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                'all set to zero height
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
    ''' Offsets the collection by the corner and page offsets plus the passed offsets. For usage X
    ''' or P, compared without case, the sheet's left X and Y from the local section settings are
    ''' added too. The collection is then tagged with an XData string built from the driveway and
    ''' drawing IDs, and this same instance is appended on every call.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim driveID As clsDriveXDATA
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

        driveID = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = driveID.makeString()
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always returns 0 and discards any value assigned.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)
            'nothing
        End Set
    End Property
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub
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
    ''' Swaps the constructor's settings objects for the caller's. Later reads of chkOmitBands,
    ''' cranking distances, top settings and sheet offsets then come from these.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Usage code tested in drawTheDataNow; only X and P add the sheet offsets.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2
    ''' <summary>
    ''' Has no body, so it returns Nothing.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
    End Function
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    Private _editDateTime As String

    ''' <summary>
    ''' Builds three label styles from the text settings: a text style, a line-only style with zero
    ''' text values, and one made through addPlotSettingsRight. Each reads bandHeight at call time,
    ''' so setdefaultbandheight must run first for the styles to carry this row's height.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function
    ''' <summary>
    ''' A value of 2 makes plotHeadingsAndHorFrame draw the row as the top section.
    ''' </summary>
    Private _bandLocation As Integer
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
    ''' <summary>
    ''' The numbered interface functions, isActive and addXsectData have empty bodies and return 0.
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
    ''' Stores the flag only; nothing in this class reads it.
    ''' </summary>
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
    ''' <summary>
    ''' Both subs have empty bodies, so cloning and plot-list creation do nothing for this row.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub
    ''' <summary>
    ''' Has no body, so it returns Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function


End Class

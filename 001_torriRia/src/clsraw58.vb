' Implements one row of a multi-band profile or section plot, labelled "Option 58", whose settings
' live in the data object and round-trip through a pipe-delimited string. The caller supplies
' shared settings through setCommonSettings and passInSectionClasses, sets the bottom row
' position, then calls setdefaultbandheight before computeRowPositions so the top line is derived
' from the band height. Only after that do plotVerticalFrameAndText and plotHeadingsAndHorFrame
' read those positions and add drawing items through plotobjects. drawTheDataNow sets that
' collection's translation and appends it to the caller's list. Option Compare Text makes string
' tests such as chkOmitBands = "1" and the usage codes "X" and "P" case-insensitive.
Option Compare Text

Public Class clsraw58
    Implements IMultiPlotting
    ''' <summary>
    ''' Source of chkOmitBands and the cranking distances; the constructor creates a default
    ''' instance and passInSectionClasses replaces it with the caller's.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the wider heading line, or zero when bands are omitted; filled by
    ''' computeHeadingTextWidth or HeadingTextWidthValue and handed to the heading drawing.
    ''' </summary>
    Private headingWidth As Double
    'these are settings that may include style 
    Private basicSettings As clsFrmProfilePlotCommonData
    'band settings
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Set from outside through RowPositionBottom; every vertical line starts here.
    ''' </summary>
    Private bottomLineY As Double
    ''' <summary>
    ''' Derived from bottomLineY by computeRowPositions, so a value set through RowPositionTop is
    ''' overwritten by that call.
    ''' </summary>
    Private topLineY As Double

    Private datum As Double
    ''' <summary>
    ''' Collects the lines drawn by this row; its translation and XDATA are set in drawTheDataNow
    ''' before it is handed on.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Copied once in the constructor, so later changes to profilePlotHeadingClearance are not
    ''' picked up.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    ''' <summary>
    ''' When true, vertical lines run up to each offset's maximum scaled Y instead of stopping at
    ''' the top line, and cranked offsets get a three-segment leader.
    ''' </summary>
    Private _lastPlotted As Boolean

    Public data As clsraw58Data

    ''' <summary>
    ''' Field order here is the contract with breakString: FID at index 0, then thirteen values.
    ''' With the constructor defaults the result is "profileBasicIDString58|Option
    ''' 58||0|0|Standard|2.5||3||0|0|Standard|3.5|"; the trailing pipe gives Split an empty last
    ''' element.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim strReturn As String

        strReturn = FID & "|"
        strReturn = strReturn & data.txtsHeading1 & "|"
        strReturn = strReturn & data.txtsHeading2 & "|"
        strReturn = strReturn & data.txtIDrawingID & "|"
        strReturn = strReturn & data.cboTextLayer & "|"
        strReturn = strReturn & data.cboTextStyle & "|"
        strReturn = strReturn & data.txtDTextHeight & "|"
        strReturn = strReturn & data.txtSTextPrefix & "|"
        strReturn = strReturn & data.cboDecimals & "|"
        strReturn = strReturn & data.txtSTextSuffix & "|"
        strReturn = strReturn & data.txtDRowHeight & "|"
        strReturn = strReturn & data.cboHeadingLayer & "|"
        strReturn = strReturn & data.cboHeadingStyle & "|"
        strReturn = strReturn & data.txtDHeadingHeight & "|"

        makeString = strReturn


    End Function
    ''' <summary>
    ''' Reads fields back by the same indices makeString writes, ignoring index 0, so the identifier
    ''' is never checked.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString

        Dim arrValues() As String

        arrValues = Split(param, "|")

        ' A short record or a value that fails conversion skips only that assignment, leaving the
        ' field at its earlier value, and the remaining fields are still read.
        On Error Resume Next

        data.txtsHeading1 = arrValues(1)
        data.txtsHeading2 = arrValues(2)
        ' Val stops at the first non-numeric character, so "12abc" gives 12 and text with no
        ' leading number gives 0 instead of raising an error.
        data.txtIDrawingID = CInt(Val(arrValues(3)))
        data.cboTextLayer = arrValues(4)
        data.cboTextStyle = arrValues(5)
        ' CDbl, unlike Val, raises on an empty or non-numeric string; the error handler then keeps
        ' the previous height.
        data.txtDTextHeight = CDbl(arrValues(6))
        data.txtSTextPrefix = arrValues(7)
        data.cboDecimals = arrValues(8)
        data.txtSTextSuffix = arrValues(9)
        data.txtDRowHeight = CDbl(arrValues(10))
        data.cboHeadingLayer = arrValues(11)
        data.cboHeadingStyle = arrValues(12)
        data.txtDHeadingHeight = CDbl(arrValues(13))

    End Sub
    ''' <summary>
    ''' Fixed identifier written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString58"
        End Get
    End Property
    ''' <summary>
    ''' Caption built by appending heading 1, two spaces and heading 2 directly after the fixed
    ''' text, with no separator after it.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Dim strHeading As String

        strHeading = "Option 58"
        strHeading = strHeading & data.txtsHeading1 & "  "
        strHeading = strHeading & data.txtsHeading2

        makeFormString = strHeading

    End Function
    ''' <summary>
    ''' Draws one vertical line per offset position, from the bottom line either to the top line or,
    ''' for the last plotted row, up to the offset's maximum Y.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim line As clsAutocadLine
        Dim offset As clsAutocadText
        Dim dicOffsets As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        'if basicsuurface.offsets not nothing use that, otherwise use local
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            dicOffsets = basicSettings.plotOffsetsSearchSortedDict
        Else
            dicOffsets = localSettingsSection.plotOffsetsSearchSortedDict()
        End If
        ' The dictionary is keyed by string, so offsets are visited in key order; each line is
        ' independent, so the order does not change the drawing.
        For Each offsetinfo As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In dicOffsets

            'if cranked  then draw a vertical line here with cranked position and go down to bottomline
            If Math.Abs(offsetinfo.Value.crankedScalePosition - offsetinfo.Value.originalScaledPosition) > 0.01 And lastPlotted Then

                ' The knee of the crank sits cranking distance 1 above the top line and the leader
                ' reaches the original position at distance 2. Example: topLineY 100, distances 5
                ' and 10, maximum Y 120 gives a knee at 105 and a join at 110.
                Dim bottomheight As Double
                Dim bottomcalc As Double
                bottomheight = topLineY + basicSettingSection.data.txtDCrankingDistance1
                bottomcalc = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Keeps the sloped segment from passing the highest point at this offset. Example:
                ' topLineY 100, distance 2 of 10, maximum Y 106: the join becomes 106 and the knee
                ' moves halfway, to 103.
                If bottomcalc > offsetinfo.Value.maximumScaledYValue Then
                    bottomcalc = offsetinfo.Value.maximumScaledYValue
                    bottomheight = topLineY + 0.5 * (bottomcalc - topLineY)

                End If
                'draw a cranking line
                line = New clsAutocadLine
                line.x1 = offsetinfo.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = bottomheight
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                Me.plotobjects.linesADD(line)

                ' Second segment slopes from the knee at the cranked x back to the original x.
                line = New clsAutocadLine
                line.x1 = offsetinfo.Value.crankedScalePosition
                line.y1 = bottomheight
                line.x2 = offsetinfo.Value.originalScaledPosition
                line.y2 = bottomcalc
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                ' Third segment continues vertically at the original position up to the maximum Y.
                line = New clsAutocadLine
                line.x1 = offsetinfo.Value.originalScaledPosition
                line.y1 = bottomcalc
                line.x2 = offsetinfo.Value.originalScaledPosition
                line.y2 = offsetinfo.Value.maximumScaledYValue
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

            Else
                ' Uncranked offsets, or rows that are not last, get a single vertical line at the
                ' cranked position, which equals the original one within 0.01 when there is no
                ' crank.
                line = New clsAutocadLine
                line.x1 = offsetinfo.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                If lastPlotted Then
                    line.y2 = offsetinfo.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY

                End If

                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Packs the row's heading settings and frame limits into one object and hands it, with
    ''' plotobjects, to drawHeadingAndFrame; nothing is drawn when bands are omitted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If plottedInBands = False Then Exit Sub

        Dim plotheader As New clsProfilePlotHeadingValues

        With plotheader
            .headingWidth = headingWidth  'local
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The same maximum plotted X is given both as the heading's maximum X and as its right
            ' offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' bandLocation 2 is the only value that marks the heading as a top section.
            If bandLocation = 2 Then
                .topSection = True

            End If
        End With

        drawHeadingAndFrame(plotheader, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub

    ' bandlocation Top, Mid, bottom Middle, bottom bands
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property
    ''' <summary>
    ''' Set this before computeRowPositions, which derives the top line from it.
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
    ''' Fills the data with default text and heading settings and creates default settings sections,
    ''' so members that read them, such as plottedInBands, work before passInSectionClasses supplies
    ''' shared ones; formatting is only forwarded to the local section.
    ''' </summary>
    Public Sub New(formatting As String)
        data = New clsraw58Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5 'mm
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A zero row height makes setdefaultbandheight fall back to the caller's default band
            ' height.
            .txtDRowHeight = 0 'acadtext
            .txtsHeading1 = "Option 58"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5 'mm
        End With

        headingCLearance = profilePlotHeadingClearance

        plotobjects = New clsMyObjectCollection
        ' Both update flags are switched on for the collection this row draws into.
        plotobjects.updateLines = True
        plotobjects.updateText = True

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

    ''' <summary>
    ''' Reports no extents; the ByRef arguments are left unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function


    ''' <summary>
    ''' Stores a reference to the shared plot data; the offsets dictionary, maximum X and line layer
    ''' are read from it during plotting.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID

        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Example: with omit bands "1" the height is 0; with row height 0 and bandHeight 8 it is 8;
    ''' with row height 12 it is 12 whatever is passed.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'sets the band height if not set otherwise by the row height
        If basicSettingSection.data.chkOmitBands = "1" Then

            _bandHeight = 0.0
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures each non-blank heading line with the heading style and height and keeps the larger
    ''' width; a blank line or a heading height of 0.001 or less leaves that width at 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        Dim w1 As Double
        Dim w2 As Double
        Dim h As Double

        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0#
            Exit Sub
        End If

        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            ' Only the width output is used; the height from both calls lands in the same variable
            ' and is discarded.
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, w1, h)
        End If

        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, w2, h)
        End If

        headingWidth = Math.Max(w1, w2)

    End Sub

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
    ''' <summary>
    ''' Example: bottom 50 with band height 8 gives a top of 58; an omitted band (height 0) gives a
    ''' top equal to the bottom, a row of zero height.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Passes the incoming position through unchanged.
    ''' </summary>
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
    ''' True unless the omit-bands flag is exactly "1".
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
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
    Private _CurrentUsage As String
    ''' <summary>
    ''' Sets the collection's translation as corner offset plus page offset plus the given offset,
    ''' adds the local sheet's left corner for usages "X" and "P", tags it with XDATA built from the
    ''' driveway and drawing IDs, and appends it to the output list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow


        ' Example: corner 10, page 100, xoffset 5 and sheet xleft 20 give an x translation of 135
        ' for usage "X" and 115 for any other usage.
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

        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)

    End Sub
    '********
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            ' Always zero; the setter below discards its value.
            Return 0.0
        End Get
        Set(value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand


    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Returns the row's text height, 2.5 by default.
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
    ''' Stored by passInSectionClasses for this row.
    ''' </summary>
    Public section As clsSection2

    ''' <summary>
    ''' Replaces the settings sections created in the constructor with the caller's instances, so
    ''' later plotting reads the caller's shared settings.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub

    ''' <summary>
    ''' Read by drawTheDataNow to decide whether the sheet corner is added to the translation.
    ''' </summary>
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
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
    Dim _editDateTime As String


    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems


    ''' <summary>
    ''' Builds three label styles from the current text settings and the band height at the time of
    ''' the call, so the band height should be set first; the line-only style has zero text height
    ''' and no text style.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0.0, 0.0, 0.0, 0.0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Private _bandLocation As Integer
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where 2 marks a top section.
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
    Dim _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Stored and returned only; nothing in this class reads it.
    ''' </summary>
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

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class
''' <summary>
''' Plain holder for the same thirteen settings, under the same names, that makeString writes and
''' breakString reads.
''' </summary>
Public Class clsraw59Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    ''' <summary>
    ''' In breakString this value is parsed with Val, so non-numeric text becomes 0.
    ''' </summary>
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    ''' <summary>
    ''' In setdefaultbandheight a value under 0.0001 means the caller's default band height is used
    ''' instead.
    ''' </summary>
    Public txtDRowHeight As Double
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    ''' <summary>
    ''' In computeHeadingTextWidth a value of 0.001 or less stops the headings from being measured,
    ''' leaving a width of 0.
    ''' </summary>
    Public txtDHeadingHeight As Double

End Class

' Draws one plotting band of a profile or cross-section sheet. It keeps its text and heading
' settings in a data object, which makeString and breakString save to and load from a
' pipe-delimited string. Before plotting, a caller supplies shared settings through
' setCommonSettings and passInSectionClasses, sets RowPositionBottom, then runs
' setdefaultbandheight, computeRowPositions and computeHeadingTextWidth so that the band's height,
' top line and heading width exist. The plotting methods then add lines to plotobjects, and
' drawTheDataNow sets that collection's offsets and appends it to the caller's output list. Option
' Compare Text makes string comparisons here, such as the usage codes, case-insensitive.
Option Compare Text

Public Class clsraw45
    Implements IMultiPlotting
    ''' <summary>
    ''' Shared basic settings: the omit-bands flag, cranking distances and text offset. The instance
    ''' made in the constructor is replaced when passInSectionClasses runs.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the wider heading line, set by computeHeadingTextWidth and passed to the heading
    ''' frame; zero when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Common profile settings. plotVerticalFrameAndText and plotHeadingsAndHorFrame dereference
    ''' it, so setCommonSettings must run before either of them.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Band bottom in plot units, set through RowPositionBottom; computeRowPositions derives
    ''' topLineY from it.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Holds every line made by this band. drawTheDataNow appends this same collection to the
    ''' caller's list, so anything plotted later in the same collection is included.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public data As clsraw45Data
    ''' <summary>
    ''' Usage code. "X" or "P" makes drawTheDataNow add the sheet's left offsets; any other value,
    ''' including Nothing, does not.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' The FID tag is at index 0 and the thirteen data fields are at 1 to 13, in the order
    ''' breakString reads them. The trailing pipe adds one empty element. With constructor defaults
    ''' the result is profileBasicIDString45|Option 45||0|0|Standard|2.5||3||0|0|Standard|3.5|.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        makeString = ""
        makeString = FID & "|" & data.txtsHeading1 & "|" & data.txtsHeading2 & "|" & data.txtIDrawingID & "|" & data.cboTextLayer & "|" & data.cboTextStyle & "|" & data.txtDTextHeight & "|" & data.txtSTextPrefix & "|"
        makeString = makeString & data.cboDecimals & "|" & data.txtSTextSuffix & "|" & data.txtDRowHeight & "|" & data.cboHeadingLayer & "|" & data.cboHeadingStyle & "|" & data.txtDHeadingHeight & "|"
    End Function
    ''' <summary>
    ''' Index 0, the FID tag, is skipped. Under On Error Resume Next, a string with too few fields
    ''' fails on each missing index and the remaining fields keep their current values. Text that
    ''' cannot convert to a Double field is skipped in the same way, leaving that field unchanged.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim sp() As String = Split(param, "|", -1, CompareMethod.Text)
        On Error Resume Next
        data.txtsHeading1 = sp(1)
        data.txtsHeading2 = sp(2)
        ' Val reads only the leading number, so "12abc" gives 12 and non-numeric text gives 0.
        data.txtIDrawingID = Val(sp(3))
        data.cboTextLayer = sp(4)
        data.cboTextStyle = sp(5)
        data.txtDTextHeight = sp(6)
        data.txtSTextPrefix = sp(7)
        data.cboDecimals = sp(8)
        data.txtSTextSuffix = sp(9)
        data.txtDRowHeight = sp(10)
        data.cboHeadingLayer = sp(11)
        data.cboHeadingStyle = sp(12)
        data.txtDHeadingHeight = sp(13)
    End Sub

    ''' <summary>
    ''' Constant tag written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            FID = "profileBasicIDString45"
        End Get
    End Property
    ''' <summary>
    ''' Display text for a list entry. No space follows "Option 45", so the defaults give "Option
    ''' 45Option 45" followed by two spaces and an empty second heading.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = "Option 45"
        makeFormString = makeFormString + data.txtsHeading1 + "  "
        makeFormString = makeFormString & data.txtsHeading2
    End Function
    ''' <summary>
    ''' Draws one vertical line per chainage position and walks the dictionary in its sorted key
    ''' order. The common settings' dictionary is used when present, otherwise the local section
    ''' settings' dictionary.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim lineOB As clsAutocadLine

        Dim txtOB As clsAutocadText
        Dim searchSortedDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            searchSortedDict = basicSettings.plotOffsetsSearchSortedDict
        Else
            searchSortedDict = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each item As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In searchSortedDict

            ' A position moved by cranking more than 0.01 is drawn as a dog-leg only in the last
            ' plotted band. The three lines are a vertical at the cranked x up to t1, a slope to
            ' the original x at t2, and a vertical up to the position's maximum Y. Lower bands
            ' only get the straight line at the cranked x.
            If Math.Abs(item.Value.crankedScalePosition - (item.Value.originalScaledPosition)) > 0.01 And lastPlotted Then
                ' t1 and t2 are the two cranking heights above this band's top line.
                Dim t1 As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim t2 As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' When the second height would pass the position's maximum Y, it is clamped there
                ' and t1 is put halfway up. Example: topLineY 10, distances 2 and 5, max 13 gives
                ' t2 = 15 > 13, so t2 = 13 and t1 = 10 + 0.5 × 3 = 11.5.
                If t2 > item.Value.maximumScaledYValue Then
                    t2 = item.Value.maximumScaledYValue
                    t1 = topLineY + 0.5 * (t2 - topLineY)
                End If
                lineOB = New clsAutocadLine

                'this code is to allow the drawing of the line that is the join from the .64 to the ,75
                With lineOB
                    .x1 = item.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    .y2 = t1
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(lineOB)
                lineOB = New clsAutocadLine
                With lineOB
                    .x1 = item.Value.crankedScalePosition
                    .y1 = t1
                    .x2 = item.Value.originalScaledPosition
                    .y2 = t2
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(lineOB)
                lineOB = New clsAutocadLine
                With lineOB
                    .x1 = item.Value.originalScaledPosition
                    .y1 = t2
                    .x2 = item.Value.originalScaledPosition
                    .y2 = item.Value.maximumScaledYValue
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(lineOB)
            Else
                lineOB = New clsAutocadLine
                With lineOB
                    .x1 = item.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    If lastPlotted Then
                        .y2 = item.Value.maximumScaledYValue
                    Else
                        .y2 = topLineY
                    End If
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(lineOB)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it packs the heading and frame geometry into
    ''' one object for drawHeadingAndFrame, which is given the global top settings.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then
            Exit Sub
        End If
        Dim plotOBJ As New clsProfilePlotHeadingValues
        With plotOBJ
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            ' Shares this band's collection, so the heading and frame lines land in the same
            ' output as the vertical lines.
            .plotobjects = plotobjects
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only location 2 sets topSection; any other value leaves the object's own setting.
            If bandLocation = 2 Then
                .topSection = True
            End If
        End With
        drawHeadingAndFrame(plotOBJ, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub
    ''' <summary>
    ''' Top line of the band; computeRowPositions overwrites it from the bottom line and band
    ''' height.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            RowPositionTop = topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            RowPositionBottom = bottomLineY

        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property
    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    ''' <summary>
    ''' Fills in default text and heading settings. The formatting string is only passed to the
    ''' local section settings. The three section objects are placeholders until
    ''' passInSectionClasses replaces them.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw45Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 45"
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
    ''' <summary>
    ''' Nothing is assigned here or in the following list and range functions, so each returns
    ''' False, the default for Boolean.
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
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    ''' <summary>
    ''' Must run before any plotting method, as those read basicSettings directly.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    ''' <summary>
    ''' Reads and writes the same field that makeString saves as field 3.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' An omitted band gets height 0. A row height under 0.0001 counts as unset, so the caller's
    ''' default is used: with txtDRowHeight 0 and a default of 8 the band is 8, and with 6 it is 6.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Exit Sub
        End If
        If data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
        Else
            _bandHeight = data.txtDRowHeight
        End If

    End Sub
    ''' <summary>
    ''' Measures each heading line with the style and height through clsACW.textSize and keeps the
    ''' larger width. w1 and w2 start at 0, so a blank heading, or a heading height of 0.001 or
    ''' less, adds nothing. The measured height h is discarded. Example: widths 20 and 12 give 20.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim w1 As Double
        Dim w2 As Double
        Dim h As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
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
    ''' Needs RowPositionBottom and setdefaultbandheight to have run first. A band under 0.002
    ''' collapses its top onto its bottom; otherwise, for example, bottom 40 and height 8 give a top
    ''' of 48.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 2 / 1000 Then
            topLineY = bottomLineY
            Exit Sub
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub
    ''' <summary>
    ''' Returns the position it is given, so this band takes no space in that stacking.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' Only the string "1" omits bands; any other value plots them.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then Return False
            Return True
        End Get
    End Property
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        'empty subroutine
    End Sub
    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' The offset is the sum of the corner offset, page offset and the passed offset, plus the
    ''' sheet's left corner for usage X or P. Extended data with the driveway ID and drawing ID is
    ''' set before the collection is appended. A second call appends the same collection again.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            plotobjects.xTrans = cornerAdjust.xCornerOffset + cornerAdjust.xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
            plotobjects.yTrans = cornerAdjust.yCornerOffset + cornerAdjust.yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft  'moving it down with sheet left
        Else
            plotobjects.xTrans = cornerAdjust.xCornerOffset + cornerAdjust.xPageOffset + xoffset
            plotobjects.yTrans = cornerAdjust.yCornerOffset + cornerAdjust.yPageOffset + yoffset
        End If
        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always reports 0; assigned values are discarded.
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
    ''' Text height for vertical text in the band.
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
    ''' Replaces the constructor's placeholder section objects with the caller's; sectionlist is not
    ''' stored.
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
    ''' Builds the three label styles from the current bandHeight, so setdefaultbandheight has to
    ''' run first or the styles carry the old height. The line-only style has zero text sizes and an
    ''' empty style, keeping only the layer.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        'THIS LINE PLOTS THE TEXT FOR THE LEVELS
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer) 'this line only goes three times the band.
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle) 'THIS LINE PLOTS THE TEXT FORT HE CHAINAGES and DISTANCES.
    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    ''' <summary>
    ''' Value 2 makes plotHeadingsAndHorFrame treat this band as the top section.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing is assigned here or in the numbered functions below, so each returns 0, the default
    ''' for Integer.
    ''' </summary>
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

    ''' <summary>
    ''' Does nothing; the clone receives no settings from this band.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        'Empty Sub See PlotObjects etc.
    End Sub
    ''' <summary>
    ''' Returns Nothing, as no value is assigned.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

''' <summary>
''' Public fields with the same names and types as the thirteen values that makeString and
''' breakString save and load.
''' </summary>
Public Class clsraw46Data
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

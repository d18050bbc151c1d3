' Builds one band of a profile plot: it draws vertical frame lines at each chainage position and
' hands the heading and horizontal frame to drawHeadingAndFrame, all collected in plotobjects. Its
' settings are kept in data and round-trip through a pipe-delimited string via makeString and
' breakString. setCommonSettings must be called before the plotting methods, because they read
' basicSettings. The caller sets RowPositionBottom, then setdefaultbandheight and
' computeRowPositions give topLineY. drawTheDataNow then fixes the sheet translation and appends
' the collection to the output list. Many interface members have empty bodies and return their
' type's default.
Option Compare Text
Option Explicit On


Imports lorreRo
Imports System.Math
Imports rendaRo
Imports System.Xml


Public Class clsraw72
    Implements IMultiPlotting

    ''' <summary>
    ''' Supplies chkOmitBands, the two cranking distances and the text above/below offset;
    ''' passInSectionClasses replaces the instance made in the constructor.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics 'replaces settings in the form
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2


    ''' <summary>
    ''' Widest heading line, set by computeHeadingTextWidth or HeadingTextWidthValue and passed on
    ''' to the heading drawing.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Stays Nothing until setCommonSettings runs, and both plotting methods dereference it.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height from setdefaultbandheight, or 0 when bands are omitted.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Set by the caller through RowPositionBottom; computeRowPositions derives topLineY from it.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double

    ''' <summary>
    ''' Receives every line this band draws; drawTheDataNow gives it its translation and adds it to
    ''' the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    ''' <summary>
    ''' Per-band settings; every field except the FID is written by makeString and read back by
    ''' breakString.
    ''' </summary>
    Public data As clsraw72Data


    ''' <summary>
    ''' Field order must match breakString exactly, with FID at index 0. Each field ends in "|", so
    ''' splitting gives one extra empty element at the end. For example, headings "A" and "" start
    ''' the string as "profileBasicIDString72|A||".
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim coli As String
        coli = FID & "|"
        coli = coli & data.txtsHeading1 & "|"
        coli = coli & data.txtsHeading2 & "|"
        coli = coli & data.txtIDrawingID & "|"
        coli = coli & data.cboTextLayer & "|"
        coli = coli & data.cboTextStyle & "|"
        coli = coli & data.txtDTextHeight & "|"
        coli = coli & data.txtSTextPrefix & "|"
        coli = coli & data.cboDecimals & "|"
        coli = coli & data.txtSTextSuffix & "|"
        coli = coli & data.txtDRowHeight & "|"
        coli = coli & data.cboHeadingLayer & "|"
        coli = coli & data.cboHeadingStyle & "|"
        coli = coli & data.txtDHeadingHeight & "|"


        Return coli
    End Function

    ''' <summary>
    ''' Index 0 holds the FID and is skipped. Because errors are resumed, a string with fewer fields
    ''' leaves the remaining data fields unchanged. A value that cannot convert to its field's type
    ''' also leaves that field as it was. Val returns 0 for a drawing ID with no leading number.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim Prefix() As String
        Prefix = Split(param, "|")
        On Error Resume Next
        Dim i As Integer = 1 'FID
        data.txtsHeading1 = Prefix(i) : i += 1
        data.txtsHeading2 = Prefix(i) : i += 1
        data.txtIDrawingID = Val(Prefix(i)) : i += 1
        data.cboTextLayer = Prefix(i) : i += 1
        data.cboTextStyle = Prefix(i) : i += 1
        data.txtDTextHeight = Prefix(i) : i += 1
        data.txtSTextPrefix = Prefix(i) : i += 1
        data.cboDecimals = Prefix(i) : i += 1
        data.txtSTextSuffix = Prefix(i) : i += 1
        data.txtDRowHeight = Prefix(i) : i += 1
        data.cboHeadingLayer = Prefix(i) : i += 1
        data.cboHeadingStyle = Prefix(i) : i += 1
        data.txtDHeadingHeight = Prefix(i) : i += 1
    End Sub

    ''' <summary>
    ''' Fixed key written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString72"
        End Get
    End Property

    ''' <summary>
    ''' List label made of the fixed prefix with heading 1 appended directly, then two spaces and
    ''' heading 2.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim coli As String
        coli = "Option 72"
        coli = coli & data.txtsHeading1 & "  "
        coli = coli & data.txtsHeading2
        Return coli
    End Function

    ''' <summary>
    ''' Draws one vertical line per chainage position, in key order. When a position has been
    ''' shifted sideways and this is the last band plotted, the line is drawn as a crank. Otherwise
    ''' it is a single straight line.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'nb this considers both the Frame and the Text.
        Dim lineX As clsAutocadLine
        Dim txtItem As clsAutocadText
        Dim searchDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' The common settings' positions take priority, and the local section's dictionary is used
        ' only when the common one is Nothing.
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            searchDict = basicSettings.plotOffsetsSearchSortedDict
        Else
            searchDict = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In searchDict
            'plot crank line here if we have cranked the positions
            If Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                ' Both crank bends are measured up from this band's top line. For example, with
                ' topLineY 10, distance 1 = 2 and distance 2 = 5, the bends sit at 12 and 15.
                Dim posTop As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim posTopDown As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Keeps the lower bend from rising past the position's maximum Y. With the numbers
                ' above and a maximum of 13, posTopDown becomes 13 and posTop becomes 10 + 0.5 × 3
                ' = 11.5.
                If posTopDown > kvp.Value.maximumScaledYValue Then
                    posTopDown = kvp.Value.maximumScaledYValue
                    posTop = topLineY + 0.5 * (posTopDown - topLineY)
                End If

                ' First segment runs up the shifted x from the band bottom to the first bend.
                lineX = New clsAutocadLine
                lineX.x1 = kvp.Value.crankedScalePosition
                lineX.x2 = lineX.x1
                lineX.y1 = bottomLineY
                lineX.y2 = posTop
                lineX.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineX)

                ' Diagonal segment from the shifted x at the first bend across to the unshifted x
                ' at the second bend.
                lineX = New clsAutocadLine
                lineX.x1 = kvp.Value.crankedScalePosition
                lineX.y1 = posTop
                lineX.x2 = kvp.Value.originalScaledPosition
                lineX.y2 = posTopDown
                lineX.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineX)

                ' Last segment continues up the unshifted x to the position's maximum Y.
                lineX = New clsAutocadLine
                lineX.x1 = kvp.Value.originalScaledPosition
                lineX.y1 = posTopDown
                lineX.x2 = kvp.Value.originalScaledPosition
                lineX.y2 = kvp.Value.maximumScaledYValue
                lineX.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineX)
            Else
                ' Unshifted position, or a band that is not last: one line at the shifted x, which
                ' equals the original x within 0.01 when nothing was shifted.
                lineX = New clsAutocadLine
                lineX.x1 = kvp.Value.crankedScalePosition
                lineX.x2 = lineX.x1
                lineX.y1 = bottomLineY
                ' Only the last band's lines reach up to the maximum Y; every other band stops at
                ' its own top line.
                If lastPlotted Then
                    lineX.y2 = kvp.Value.maximumScaledYValue
                Else
                    lineX.y2 = topLineY
                End If

                lineX.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(lineX)
            End If


        Next


    End Sub

    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it packs this band's geometry, heading text
    ''' and layers into one values object. The maximum plotted X is used both as the maximum X value
    ''' and as the right offset. A bandLocation of 2 marks the frame as the top section.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Not plottedInBands Then Exit Sub
        Dim headingsData As New clsProfilePlotHeadingValues
        With headingsData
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
            .rightXOffset = basicSettings.maximumXValuePlotted
            If Me.bandLocation = 2 Then .topSection = True

        End With
        drawHeadingAndFrame(headingsData, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' computeRowPositions normally writes this; setting it directly overrides the derived top
    ''' until that method runs again.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before computeRowPositions, which builds the top line from it.
    ''' </summary>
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
    ''' A row height of 0 means the band takes the caller's default height (see
    ''' setdefaultbandheight). The three settings sections are created here so they are not Nothing
    ''' before passInSectionClasses supplies the shared ones.
    ''' </summary>
    Public Sub New(formatting As String)
        data = New clsraw72Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0.0
            .txtsHeading1 = "Option 72"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5

        End With

        ' Heading clearance is read once, at construction.
        headingCLearance = torriRia.profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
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

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    ''' <summary>
    ''' Must run before plotVerticalFrameAndText or plotHeadingsAndHorFrame.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Backed by data.txtIDrawingID, so the value is saved by makeString and tagged onto objects in
    ''' drawTheDataNow.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Omitting bands forces the height to 0. Otherwise a row height below 0.0001 counts as unset
    ''' and the caller's default is used. For example, a default of 8 with row height 0 gives 8, and
    ''' with row height 6 gives 6.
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
    ''' Measures each non-blank heading line with clsACW.textSize at the heading height, provided
    ''' that height exceeds 0.001. The wider result is kept, so widths 20 and 14 give 20. A skipped
    ''' line leaves its width at 0, so two blank headings give 0. Omitting bands also gives 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0.0
        Else
            Dim height1 As Double
            Dim height2 As Double
            Dim width1 As Double
            Dim width2 As Double

            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, width1, height1)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, width2, height1)
            End If
            headingWidth = Max(width1, width2)
        End If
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
    ''' Band heights below 0.002 collapse the band, so top equals bottom. Otherwise, for example,
    ''' bottom 100 with height 8 puts the top at 108.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Adds no height of its own and passes the running position through unchanged.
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
    ''' Only the exact setting "1" omits bands; any other value, including empty, counts as plotted
    ''' in bands.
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

    ''' <summary>
    ''' Translation is the sum of the corner offset, page offset and the passed offsets. Option
    ''' Compare Text makes the usage test case-insensitive, so "x" and "p" also match. Only for
    ''' those usages is the local section's sheet origin added as well.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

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

        ' Tags the collected objects with the driveway ID and this band's drawing ID before the
        ' collection is handed to the output list.
        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString

        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Always reports 0; the setter discards its value.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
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
    ''' Vertical text height for this band is the value text height, not the heading height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'nothing for now
    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        'nothing today..
    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        'no code today
    End Sub

    ''' <summary>
    ''' Replaces the constructor's sections with the caller's shared ones; the section list argument
    ''' is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub

    ''' <summary>
    ''' drawTheDataNow reads this to decide whether the sheet origin is added.
    ''' </summary>
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Return Nothing
    End Function

    Private _CurrentUsage As String

    Public section As clsSection2

    ''' <summary>
    ''' Stored only in memory; makeString does not include it.
    ''' </summary>
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    Private _editDateTime As String

    ''' <summary>
    ''' These stay Nothing until createDefaultLabelStyles runs.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems


    ''' <summary>
    ''' Reads bandHeight when called, so it belongs after setdefaultbandheight. The text and
    ''' left-text styles share the value text height, layer, style and the basics' above/below
    ''' offset. The line-only style has zero sizes and an empty style, and keeps only the band
    ''' height and text layer.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, _
                                 basicSettingSection.data.txtDTextAboveBelowOffset, _
                                 1.0, 1.0, bandHeight, _
                                data.cboTextLayer, _
                                data.cboTextStyle, _
                                data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0.0, 0.0, 0.0, 0.0, _
                                      bandHeight, _
                                      "", _
                                      "", _
                                     data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, _
                                 basicSettingSection.data.txtDTextAboveBelowOffset, _
                                 1.0, 1.0, bandHeight, _
                                data.cboTextLayer, _
                                data.cboTextStyle)

    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        Return False

    End Function

    ''' <summary>
    ''' plotHeadingsAndHorFrame treats the value 2 as the top section.
    ''' </summary>
    Private _bandLocation As Integer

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

    ''' <summary>
    ''' Backing field for drawTopDownLeaders; nothing else in this class reads it.
    ''' </summary>
    Private _drawDownTopLeaders As Boolean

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

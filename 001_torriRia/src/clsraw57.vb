' Defines the "Option 57" plot item for profile and section plots, and a plain class holding its
' settings. The item keeps its user settings in data. makeString and breakString turn those
' settings into a pipe-separated string and back, with FID as the first field. Call
' setCommonSettings (or passInSectionClasses), RowPositionBottom, setdefaultbandheight and
' computeRowPositions first. The plot methods can then add frame lines and headings to
' plotobjects, and drawTheDataNow positions that collection and adds it to the caller's list. When
' the basic settings' chkOmitBands is "1", the band height and heading width are zero and headings
' are skipped.
Option Compare Text

Public Class clsraw57
    Implements IMultiPlotting
    Private Const bc As String = "|" ' field separator, as in the other raw plot items

    ''' <summary>
    ''' Created empty by the constructor and replaced by passInSectionClasses; its chkOmitBands flag
    ''' and cranking distances control band, heading and leader drawing.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Set by computeHeadingTextWidth to the wider of the two heading lines, or zero when bands are
    ''' omitted, and passed on to drawHeadingAndFrame.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Assigned only through setCommonSettings; plotVerticalFrameAndText and
    ''' plotHeadingsAndHorFrame read through it, so it must be set before either runs.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Bottom of this item's band, set by the caller through RowPositionBottom; computeRowPositions
    ''' derives topLineY from it.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double

    ''' <summary>
    ''' Fills data with defaults; a row height of zero means setdefaultbandheight will use the band
    ''' height the caller passes in. The formatting argument goes only to the local section
    ''' settings.
    ''' </summary>
    Sub New(ByVal formatting As String)

        data = New clsraw57Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0.0#
            .txtsHeading1 = "Option 57"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        ' Copied from the shared profilePlotHeadingClearance value so every heading block gets the
        ' same gap.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics()
        globalSettingsSection = New clsXsectGlobals1()
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    ''' <summary>
    ''' Writes FID and then thirteen settings, each followed by the separator, so the string ends in
    ''' "|" and Split gives fifteen items with an empty last one; the field order must match the
    ''' indexes read in breakString.
    ''' </summary>
    Function makeString() As String Implements IMultiPlotting.makeString
        Dim st As String = FID & bc
        st &= data.txtsHeading1 & bc
        st &= data.txtsHeading2 & bc
        st &= data.txtIDrawingID & bc
        st &= data.cboTextLayer & bc
        st &= data.cboTextStyle & bc
        st &= data.txtDTextHeight & bc
        st &= data.txtSTextPrefix & bc
        st &= data.cboDecimals & bc
        st &= data.txtSTextSuffix & bc
        st &= data.txtDRowHeight & bc
        st &= data.cboHeadingLayer & bc
        st &= data.cboHeadingStyle & bc
        st &= data.txtDHeadingHeight & bc

        Return st
    End Function
    ''' <summary>
    ''' Reads items 1 to 13 in the same order makeString wrote them; item 0 is the FID and is not
    ''' read back.
    ''' </summary>
    Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        Dim itms() As String = Split(param, bc)
        ' With Resume Next, a missing item or text that cannot convert to a numeric field only
        ' skips that one assignment, and the field keeps its earlier value; a string holding only
        ' the FID leaves every setting unchanged.
        On Error Resume Next
        data.txtsHeading1 = itms(1)
        data.txtsHeading2 = itms(2)
        ' Val reads only leading numeric text, so "12abc" gives 12 and text with no leading number
        ' gives 0.
        data.txtIDrawingID = Val(itms(3))
        data.cboTextLayer = itms(4)
        data.cboTextStyle = itms(5)
        data.txtDTextHeight = itms(6)
        data.txtSTextPrefix = itms(7)
        data.cboDecimals = itms(8)
        data.txtSTextSuffix = itms(9)
        data.txtDRowHeight = itms(10)
        data.cboHeadingLayer = itms(11)
        data.cboHeadingStyle = itms(12)
        data.txtDHeadingHeight = itms(13)

    End Sub

    ''' <summary>
    ''' Fixed key written as the first field of makeString, which marks a saved string as belonging
    ''' to this item.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString57"
        End Get
    End Property
    ''' <summary>
    ''' Joins the label, heading 1, two spaces and heading 2 with no gap after the label; with
    ''' default headings the result is "Option 57Option 57  ".
    ''' </summary>
    Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim ss As String = "Option 57"
        ss &= data.txtsHeading1 & "  "
        ss &= data.txtsHeading2
        Return ss
    End Function
    ''' <summary>
    ''' Draws one vertical leader per chainage position, starting at bottomLineY. The common
    ''' settings' dictionary is used when present; otherwise the local section settings' dictionary
    ''' is used.
    ''' </summary>
    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim line As clsAutocadLine
        Dim ltx As clsAutocadText

        Dim chainages As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If Me.basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            chainages = Me.basicSettings.plotOffsetsSearchSortedDict
        Else
            chainages = Me.localSettingsSection.plotOffsetsSearchSortedDict
        End If


        For Each chainage As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chainages
            ' The cranked dog-leg is drawn only for the item flagged lastPlotted, and only when
            ' the cranked and original positions differ by more than 0.01 drawing units.
            If (Math.Abs(chainage.Value.crankedScalePosition - chainage.Value.originalScaledPosition) > 0.01 And Me.lastPlotted = True) Then
                ' The bend starts at cranking distance 1 and ends at cranking distance 2, both
                ' measured up from the top of this band.
                Dim yHalf As Double = topLineY + Me.basicSettingSection.data.txtDCrankingDistance1
                Dim yPlot As Double = topLineY + Me.basicSettingSection.data.txtdCrankingDistance2
                ' Keeps the bend below the chainage's maximum Y; e.g. topLineY 10, distance 2 of 8
                ' and maximum 14 give yPlot 14 and yHalf 12, halfway between the band top and the
                ' maximum.
                If yPlot > chainage.Value.maximumScaledYValue Then
                    yPlot = chainage.Value.maximumScaledYValue
                    yHalf = topLineY + (0.5 * (yPlot - topLineY))
                End If
                ' First segment: vertical at the cranked X from the band bottom to the start of
                ' the bend.
                line = New clsAutocadLine
                line.x1 = chainage.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = yHalf
                line.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                ' Second segment: sloping from the cranked X at yHalf to the original X at yPlot.
                line = New clsAutocadLine
                line.x1 = chainage.Value.crankedScalePosition
                line.y1 = yHalf
                line.x2 = chainage.Value.originalScaledPosition
                line.y2 = yPlot
                line.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                ' Third segment: vertical at the original X up to the maximum Y; it has zero
                ' length when yPlot was clamped.
                line = New clsAutocadLine
                line.x1 = chainage.Value.originalScaledPosition
                line.y1 = yPlot
                line.x2 = chainage.Value.originalScaledPosition
                line.y2 = chainage.Value.maximumScaledYValue
                line.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            Else
                ' For an uncranked position, the last plotted item runs its leader up to the
                ' chainage's maximum Y; any other item stops at the top of its own band.
                line = New clsAutocadLine
                line.x1 = chainage.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                If Me.lastPlotted Then
                    line.y2 = chainage.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY
                End If
                line.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

            End If

        Next

    End Sub
    ''' <summary>
    ''' Collects this band's geometry, heading text and layers into one value object and passes it
    ''' to drawHeadingAndFrame. When bands are omitted, nothing is drawn.
    ''' </summary>
    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Me.plottedInBands = False Then
            Exit Sub
        End If
        Dim hdValues As New clsProfilePlotHeadingValues
        With hdValues
            .headingWidth = Me.headingWidth
            .headingCLearance = Me.headingCLearance
            .cboHeadingLayer = Me.data.cboHeadingLayer
            .cboHeadingStyle = Me.data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' Both the maximum X and the right offset use the largest X already plotted in the
            ' common settings, so the frame reaches the end of the plotted data.
            ._MaxXValue = Me.basicSettings.maximumXValuePlotted
            ._lastPlotted = Me._lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = Me.basicSettings.maximumXValuePlotted
            ' Only band location 2 sets topSection; any other location leaves it at the value
            ' clsProfilePlotHeadingValues starts with.
            If Me.bandLocation = 2 Then
                .topSection = True
            End If
        End With
        drawHeadingAndFrame(hdValues, Nothing, 1, 1, Me.globalSettingsSection.topsettings)

    End Sub
    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    ''' <summary>
    ''' Setting this directly overrides the top computed by computeRowPositions until that method is
    ''' called again.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Set(ByVal value As Double)
            topLineY = value

        End Set
        Get
            Return topLineY
        End Get
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Set(ByVal value As Double)

            bottomLineY = value
        End Set
        Get
            Return bottomLineY
        End Get
    End Property
    Sub setUpData() Implements IMultiPlotting.setUpData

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
    ''' <summary>
    ''' Returns False and leaves the ByRef extents untouched, so this item adds nothing to the
    ''' plot's extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    Public Property drawingID() As Int32 Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Int32)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Omitted bands force the height to zero. Otherwise a row height below 0.0001 means the passed
    ''' default is used: row height 0 with default 10 gives 10, and row height 7.5 gives 7.5
    ''' whatever the default.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultBandHeight

        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0.0#
        Else

            If Me.data.txtDRowHeight < 0.0001 Then

                Me._bandHeight = bandHeight
            Else
                Me._bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub
    ''' <summary>
    ''' Measures each heading line with clsACW.textSize in the heading style and height, keeping the
    ''' wider one. A line that is blank after Trim, or a heading height of 0.001 or less, counts as
    ''' zero width.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If

        Dim wid1 As Double = 0
        Dim wid2 As Double = 0
        Dim dummyHeight As Double = 0.0#
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then

            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, wid1, dummyHeight)

        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then

            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, wid2, dummyHeight)

        End If

        headingWidth = Math.Max(wid1, wid2)
        Return

    End Sub
    ''' <summary>
    ''' The setter overwrites the measured width; the next computeHeadingTextWidth call replaces it
    ''' again.
    ''' </summary>
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property


    Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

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
    ''' Needs bottomLineY and the band height set first; e.g. bottom 100 with band 10 gives top 110,
    ''' while a band under 0.002 (omitted bands give 0) makes top equal bottom, collapsing the band.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    ''' <summary>
    ''' Returns the incoming position unchanged, so this item takes no space when callers chain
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
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' Only the exact flag value "1" means bands are omitted; any other value, including an empty
    ''' one, counts as plotted in bands.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If Me.basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else

                Return True
            End If
        End Get

    End Property
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub
    ''' <summary>
    ''' Collection that the plot methods add lines to; drawTheDataNow sets its translation and XData
    ''' and adds it to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    ''' <summary>
    ''' Translation is the corner offset, plus the page offset, plus the passed offsets. For usages
    ''' "X" and "P" (matched case-insensitively under Option Compare Text), the section sheet's left
    ''' X and Y are added as well.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Int32, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        If Me._CurrentUsage = "X" Or _CurrentUsage = "P" Then
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + Me.localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + Me.localSettingsSection.sheetforxy.yleft
            End With
        Else
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If

        ' Tags the collection with XData built from the driveway ID and this item's drawing ID
        ' before it is handed over for drawing.
        Dim dw As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = dw.makeString()
        plotting.Add(plotobjects)

    End Sub

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Always reports zero; values assigned to it are discarded.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0.0#
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    ''' <summary>
    ''' All user settings for this item; makeString and breakString save and load them, and the plot
    ''' and style methods read them.
    ''' </summary>
    Public data As clsraw57Data
    Private _CurrentUsage As String

    Public section As clsSection2
    Private _editDateTime As String

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Int32, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub
    ''' <summary>
    ''' Reports the data text height, not the heading height.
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
    ''' Replaces the section settings created in the constructor with the caller's shared instances;
    ''' the sections-at-chainage list is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

        Me.section = section

        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub

    ''' <summary>
    ''' Compared with "X" and "P" in drawTheDataNow to decide whether sheet offsets are added.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As System.Collections.Generic.List(Of String) Implements IMultiPlotting.returnLayers
        Dim theList As List(Of String)

        Return theList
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
    ''' Builds three drawing styles from the text settings and the current band height, so call it
    ''' after setdefaultbandheight. lineOnlyStyle gets zero text height and an empty style, so only
    ''' its layer matters.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        Me.textStyle = New clsPlotDrawAllItems
        Me.textStyle.addPlotSettings(data.txtDTextHeight, Me.basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        Me.lineOnlyStyle = New clsPlotDrawAllItems
        Me.lineOnlyStyle.addPlotSettings(0, 0# _
            , 0.0, 0.0#, bandHeight, "", "", data.cboTextLayer)
        Me.leftTextStyle = New clsPlotDrawAllItems
        ' leftTextStyle also takes the basic start/end text offset and is built through
        ' addPlotSettingsRight.
        Me.leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, Me.basicSettingSection.data.txtDTextAboveBelowOffset, Me.basicSettingSection.data.txtDTextStartEndOffset, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function

    Private _bandLocation As Int32
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where the value 2 marks the heading block as a top section.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData


    End Function

    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultifunction11

    End Function
    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultifunction12

    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultifunction13

    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultifunction14

    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultifunction15

    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultifunction16

    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultifunction17

    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultifunction18

    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultifunction19

    End Function

    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Stored and returned only; nothing in this class reads it.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultifunction3

    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultifunction4

    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultifunction5

    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultifunction6

    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultifunction7

    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultifunction8

    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultifunction9

    End Function
    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function

End Class
''' <summary>
''' Public field holder with the same setting names and types that clsraw57 assigns and serialises.
''' The empty constructor leaves strings as Nothing and numbers as zero until the fields are set.
''' </summary>
Public Class clsraw58Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Int32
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

    Public Sub New()
    End Sub
End Class

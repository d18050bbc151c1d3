' Builds one plotting band for a profile or section sheet. It draws a vertical line at each
' chainage position, with a three-segment cranked leader where needed, and a heading block with
' its horizontal frame. All shapes are collected in plotobjects, which drawTheDataNow offsets and
' hands to the caller's list. Its settings round-trip as a pipe-delimited string through
' makeString and breakString. Most other IMultiPlotting members are no-ops or return defaults.
' Callers must supply common settings through setCommonSettings and set the band height and bottom
' row position before plotting, since the plotting members read that shared state.
Option Compare Text

Imports BrxDb = Teigha.DatabaseServices
Imports BrxGe = Teigha.Geometry

Public Class clsraw46
    Implements IMultiPlotting
    ''' <summary>
    ''' Its data.chkOmitBands value of "1" turns off the band height, the heading width and the
    ''' heading plot. Its two cranking distances place the leader's bend.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics 'revised 11 May 2022
    ''' <summary>
    ''' Only its topsettings is used, passed to drawHeadingAndFrame when the heading is plotted.
    ''' </summary>
    Public globalSettingsSection As clsXsectGlobals1
    ''' <summary>
    ''' Supplies the fallback chainage dictionary when the common settings have none. Also supplies
    ''' the sheetforxy corner that drawTheDataNow adds for usages X and P.
    ''' </summary>
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Set by computeHeadingTextWidth, or directly through HeadingTextWidthValue, and passed to the
    ''' heading plot.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Assigned only through setCommonSettings. Both plotting subs dereference it, so it must be
    ''' set before either runs.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Effective band height chosen by setdefaultbandheight. It is 0 when bands are omitted.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double

    ''' <summary>
    ''' Bottom and top of this band's row. computeRowPositions derives topLineY from bottomLineY, so
    ''' the bottom must be set first.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Receives every line this band draws. drawTheDataNow adds this same instance to the caller's
    ''' list rather than a copy.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Field values written by makeString, restored by breakString and given defaults in the
    ''' constructor.
    ''' </summary>
    Public data As clsraw46Data
    ''' <summary>
    ''' Compared with "X" and "P" in drawTheDataNow. Option Compare Text makes that test
    ''' case-insensitive.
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
    ''' Writes FID as field 0, then the 13 data fields in a fixed order that breakString reads back
    ''' by index 1 to 13. The trailing "|" yields an empty 15th field when split. With the
    ''' constructor defaults the result is "profileBasicIDString46|Option
    ''' 46||0|0|Standard|2.5||3||0|0|Standard|3.5|". Doubles are formatted in the current culture,
    ''' so the decimal mark follows it.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim res As String = FID & "|"
        res = res & data.txtsHeading1 & "|"
        res = res & data.txtsHeading2 & "|"
        res = res & data.txtIDrawingID & "|"
        res = res & data.cboTextLayer & "|"
        res = res & data.cboTextStyle & "|"
        res = res & data.txtDTextHeight & "|"
        res = res & data.txtSTextPrefix & "|"
        res = res & data.cboDecimals & "|"
        res = res & data.txtSTextSuffix & "|"
        res = res & data.txtDRowHeight & "|"
        res = res & data.cboHeadingLayer & "|"
        res = res & data.cboHeadingStyle & "|"
        res = res & data.txtDHeadingHeight & "|"
        Return res
    End Function

    Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' A field that itself contains "|" would split into two and shift every later index.
        Dim args() As String = Split(param, "|")
        ' With Resume Next, an index beyond a short array or a failed CDbl skips only that
        ' assignment. That field keeps its prior value and the later fields are still read.
        On Error Resume Next
        ' No 0 is FID
        data.txtsHeading1 = args(1)
        data.txtsHeading2 = args(2)
        ' Val turns non-numeric text into 0 instead of raising, so the drawing ID falls back to 0.
        data.txtIDrawingID = CInt(Val(args(3)))
        data.cboTextLayer = args(4)
        data.cboTextStyle = args(5)
        data.txtDTextHeight = CDbl(args(6))
        data.txtSTextPrefix = args(7)
        data.cboDecimals = args(8)
        data.txtSTextSuffix = args(9)
        data.txtDRowHeight = CDbl(args(10))
        data.cboHeadingLayer = args(11)
        data.cboHeadingStyle = args(12)
        data.txtDHeadingHeight = CDbl(args(13))
    End Sub

    ''' <summary>
    ''' Constant key written as field 0 of makeString. breakString does not read it back.
    ''' </summary>
    ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return ("profileBasicIDString46")
        End Get
    End Property
    Function makeFormString() As String Implements IMultiPlotting.makeFormString

        ' Heading 1 is appended straight after the label with no separator. The defaults give
        ' "Option 46Option 46  ".
        Dim res As String = "Option 46"
        res = res & data.txtsHeading1 & "  "
        res = res & data.txtsHeading2
        Return res
    End Function

    ''' <summary>
    ''' Adds one vertical line per entry in the chainage dictionary, all on the basic line-work
    ''' layer. In the last band, an entry whose cranked and original x differ by more than 0.01 gets
    ''' a three-segment leader. Any other entry gets a straight upright.
    ''' </summary>
    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim line As clsAutocadLine
        Dim ttext As clsAutocadText
        Dim chList As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition) 'was Dictionary
        ' Positions from the common settings take priority, and the local section settings are
        ' used only when that dictionary is Nothing.
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            chList = basicSettings.plotOffsetsSearchSortedDict
        Else
            chList = Me.localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chList
            ' Cranking is only drawn in the last band. Lower bands always draw straight uprights
            ' at the cranked x.
            If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                'work out positions in 3 steps
                '1. vertical up to the middle point
                '2. across to the top point
                '3. lastly vertical up to maximum

                Dim middle As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim top As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Clamps the leader so it never rises above the entry's maximum y, then recentres
                ' the bend midway. With topLineY 20, distances 3 and 6 and a maximum of 24, top 26
                ' becomes 24 and middle becomes 22. The third segment then has zero length.
                If top > kvp.Value.maximumScaledYValue Then
                    top = kvp.Value.maximumScaledYValue
                    middle = topLineY + 0.5 * (top - topLineY)
                End If

                ' First segment: vertical at the cranked x from the band bottom up to the bend
                ' height.
                line = New clsAutocadLine
                line.x1 = kvp.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = middle
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                ' Second segment: diagonal from the cranked x at the bend to the original x at the
                ' top height.
                line = New clsAutocadLine
                line.x1 = kvp.Value.crankedScalePosition
                line.y1 = middle
                line.x2 = kvp.Value.originalScaledPosition
                line.y2 = top
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                ' Third segment: vertical at the original x from the top height to the maximum y.
                line = New clsAutocadLine
                line.x1 = kvp.Value.originalScaledPosition
                line.y1 = top
                line.x2 = kvp.Value.originalScaledPosition
                line.y2 = kvp.Value.maximumScaledYValue
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            Else
                line = New clsAutocadLine
                line.x1 = kvp.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                ' In the last band the upright extends to the entry's maximum y. In other bands it
                ' stops at the band top.
                If lastPlotted Then
                    line.y2 = kvp.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY
                End If
                line.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

            End If

        Next
    End Sub

    ''' <summary>
    ''' Skipped entirely when bands are omitted. Otherwise it copies the band geometry, heading text
    ''' and layers into a heading-values object for drawHeadingAndFrame to draw.
    ''' </summary>
    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame 'plot the heading areas i.e. 3 lines with the uprights for chainage positions
        'plot out text from top down
        If plottedInBands = False Then Exit Sub 'added 20 Jan 2020
        Dim headingtext As New clsProfilePlotHeadingValues

        ''''''Added 6 Aug 2019
        With headingtext
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The maximum plotted x from the common settings serves as both the maximum x and the
            ' right offset of the frame.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted 'added 14 Oct 2022
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' A bandLocation of 2 marks the heading as the top section.
            If Me.bandLocation = 2 Then .topSection = True 'added 10 mar 2023

        End With

        drawHeadingAndFrame(headingtext, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    ''' <summary>
    ''' This band draws no profile line.
    ''' </summary>
    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        Exit Sub
    End Sub

    Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property

    Sub setUpData() Implements IMultiPlotting.setUpData
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sets data defaults, then creates fresh settings sections so their members can be read before
    ''' passInSectionClasses replaces them. The formatting text is passed only to the local section
    ''' settings.
    ''' </summary>
    Sub New(formatting As String)
        data = New clsraw46Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight fall back to the caller's default band
            ' height.
            .txtDRowHeight = 0.0
            .txtsHeading1 = "Option 46"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        ' Heading clearance is taken from profilePlotHeadingClearance and passed to the heading
        ' plot.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics    'revised 11 May 2022
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    ''' <summary>
    ''' This band uses no alignment, layer or surface, so each of these list and usage queries
    ''' returns False and leaves the list untouched.
    ''' </summary>
    Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return False
    End Function

    Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        Return False
    End Function

    Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Return False
    End Function

    Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return False
    End Function

    Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return False
    End Function

    Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return False
    End Function

    ''' <summary>
    ''' Returns False and leaves the ByRef extents unchanged, both raw and scaled.
    ''' </summary>
    Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    ''' <summary>
    ''' Stores the shared common settings. This must run before either plotting sub.
    ''' </summary>
    Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Priority is omitted bands, then the band's own row height, then the caller's default. A row
    ''' height under 0.0001 counts as unset. With a row height of 0 and bandHeight 10, the band gets
    ''' 10. With a row height of 7 it gets 7.
    ''' </summary>
    Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        ElseIf data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
        Else
            _bandHeight = data.txtDRowHeight
        End If
    End Sub

    ''' <summary>
    ''' Measures each non-blank heading line through clsACW.textSize and keeps the wider one. A
    ''' blank line, or a heading height of 0.001 or less, leaves that width at 0.
    ''' </summary>
    Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth 'needed for each sequential plot file that runs along the page
        Dim wd1 As Double, wd2 As Double, ht As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, wd1, ht)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                Call clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, wd2, ht)
            End If
            ' wd1 and wd2 start at 0, so with both lines skipped the heading width is 0.
            headingWidth = Math.Max(wd1, wd2)
        End If

    End Sub

    Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
        Exit Sub
    End Sub

    Property bandHeight() As Double Implements IMultiPlotting.bandHeight 'get the band height value that is in each class - should be fully specified by now
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' With bottomLineY 100 and a band height of 12, topLineY becomes 112. A height under 0.002,
    ''' including omitted bands, gives a zero-height row at 100.
    ''' </summary>
    Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'need this for single band ops
        'for gridded bands and single band calculate the top and bottom

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Returns the incoming position unchanged, so this band takes no horizontal space in that
    ''' layout pass.
    ''' </summary>
    Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition

    End Function
    Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' Bands are plotted unless chkOmitBands is exactly "1".
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then Return False Else Return True
        End Get
    End Property

    Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets 'added 30 Nov 2022
        Exit Sub
    End Sub

    Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions 'added 1 Feb 2023
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sets the collection's translation from the corner, page and caller offsets. For usages X and
    ''' P the section sheet's corner is added too: corner 5, page 100, xoffset 20 and xleft 3 give
    ''' an xTrans of 128. It then tags the collection with driveway and drawing IDs and appends it
    ''' to the caller's list.
    ''' </summary>
    Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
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

        ' The xdata string pairs the caller's driveway ID with this band's drawing ID.
        Dim xdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reports 0 and discards any value assigned.
    ''' </summary>
    Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
        Exit Sub
    End Sub

    Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reports the band's text height.
    ''' </summary>
    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub

    ''' <summary>
    ''' Set local settings for section profile - not to be used for plan profile
    ''' </summary>
    ''' <param name="localSettings"></param>
    Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        Exit Sub
    End Sub

    'sub to plot horizontal frame for section profiles
    Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub

    Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        Exit Sub
    End Sub

    ''' <summary>
    ''' Replaces the settings sections made in the constructor and keeps the section reference.
    ''' </summary>
    Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub

    Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Exit Function returns Nothing, so callers receive Nothing rather than an empty list.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Exit Function
    End Function
    Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' All three styles read bandHeight, so this must follow setdefaultbandheight. The label styles
    ''' take their height and layer from data, and their above/below offset from the basic settings.
    ''' </summary>
    Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        Me.leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub

    ''' <summary>
    ''' Returns False and leaves miny unchanged.
    ''' </summary>
    Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum 'sets the vrtical datum level for plotting

    End Function

    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where 2 marks the top section.
    ''' </summary>
    Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Read in data to tree structures - the plotobjects style classes
    ''' </summary>
    ''' <returns></returns>
    Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
        'may not need this but return 0
    End Function

    ''' <summary>
    ''' Returns 0, as do the numbered functions that follow.
    ''' </summary>
    Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function

    Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function

    Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function

    Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function

    Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function

    Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function

    Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function

    Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function

    Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

    End Function

    ''' <summary>
    ''' Stored only. No member of this class reads it.
    ''' </summary>
    Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
#Region "not required functions for this class"
    ''' <summary>
    ''' Returns 0, the Integer default.
    ''' </summary>
    Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function

    Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

    End Function

    Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function

    Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function

    Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function

    Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function

    Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function

    Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function
    ''' <summary>
    ''' Copies nothing into the clone.
    ''' </summary>
    Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Returns Nothing.
    ''' </summary>
    Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

#End Region

End Class

''' <summary>
''' Plain holder of the same thirteen band fields that makeString and breakString handle, with no
''' defaults of its own.
''' </summary>
Public Class clsraw47Data 'class to hold the raw data for this type of data

    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    ''' <summary>
    ''' Besides its spacing role it is the text height given to the label styles and returned by
    ''' bandVerticalTextHeight.
    ''' </summary>
    Public txtDTextHeight As Double 'this controls the spacing between items
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double
End Class

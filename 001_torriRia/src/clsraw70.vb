' Draws one "Option 70" band row of a profile or section plot and stores its settings as a
' pipe-delimited string. The caller sets the shared settings first: setCommonSettings supplies the
' common data, and passInSectionClasses may replace the default sections made in New. The band's
' geometry comes next: setdefaultbandheight and computeHeadingTextWidth size the band, and once
' RowPositionBottom is set, computeRowPositions derives the top line. plotHeadingsAndHorFrame and
' plotVerticalFrameAndText then add lines to plotobjects, and drawTheDataNow sets that
' collection's translation and appends it to the caller's list. Option Compare Text makes string
' comparisons such as the usage codes case-insensitive.
Option Compare Text

Public Class clsraw70
    Implements IMultiPlotting
    ''' <summary>
    ''' When its data.chkOmitBands is "1", setdefaultbandheight, computeHeadingTextWidth and
    ''' plottedInBands all treat the band as absent. Its cranking distances shape the leader lines
    ''' in plotVerticalFrameAndText.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Either measured by computeHeadingTextWidth or set through HeadingTextWidthValue, then handed
    ''' to the heading drawing in plotHeadingsAndHorFrame.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Only setCommonSettings assigns this, and New does not, so the plotting methods that read it
    ''' need setCommonSettings called first.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Set to 0 when bands are omitted; computeRowPositions adds it to the bottom line to get the
    ''' top line.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private bottomLineY As Double 'bottom line of row.
    Private topLineY As Double 'top line of row.
    Private datum As Double 'datum represented by the bottom line.
    ''' <summary>
    ''' Every line this band draws is added here, and drawTheDataNow puts this collection into the
    ''' caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public data As clsraw70Data
    ''' <summary>
    ''' drawTheDataNow compares this with "X" and "P" to decide whether the sheet's left corner is
    ''' added to the translation.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' A value of 2 makes plotHeadingsAndHorFrame mark the heading as a top section.
    ''' </summary>
    Private _bandLocation As Integer

    Private _drawDownTopLeaders As Boolean


    ''' <summary>
    ''' Writes FID as element 0 and then 13 settings in a fixed order, each followed by "|".
    ''' breakString reads the same indices, so any change to the order must be made in both methods.
    ''' A heading that contains "|" would move every later field along by one.
    ''' </summary>
    Function makeString() As String Implements IMultiPlotting.makeString
        Dim returnval As String
        returnval = FID & "|"
        returnval = returnval & data.txtsHeading1 & "|"
        returnval = returnval & data.txtsHeading2 & "|"
        returnval = returnval & data.txtIDrawingID & "|"
        returnval = returnval & data.cboTextLayer & "|"
        returnval = returnval & data.cboTextStyle & "|"
        returnval = returnval & data.txtDTextHeight & "|"
        returnval = returnval & data.txtSTextPrefix & "|"
        returnval = returnval & data.cboDecimals & "|"
        returnval = returnval & data.txtSTextSuffix & "|"
        returnval = returnval & data.txtDRowHeight & "|"
        returnval = returnval & data.cboHeadingLayer & "|"
        returnval = returnval & data.cboHeadingStyle & "|"
        returnval = returnval & data.txtDHeadingHeight & "|"

        Return returnval
    End Function
    ''' <summary>
    ''' p(0) holds FID and is not read. On Error Resume Next skips each failing assignment, so the
    ''' field keeps its old value. With a short string, each index past the end is skipped. Text
    ''' that cannot convert into a numeric field is skipped too. The drawing ID uses Val, which
    ''' takes leading digits and gives 0 for text, so "12abc" gives 12 and "abc" gives 0.
    ''' </summary>
    Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim p() As String
        p = Split(param, "|")
        On Error Resume Next

        data.txtsHeading1 = p(1)
        data.txtsHeading2 = p(2)
        data.txtIDrawingID = Val(p(3))


        data.cboTextLayer = p(4)
        data.cboTextStyle = p(5)
        data.txtDTextHeight = p(6)

        data.txtSTextPrefix = p(7)
        data.cboDecimals = p(8)
        data.txtSTextSuffix = p(9)
        data.txtDRowHeight = p(10)
        data.cboHeadingLayer = p(11)
        data.cboHeadingStyle = p(12)
        data.txtDHeadingHeight = p(13)
    End Sub

    ''' <summary>
    ''' The constant tag that makeString writes as the first field of the stored string.
    ''' </summary>
    ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString70"
        End Get
    End Property
    ''' <summary>
    ''' Builds a display label by joining "Option 70" directly to heading 1, with two spaces before
    ''' heading 2. The default headings give "Option 70Option 70" followed by two spaces.
    ''' </summary>
    Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim returnval As String
        returnval = "Option 70"
        returnval = returnval & data.txtsHeading1 & "  "
        returnval = returnval & data.txtsHeading2


        Return returnval
    End Function
    ''' <summary>
    ''' Offsets come from the common settings, or from the section's local settings when the common
    ''' dictionary is Nothing. One branch applies only to the last-plotted band when a position has
    ''' been cranked by more than 0.01: it draws a dogleg leader. The leader rises from the bottom
    ''' line, runs diagonally from the cranked x to the original x, then climbs to the position's
    ''' maximum Y. Every other case gets a single vertical line at the cranked x.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim LL As clsAutocadLine
        Dim UT As clsAutocadText
        Dim shortListOfPlottingOffsets As System.Collections.Generic.SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            shortListOfPlottingOffsets = basicSettings.plotOffsetsSearchSortedDict
        Else
            shortListOfPlottingOffsets = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        Dim item As System.Collections.Generic.KeyValuePair(Of String, clsfrmprofilePlotChainagePosition)
        For Each item In shortListOfPlottingOffsets
            ' Example: cranked 105.0 and original 100.0 differ by 5, so a last-plotted band draws
            ' the dogleg. A difference of 0.005 counts as uncranked and gets a straight line.
            If Math.Abs(item.Value.crankedScalePosition - item.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                Dim yPosHorText1 As Double
                yPosHorText1 = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim yPosHorText2 As Double
                yPosHorText2 = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Keeps the diagonal from ending above the position's maximum Y, and moves its
                ' start halfway between the top line and that maximum. Example: top 50, second
                ' distance 20 gives 70; with a maximum of 62, yPosHorText2 becomes 62 and
                ' yPosHorText1 becomes 56. The third segment then has zero length.
                If yPosHorText2 > item.Value.maximumScaledYValue Then
                    yPosHorText2 = item.Value.maximumScaledYValue
                    yPosHorText1 = topLineY + 0.5 * (yPosHorText2 - topLineY)
                End If

                LL = New clsAutocadLine
                LL.x1 = item.Value.crankedScalePosition
                LL.x2 = LL.x1
                LL.y1 = bottomLineY
                LL.y2 = yPosHorText1
                LL.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(LL)
                LL = New clsAutocadLine
                LL.x1 = item.Value.crankedScalePosition
                LL.y1 = yPosHorText1
                LL.x2 = item.Value.originalScaledPosition
                LL.y2 = yPosHorText2
                LL.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(LL)

                LL = New clsAutocadLine
                LL.x1 = item.Value.originalScaledPosition
                LL.y1 = yPosHorText2
                LL.x2 = item.Value.originalScaledPosition
                LL.y2 = item.Value.maximumScaledYValue
                LL.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(LL)
            Else
                LL = New clsAutocadLine
                LL.x1 = item.Value.crankedScalePosition
                LL.x2 = LL.x1
                LL.y1 = bottomLineY
                ' Only the last-plotted band carries the vertical line up to the position's
                ' maximum Y; lower bands stop at their own top line.
                If lastPlotted = True Then
                    LL.y2 = item.Value.maximumScaledYValue
                Else
                    LL.y2 = topLineY
                End If
                LL.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(LL)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns without drawing when bands are omitted. Otherwise it copies this band's geometry,
    ''' heading text and layers into a heading-values object and passes it to drawHeadingAndFrame
    ''' with the global top settings. Both the right offset and the maximum X take the common
    ''' maximum plotted X. topSection is set only when bandLocation is 2 and otherwise keeps the
    ''' object's own value.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands() = False Then Exit Sub

        Dim myobject As clsProfilePlotHeadingValues
        myobject = New clsProfilePlotHeadingValues
        With myobject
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
            If bandLocation = 2 Then
                .topSection = True
            End If

        End With

        drawHeadingAndFrame(myobject, Nothing, 1, 1, globalSettingsSection.topsettings)


    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    ''' <summary>
    ''' Normally filled by computeRowPositions; the setter lets a caller place the row directly.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before computeRowPositions, which builds the top line from it.
    ''' </summary>
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property
    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub
    ''' <summary>
    ''' A row height of 0 makes setdefaultbandheight fall back to the height the caller passes in.
    ''' The three settings sections created here are replaced whenever passInSectionClasses is
    ''' called; only the local section receives the formatting argument.
    ''' </summary>
    Sub New(ByVal formatting As String)
        data = New clsraw70Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 70"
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
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSurfaceToList
    End Function
    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
    End Function
    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function
    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
    End Function

    ''' <summary>
    ''' Returns False and leaves the ByRef bounds untouched, so the band adds nothing to the plotted
    ''' extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        returnMaxMinVals = False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        returnMaxMinValsScaled = False
    End Function
    ''' <summary>
    ''' Keeps a reference to the shared common data read by the vertical-frame, heading and
    ''' band-height code paths.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Reads and writes the same field that makeString stores third and that drawTheDataNow puts
    ''' into the extended data.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal Value As Integer)
            data.txtIDrawingID = Value
        End Set
    End Property


    ''' <summary>
    ''' A row height below 0.0001, including 0 and negatives, counts as unset. Example: a row height
    ''' of 0 with a default of 10 gives 10, while a row height of 8 gives 8. Omitting bands forces 0
    ''' whatever the inputs.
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
    ''' The width is the larger of the two measured heading lines. A blank line, or a heading height
    ''' of 0.001 or less, is not measured and so counts as 0. Both lines blank gives a width of 0.
    ''' </summary>
    Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        Dim sX, sX1, sX2, sY, sY1, sY2 As Double
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle,
                      data.txtDHeadingHeight, sX1, sY1)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle,
                     data.txtDHeadingHeight, sX2, sY2)
        End If
        headingWidth = Math.Max(sX1, sX2)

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

    ''' <summary>
    ''' Normally set by setdefaultbandheight; the setter overrides that result.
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
    ''' A band height under 0.002 collapses the row so that the top equals the bottom. Example:
    ''' bottom 100 and height 10 give a top of 110.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
            Exit Sub
        End If
        topLineY = bottomLineY + _bandHeight
    End Sub
    ''' <summary>
    ''' Returns the position unchanged, so this band reserves no room for grade and length text.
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
    ''' Decides whether vertical lines run up to the maximum Y and whether doglegs are drawn; the
    ''' value is also copied into the heading object.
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
    ''' Reads the same omit-bands flag that sets the band height and heading width to 0.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition,
                                           ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

        Exit Sub

    End Sub


    ''' <summary>
    ''' Translation is corner offset plus page offset plus the caller's offset. For usage "X" or "P"
    ''' it also adds the sheet's left corner from the local settings. Example: corner 10, page 200,
    ''' offset 5 and sheet left 3 give 218 for "X" and 215 for any other usage. The collection is
    ''' then tagged with extended data built from the driveway and drawing IDs and appended to the
    ''' list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If
        End With
        Dim xd As clsDriveXDATA
        xd = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xd.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reports 0; assigned values are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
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
    ''' The band's text height, which callers read as the height of its vertical text.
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
    ''' Replaces the settings sections created in New. The sectionlist argument is not stored.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub

    ''' <summary>
    ''' Read by drawTheDataNow to choose the translation.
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
        Dim returnvalue As List(Of String)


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
    ''' The styles capture bandHeight at the time of the call, so setdefaultbandheight has to run
    ''' first or they keep 0 or an older height. The line-only style passes zero sizes and empty
    ''' style names, keeping only the text layer. leftTextStyle is built through the
    ''' addPlotSettingsRight variant.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function

    ''' <summary>
    ''' A value of 2 marks the heading as a top section in plotHeadingsAndHorFrame.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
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
''' <summary>
''' A plain field holder whose members have the same names and types as the settings that clsraw70
''' reads and writes through data.
''' </summary>
Public Class clsraw71Data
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

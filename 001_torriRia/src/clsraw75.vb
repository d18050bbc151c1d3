' Defines one plot band that keeps its own heading and text settings in data and draws vertical
' lines at chainage positions, plus a heading and horizontal frame. The settings round-trip
' through a pipe-delimited string built by makeString and read back by breakString. A caller must
' pass in the common settings through setCommonSettings, set the bottom row position and band
' height, then call computeRowPositions before plotting, because the drawing methods read
' basicSettings, bottomLineY and topLineY. drawTheDataNow sets the collection's translation and
' appends plotobjects to the caller's list. Option Compare Text makes string tests such as
' chkOmitBands and CurrentUsage case-insensitive.
Option Compare Text
Imports torriRia.modSectionProfileDrawing
Imports TerrainDataCommunicator
Imports torriRia.clsACW4
Public Class clsraw75
    Implements IMultiPlotting


    ''' <summary>
    ''' Section settings objects. The constructor creates defaults so that members reading them do
    ''' not meet Nothing, and passInSectionClasses replaces them with the caller's instances.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Width handed to the heading drawing. It is set by computeHeadingTextWidth or directly
    ''' through HeadingTextWidthValue.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Set only by setCommonSettings, and the constructor leaves it Nothing, so
    ''' plotVerticalFrameAndText and plotHeadingsAndHorFrame need setCommonSettings called first.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData

    ''' <summary>
    ''' Filled by setdefaultbandheight and read by computeRowPositions and createDefaultLabelStyles.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Vertical extent of the band. The bottom comes in through RowPositionBottom, and the top is
    ''' derived from it in computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double

    ''' <summary>
    ''' Receives every line drawn by this band. drawTheDataNow sets its translation and adds it to
    ''' the caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Gap between heading text and frame, copied from the module value profilePlotHeadingClearance
    ''' when the object is built.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    ''' <summary>
    ''' When True, vertical lines run up to each location's maximum Y, and cranked positions get a
    ''' dogleg instead of a straight line.
    ''' </summary>
    Private _lastPlotted As Boolean

    Public data As clsraw75Data
    'This is where single class are stored at the moment
    'one class varible gets one entry in the cntltool table (and form)
    'its possible collections of classes are allowed but not written yet.


    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String

    ''' <summary>
    ''' The three styles stay Nothing until createDefaultLabelStyles runs.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' A value of 2 makes the heading drawing treat this band as the top section.
    ''' </summary>
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' Writes FID, then the 13 data fields, each followed by "|". Split therefore gives FID at
    ''' index 0 and the fields at indexes 1 to 13, matching breakString, plus an empty element at
    ''' index 14 from the trailing pipe.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim txt As String

        txt = Me.FID & "|"
        txt = txt & Me.data.txtsHeading1 & "|"
        txt = txt & Me.data.txtsHeading2 & "|"
        txt = txt & Me.data.txtIDrawingID & "|"
        txt = txt & Me.data.cboTextLayer & "|"
        txt = txt & Me.data.cboTextStyle & "|"
        txt = txt & Me.data.txtDTextHeight & "|"
        txt = txt & Me.data.txtSTextPrefix & "|"
        txt = txt & Me.data.cboDecimals & "|"
        txt = txt & Me.data.txtSTextSuffix & "|"
        txt = txt & Me.data.txtDRowHeight & "|"
        txt = txt & Me.data.cboHeadingLayer & "|"
        txt = txt & Me.data.cboHeadingStyle & "|"
        txt = txt & Me.data.txtDHeadingHeight & "|"

        makeString = txt
    End Function
    ''' <summary>
    ''' Field i is read from params(i), and index 0 (the FID) is ignored. Because of On Error Resume
    ''' Next, a string with fewer fields leaves the later fields at their previous values. For
    ''' example, "profileBasicIDString75|A|B" changes only the two headings. A text that fails
    ''' conversion to Double also leaves that field unchanged.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim params() As String = Split(param, "|")
        On Error Resume Next
        Me.data.txtsHeading1 = params(1)
        Me.data.txtsHeading2 = params(2)
        ' Val reads the leading number, so "12abc" gives 12 and a non-numeric text gives 0.
        Me.data.txtIDrawingID = Val(params(3))
        Me.data.cboTextLayer = params(4)
        Me.data.cboTextStyle = params(5)
        Me.data.txtDTextHeight = params(6)
        Me.data.txtSTextPrefix = params(7)
        Me.data.cboDecimals = params(8)
        Me.data.txtSTextSuffix = params(9)
        Me.data.txtDRowHeight = params(10)
        Me.data.cboHeadingLayer = params(11)
        Me.data.cboHeadingStyle = params(12)
        Me.data.txtDHeadingHeight = params(13)
    End Sub


    ''' <summary>
    ''' Constant tag placed at index 0 of makeString's output to identify this band type.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return ("profileBasicIDString75")

        End Get
    End Property



    ''' <summary>
    ''' The label is joined directly to heading 1, followed by two spaces and heading 2. Headings
    ''' "A" and "B" give "Option 75A  B".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim txt As String = "Option 75"
        txt = txt & Me.data.txtsHeading1 & "  "
        txt = txt & Me.data.txtsHeading2
        Return (txt)
    End Function

    ''' <summary>
    ''' For each chainage location it draws either a straight vertical line or, in the last band, a
    ''' three-segment cranked leader, all on the basic linework layer.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim newLine As clsAutocadLine
        Dim newText As clsAutocadText
        Dim plotLocations As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' Prefers the common settings' location dictionary and falls back to the local section's
        ' when that is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            plotLocations = Me.basicSettings.plotOffsetsSearchSortedDict
        Else
            plotLocations = Me.localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each loc As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In plotLocations
            ' A location counts as cranked when its cranked and original scaled X differ by more
            ' than 0.01. The leader is only drawn for the last plotted band; other bands get the
            ' plain line at the cranked X.
            If Math.Abs(loc.Value.crankedScalePosition - loc.Value.originalScaledPosition) > 0.01 _
               And lastPlotted = True Then
                ' s and e are the heights where the leader starts and ends its sloping segment,
                ' measured above the band top by the two cranking distances.
                Dim s As Double = Me.topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim e As Double = Me.topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the sloping segment would end above the location's maximum Y, it is clipped
                ' there and the start moves halfway between the band top and that maximum. With
                ' topLineY 10, maximum 14 and distance 2 of 6, e becomes 14 and s becomes 12.
                If (e > loc.Value.maximumScaledYValue) Then
                    e = loc.Value.maximumScaledYValue
                    s = Me.topLineY + 0.5 * (e - Me.topLineY)
                End If
                ' First segment: vertical at the cranked X, from the band bottom up to s.
                newLine = New clsAutocadLine
                newLine.x1 = loc.Value.crankedScalePosition
                newLine.x2 = newLine.x1
                newLine.y1 = bottomLineY
                newLine.y2 = s
                newLine.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)

                ' Second segment: slopes from the cranked X at height s to the original X at
                ' height e.
                newLine = New clsAutocadLine
                newLine.x1 = loc.Value.crankedScalePosition
                newLine.y1 = s
                newLine.x2 = loc.Value.originalScaledPosition
                newLine.y2 = e
                newLine.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)
                ' Third segment: vertical at the original X, from e to the maximum Y. It has zero
                ' length when e was clipped.
                newLine = New clsAutocadLine
                newLine.x1 = loc.Value.originalScaledPosition
                newLine.y1 = e
                newLine.x2 = loc.Value.originalScaledPosition
                newLine.y2 = loc.Value.maximumScaledYValue
                newLine.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)
            Else
                ' Uncranked case, or any band that is not the last: one vertical line at the
                ' cranked X. It reaches the location's maximum Y in the last band and stops at
                ' topLineY otherwise.
                newLine = New clsAutocadLine
                newLine.x1 = loc.Value.crankedScalePosition
                newLine.x2 = newLine.x1
                newLine.y1 = bottomLineY
                If Me.lastPlotted = True Then
                    newLine.y2 = loc.Value.maximumScaledYValue
                Else
                    newLine.y2 = topLineY
                End If
                newLine.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)
            End If


        Next
    End Sub

    ''' <summary>
    ''' Skipped entirely when bands are omitted. Otherwise it copies this band's geometry, heading
    ''' texts and layers into a clsProfilePlotHeadingValues. It hands over the same plotobjects
    ''' collection that drawTheDataNow later submits.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Me.plottedInBands = False Then Exit Sub
        Dim headingPlotValues As New clsProfilePlotHeadingValues
        With headingPlotValues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance

            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The maximum plotted X serves both as the maximum X value and as the right offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = Me._lastPlotted

            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = Me._bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only bandLocation 2 sets topSection; any other value leaves the default.
            If Me.bandLocation = 2 Then .topSection = True
        End With

        modSectionProfileDrawing.drawHeadingAndFrame(headingPlotValues, Nothing, 1, 1, Me.globalSettingsSection.topsettings)

    End Sub


    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' The setter can place the top directly, but computeRowPositions overwrites it from the bottom
    ''' and the band height.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' The bottom position is the input from which computeRowPositions derives the top.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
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
    ''' Fills data with defaults and creates default section settings objects. The formatting text
    ''' is passed on to clsXsectLocal2. basicSettings stays Nothing until setCommonSettings is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        MyBase.New()

        Me.data = New clsraw75Data

        'following values are normally read from a file
        ' data.txt and data.slt
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight use the default height supplied by the
            ' caller.
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 75"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        headingCLearance = profilePlotHeadingClearance


        Me.plotobjects = New clsMyObjectCollection
        Me.plotobjects.updateLines = True
        Me.plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        Me.localSettingsSection = New clsXsectLocal2(formatting)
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
    ''' Always returns False and leaves the ByRef extents untouched, so this band reports no plot
    ''' extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    ''' <summary>
    ''' Must run before the plotting methods, which read basicSettings without a Nothing check.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Same value as field 3 in makeString's output.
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
    ''' Omitted bands get height 0. A row height under 0.0001 takes the supplied default; otherwise
    ''' the band's own row height wins. With a default of 10, row height 0 gives 10 and row height 6
    ''' gives 6.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setDefaultBandHeight
        If Me.basicSettingSection.data.chkOmitBands = "1" Then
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
    ''' Measures each heading line with clsACW.textSize and keeps the wider one. A blank heading, or
    ''' a heading height of 0.001 or less, leaves that width at 0. Widths of 20 and 35 give 35, and
    ''' both lines skipped give 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        'this should push the variable headingWidth to the desired value;
        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If

        Dim w1 As Double
        Dim h1 As Double
        Dim w2 As Double
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, w1, h1)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, w2, h1)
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

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy,
                                        profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    ''' <summary>
    ''' Direct access to the same value that setdefaultbandheight computes.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property


    ''' <summary>
    ''' Call after setdefaultbandheight and after the bottom is set. A height below 0.002 collapses
    ''' the band to zero thickness. Bottom 100 with height 8 gives top 108.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY

        Else
            topLineY = bottomLineY + _bandHeight

        End If
    End Sub

    ''' <summary>
    ''' Passes lastPosition through unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return (lastPosition)

    End Function


    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property


    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' True unless chkOmitBands is "1", the same test used by setdefaultbandheight and
    ''' computeHeadingTextWidth.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If Me.basicSettingSection.data.chkOmitBands = "1" Then
                plottedInBands = False
            Else
                plottedInBands = True
            End If
        End Get
    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub
    ''' <summary>
    ''' The translation sums the corner offset, the page offset and the given offset. For usage "X"
    ''' or "P" it also adds the local sheet's left coordinates. The collection then gets an XDATA
    ''' string built from the driveway and drawing IDs, and is appended to plotting.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double,
                              ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean,
                              ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            If Me._CurrentUsage = "X" Or Me._CurrentUsage = "P" Then
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + Me.localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + Me.localSettingsSection.sheetforxy.yleft
            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If

        End With

        Dim dxd As New clsDriveXDATA(drivewayID, Me.data.txtIDrawingID)
        plotobjects.setOutXData = dxd.makeString

        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Always reads 0; the setter discards its value.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)

        End Set
    End Property

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double,
                              ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer,
                      ByVal xoffset As Double,
                      ByVal yoffset As Double,
                      ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub


    ''' <summary>
    ''' Vertical text in this band uses the band's text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2,
                             specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Replaces the constructor's default settings objects with the caller's instances. sectionlist
    ''' is accepted but not stored.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics,
                                    section As clsSection2,
                                    xsectGlobals As clsXsectGlobals1,
                                    xsectlocal As clsXsectLocal2,
                                    sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub



    ''' <summary>
    ''' Read by drawTheDataNow to decide whether the sheet's left coordinates are added.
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

    End Function

    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            dateTimeofEdit = _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Uses bandHeight at the time of the call, so it belongs after setdefaultbandheight. The
    ''' line-only style gets zero sizes and empty style names. The left text style is built through
    ''' addPlotSettingsRight.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset,
                                  1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)


        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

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

    ''' <summary>
    ''' The value is only stored and returned here.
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
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

' Acts as one plotting band behind IMultiPlotting. It keeps user settings in a data object, writes
' them to a pipe-delimited string and reads them back, works out band height, row positions and
' heading width, and draws driveway position lines and the heading frame into its own object
' collection. drawTheDataNow then hands that collection to the caller with page translations.
' Calls need an order: setCommonSettings before any drawing, RowPositionBottom and
' setdefaultbandheight before computeRowPositions, and computeHeadingTextWidth before
' plotHeadingsAndHorFrame. Option Compare Text makes string comparisons case-insensitive, so a
' usage of "x" matches "X".
Option Compare Text
Imports rendaRo.clsACW
Public Class clsraw52
    Implements IMultiPlotting

    ''' <summary>
    ''' The constructor creates default sections and passInSectionClasses replaces them.
    ''' basicSettingSection supplies the omit-bands flag, the cranking distances and the text offset
    ''' used by the label styles.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2


    ''' <summary>
    ''' Holds the user-entered values. makeString and breakString persist them by fixed field
    ''' positions, so a new field must be added to both methods at the same index.
    ''' </summary>
    Public data As clsraw52Data

    ''' <summary>
    ''' Set by computeHeadingTextWidth or through HeadingTextWidthValue. It is zero when bands are
    ''' omitted, and it is copied into the heading object.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Stays Nothing until setCommonSettings runs, and both drawing methods dereference it, so that
    ''' call has to come first.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' bottomLineY is set by the caller through RowPositionBottom, and computeRowPositions derives
    ''' topLineY from it.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Collects every line this band draws, and drawTheDataNow adds it to the caller's plotting
    ''' list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Builds FID followed by 13 fields in the order breakString reads them, each ending with a
    ''' pipe. With constructor defaults this gives "profileBasicIDString52|Option
    ''' 52||0|0|Standard|2.5||3||0|0|Standard|3.5|", and the trailing pipe leaves an empty last
    ''' element after Split.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim temp As String = FID & "|"
        temp = temp & Me.data.txtsHeading1 & "|"
        temp = temp & Me.data.txtsHeading2 & "|"
        temp = temp & Me.data.txtIDrawingID & "|"
        temp = temp & Me.data.cboTextLayer & "|"
        temp = temp & Me.data.cboTextStyle & "|"
        temp = temp & Me.data.txtDTextHeight & "|"
        temp = temp & Me.data.txtSTextPrefix & "|"
        temp = temp & Me.data.cboDecimals & "|"
        temp = temp & Me.data.txtSTextSuffix & "|"
        temp = temp & Me.data.txtDRowHeight & "|"
        temp = temp & Me.data.cboHeadingLayer & "|"
        temp = temp & Me.data.cboHeadingStyle & "|"
        temp = temp & Me.data.txtDHeadingHeight & "|"

        Return temp
    End Function
    ''' <summary>
    ''' Reads indices 1 to 13. Index 0 holds the FID and is not checked.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim test() As String
        test = Split(param, "|")
        ' When a string has fewer fields, the indices past its end raise errors that are skipped,
        ' so those fields keep their current values. A value that fails conversion also leaves its
        ' field unchanged.
        On Error Resume Next
        Me.data.txtsHeading1 = test(1)
        Me.data.txtsHeading2 = test(2)
        ' Val turns non-numeric text into 0 and reads only the leading number, so "12abc" gives
        ' 12.
        Me.data.txtIDrawingID = Val(test(3))
        Me.data.cboTextLayer = test(4)
        Me.data.cboTextStyle = test(5)
        Me.data.txtDTextHeight = test(6)
        Me.data.txtSTextPrefix = test(7)
        Me.data.cboDecimals = test(8)
        Me.data.txtSTextSuffix = test(9)
        Me.data.txtDRowHeight = test(10)
        Me.data.cboHeadingLayer = test(11)
        Me.data.cboHeadingStyle = test(12)
        Me.data.txtDHeadingHeight = test(13)

    End Sub
    ''' <summary>
    ''' A constant tag written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString52"
        End Get
    End Property

    ''' <summary>
    ''' Builds a display label from the fixed text directly followed by heading 1, two spaces and
    ''' heading 2.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim temp As String
        temp = "Option 52"
        temp = temp & Me.data.txtsHeading1 & "  "
        temp = temp & Me.data.txtsHeading2

        Return temp
    End Function
    ''' <summary>
    ''' Draws one vertical line, or a three-part dog-leg, for each driveway chainage position. The
    ''' line stops at the top of this band, or runs up to the position's maximum Y when this band is
    ''' the last plotted.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText


        Dim linka As clsAutocadLine

        Dim texta As clsAutocadText

        Dim plotdriveways As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        'this bit gets the driveways required for this page of the profile
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            plotdriveways = basicSettings.plotOffsetsSearchSortedDict
        Else
            plotdriveways = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each drivewayKvp In plotdriveways
            ' The dog-leg is drawn only on the last plotted band and only when the cranked x
            ' differs from the original by more than 0.01. For example, cranked 105 and original
            ' 100 differ by 5, so the dog-leg is drawn.
            If System.Math.Abs(drivewayKvp.Value.crankedScalePosition - drivewayKvp.Value.originalScaledPosition) > 0.01 And Me.lastPlotted = True Then


                ' The bend points are measured up from the band top. With topLineY 50, distance1 5
                ' and distance2 10, ymid is 55 and ytop is 60.
                Dim ymid As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim ytop As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                'do shit in cl that need cranking
                If ytop > drivewayKvp.Value.maximumScaledYValue Then
                    ytop = drivewayKvp.Value.maximumScaledYValue
                    ymid = topLineY + 0.5 * (ytop - topLineY)
                End If
                'cranked lines
                linka = New clsAutocadLine
                linka.x1 = drivewayKvp.Value.crankedScalePosition
                linka.x2 = linka.x1
                linka.y1 = bottomLineY
                linka.y2 = ymid
                linka.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(linka)

                ' The diagonal runs from the cranked x at ymid over to the original x at ytop.
                linka = New clsAutocadLine
                linka.x1 = drivewayKvp.Value.crankedScalePosition
                linka.y1 = ymid
                linka.x2 = drivewayKvp.Value.originalScaledPosition
                linka.y2 = ytop
                linka.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(linka)

                ' The last segment runs vertically at the original x up to the maximum Y. When
                ' ytop was clamped this segment has zero length.
                linka = New clsAutocadLine
                linka.x1 = drivewayKvp.Value.originalScaledPosition
                linka.y1 = ytop
                linka.x2 = drivewayKvp.Value.originalScaledPosition
                linka.y2 = drivewayKvp.Value.maximumScaledYValue
                linka.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer

                plotobjects.linesADD(linka)


            Else

                ' Used for unshifted positions and for any band that is not the last, giving a
                ' single straight line at the cranked x.
                linka = New clsAutocadLine
                linka.x1 = drivewayKvp.Value.crankedScalePosition
                linka.x2 = linka.x1
                linka.y1 = bottomLineY
                If lastPlotted = True Then
                    linka.y2 = drivewayKvp.Value.maximumScaledYValue
                Else
                    linka.y2 = topLineY
                End If
                linka.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(linka)



            End If




        Next


    End Sub

    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it copies heading text, layers, sizes, line
    ''' positions and this band's object collection into a heading object for drawHeadingAndFrame.
    ''' It depends on computeHeadingTextWidth and computeRowPositions having run, because it copies
    ''' their results.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If plottedInBands = False Then Exit Sub

        Dim headingObject As clsProfilePlotHeadingValues = New clsProfilePlotHeadingValues
        With headingObject
            .headingWidth = Me.headingWidth
            .headingCLearance = Me.headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = Me.bottomLineY
            .topLineY = Me.topLineY
            .plotobjects = Me.plotobjects
            ' The maximum plotted x is used both as the maximum x value and as the right x offset.
            ._MaxXValue = Me.basicSettings.maximumXValuePlotted
            ._lastPlotted = Me._lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = Me._bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted

            ' Band location 2 marks the heading as a top section.
            If bandLocation = 2 Then headingObject.topSection = True

        End With

        Call modSectionProfileDrawing.drawHeadingAndFrame(headingObject, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    ''' <summary>
    ''' computeRowPositions also writes this value, so a value set here is overwritten by the next
    ''' call to it.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property

    ''' <summary>
    ''' The formatting argument is passed only to the local section. The other settings start from
    ''' fixed defaults.
    ''' </summary>
    Public Sub New(ByVal formatting As String)

        data = New clsraw52Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""


            ' A row height of zero makes setdefaultbandheight use the caller's default height.
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 52"
            .txtsHeading2 = ""


            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        ' The heading clearance is taken from profilePlotHeadingClearance when the band is built,
        ' not when it is drawn.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection

        ' Both update flags on the collection are switched on for lines and for text.
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics


        globalSettingsSection = New clsXsectGlobals1

        localSettingsSection = New clsXsectLocal2(formatting)


    End Sub

    ''' <summary>
    ''' These functions have empty bodies, so they return the language default, False. This band
    ''' therefore adds no alignments, layers or surfaces and reports none as used.
    ''' </summary>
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
    ''' Returns False and leaves the ByRef extents unchanged, so this band adds nothing to the plot
    ''' limits.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        Return False
    End Function

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

        Return False
    End Function

    ''' <summary>
    ''' Stores the caller's object itself. The drawing methods later read driveway positions, the
    ''' maximum x and the line layer from it.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' The drawing ID is stored in the data object, saved as field 3 by makeString and written into
    ''' the XData in drawTheDataNow.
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
    ''' Omitted bands get zero height. Otherwise a row height below 0.0001 falls back to the
    ''' caller's default, so row height 0 with default 8 gives 8, while row height 12 gives 12.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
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
    ''' Measures each heading line with the heading style and height, skipping lines that are blank
    ''' or have a height of 0.001 or less, whose width stays 0. The wider result is kept, so widths
    ''' of 20 and 0 give 20.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else

            'gotta start doing measurements for the heading here

            Dim headingtextWidth1, headingTextWidth2, headingtextWidth As Double
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then

                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, headingtextWidth1, headingtextWidth)

            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then

                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, headingTextWidth2, headingtextWidth)

            End If
            'ok got the measurements of the first 2 parts of the heading

            headingWidth = System.Math.Max(headingtextWidth1, headingTextWidth2)
        End If
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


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
    ''' A band below 0.002 collapses so that top equals bottom. Otherwise bottom 100 with height 8
    ''' puts the top at 108.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub

    ''' <summary>
    ''' Returns the incoming position unchanged, so this band takes no space in that layout.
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
    ''' This mirrors the omit-bands checks used for band height and heading width.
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
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' Sets the collection's translation to the sum of corner, page and caller offsets. Usage X or
    ''' P also adds the sheet's left corner, so with corner 10, page 200, offset 5 and xleft 3,
    ''' xTrans is 218 instead of 215. It then tags the collection with the driveway and drawing IDs
    ''' and appends it to the list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
                Me.plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + Me.localSettingsSection.sheetforxy.xleft
                Me.plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + Me.localSettingsSection.sheetforxy.yleft
            Else
                Me.plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                Me.plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If


        End With


        Dim drvXData As clsDriveXDATA = New clsDriveXDATA(drivewayID, data.txtIDrawingID)

        plotobjects.setOutXData = drvXData.makeString
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always reads as 0, and values that are set are discarded.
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
    ''' Reports the band's text height, the same value the label styles use.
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

    Public section As clsSection2
    ''' <summary>
    ''' Replaces the sections created in the constructor. From then on the omit-bands flag and
    ''' cranking distances come from formBasics, and sectionlist is not stored.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub

    ''' <summary>
    ''' Compared with "X" and "P" in drawTheDataNow to decide whether the sheet corner offset is
    ''' added.
    ''' </summary>
    Private _CurrentUsage As String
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

    Dim _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    Public lineOnlyStyle, textStyle, leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Builds the three label styles from the text settings and the current bandHeight, so
    ''' setdefaultbandheight must run first. The line-only style has zero sizes and blank styles and
    ''' carries only the layer.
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
    ''' A value of 2 sets topSection on the heading object.
    ''' </summary>
    Private _bandLocation As Integer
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
    ''' The value is stored and returned here and is not read by the drawing methods in this class.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Functions with empty bodies return 0, or Nothing for returnPlotListName.
    ''' </summary>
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
    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class
''' <summary>
''' A plain field holder with the same field names that clsraw52 reads and writes through its data
''' object. Its empty constructor sets nothing, so strings start as Nothing and numbers at zero.
''' </summary>
Public Class clsraw53Data
    Public txtsHeading1, txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer, cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double

    Public cboHeadingLayer, cboHeadingStyle As String
    Public txtDHeadingHeight As Double
    Public Sub New()

    End Sub
End Class

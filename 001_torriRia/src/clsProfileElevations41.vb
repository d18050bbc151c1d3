' Plots a band of elevation labels for a profile, drawing one vertical line per chainage with up
' to two upright level labels beside it, as an implementation of IMultiPlotting. Settings live in
' data and round-trip through makeString and breakString as a pipe-delimited string followed by a
' profile-text block after a "\G#@" separator. setCommonSettings and passInSectionClasses must run
' before plotting, because the plot routines read basicSettings and the section settings. Band
' height, then RowPositionBottom and computeRowPositions, fix the band's Y range, and the plot
' routines fill plotobjects, which drawTheDataNow offsets and appends to the caller's list. Option
' Compare Text makes the string comparisons here case-insensitive, including the Select Case
' labels and the usage codes.
Option Compare Text
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports HostMgd.ApplicationServices
Imports HostMgd.EditorInput
Imports Teigha.Runtime

Imports Microsoft.VisualBasic.Compatibility

Imports ardDialogs
Imports ctl_UserSelProfile_Extend
Public Class clsProfileElevations41
    Implements IMultiPlotting

    ''' <summary>
    ''' These three start as fresh instances from the constructor; passInSectionClasses replaces
    ''' them with the caller's objects.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' Widest heading line from computeHeadingTextWidth, or 0 when bands are omitted; it is handed
    ''' to the heading frame.
    ''' </summary>
    Dim headingWidth As Double
    ''' <summary>
    ''' Assigned only in setCommonSettings; plotHeadingsAndHorFrame reads maximumXValuePlotted and
    ''' the line-work layer through it.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' The band runs from bottomLineY, set through RowPositionBottom, up to topLineY, set by
    ''' computeRowPositions; plotProfileLine draws each chainage line between the two.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean


    Public data As clsProfileElevations41Data

    Private _CurrentUsage As String 'to be set during processing 0 to define as not used

    Public section As clsSection2

    Public designVC As clsVCCopy
    Public existingprofile As clsProfilePlotOnePt1
    Private _editDateTime As String
    ''' <summary>
    ''' Field 0 is FID and fields 1 to 17 follow in the same order that breakString reads them. Each
    ''' field ends with "|", so the first block ends "...|lineLayer|". The label specifications come
    ''' after a "\G#@" separator, and the string ends with another one.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim param As String
        param = FID & "|"

        param = param & data.txtsHeading1 & "|"
        param = param & data.txtsHeading2 & "|"
        param = param & data.txtIDrawingID & "|"
        param = param & data.cboTextLayer & "|"
        param = param & data.cboTextStyle & "|"
        param = param & data.txtDTextHeight & "|"
        param = param & data.txtSTextPrefix & "|"
        param = param & data.cboDecimals & "|"
        param = param & data.txtSTextSuffix & "|"
        param = param & data.txtDRowHeight & "|"
        param = param & data.cboHeadingLayer & "|"
        param = param & data.cboHeadingStyle & "|"
        param = param & data.txtDHeadingHeight & "|"
        param = param & data.cboVCTextLayerDefault & "|"
        param = param & data.cboVCTextStyleMidBands & "|"
        param = param & data.txtDVCMidBandTextHeight & "|"
        param = param & data.cboLineLayer & "|"


        param = param & "\G#@"
        param = param & makeStringProfileTextSpecification(data.elevationText) & "\G#@"

        Return param

    End Function

    ''' <summary>
    ''' Splits on "\G#@" first, so block 0 holds the pipe fields and block 1 holds the label
    ''' specifications. The block after the trailing separator is empty and ignored.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString

        Dim listPrimary() As String
        Dim listSecond() As String

        listPrimary = Split(param, "\G#@")
        listSecond = Split(listPrimary(0), "|")

        ' This stays in force for the rest of the sub. A short string, whose missing indexes raise
        ' out-of-range errors, or a value that will not convert leaves that field at its previous
        ' value and moves on.
        On Error Resume Next
        ' Index 0 is the FID written by makeString, so reading starts at 1.
        data.txtsHeading1 = listSecond(1)
        data.txtsHeading2 = listSecond(2)
        ' Val yields 0 for non-numeric text instead of raising an error.
        data.txtIDrawingID = Val(listSecond(3))
        data.cboTextLayer = listSecond(4)
        data.cboTextStyle = listSecond(5)
        data.txtDTextHeight = listSecond(6)
        data.txtSTextPrefix = listSecond(7)
        data.cboDecimals = listSecond(8)
        data.txtSTextSuffix = listSecond(9)
        data.txtDRowHeight = listSecond(10)
        data.cboHeadingLayer = listSecond(11)
        data.cboHeadingStyle = listSecond(12)
        data.txtDHeadingHeight = listSecond(13)
        data.cboVCTextLayerDefault = listSecond(14)
        data.cboVCTextStyleMidBands = listSecond(15)
        data.txtDVCMidBandTextHeight = Val(listSecond(16))
        data.cboLineLayer = listSecond(17)

        ' The label list is always replaced, so an input without a second block ends with an empty
        ' list rather than keeping the old labels.
        data.elevationText = New List(Of clsFrmProfLevelsVC0)
        If UBound(listPrimary) < 1 Then
        Else
            breakStringProfileTextSpecification(listPrimary(1), data.elevationText)
        End If
    End Sub
    ''' <summary>
    ''' A fixed key, written first by makeString, that identifies this plot type in a saved string.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileElevationUS41"
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption shown for this item from the two heading lines; for example, "Elevations"
    ''' and "" give "Profile Elevations Elevations  ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim param As String
        param = "Profile Elevations "
        param = param & data.txtsHeading1 & "  "
        param = param & data.txtsHeading2

        Return param
    End Function


    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

        Dim line1 As clsAutocadLine
        Dim text1 As clsAutocadText

        Dim list As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        Dim boo1, first As Boolean
        Dim iter As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition).Enumerator
        Dim hold As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition)

        Dim chainage As Double
        Dim width As Double

        Dim boo2 As Boolean
        Dim boo3 As Boolean
        Dim boo4 As Boolean

    End Sub

    ''' <summary>
    ''' Draws only when bands are not omitted. The heading values are copied into a
    ''' clsProfilePlotHeadingValues object, and basicSettings must already be set.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = True Then
            Dim head As New clsProfilePlotHeadingValues

            With head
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
                ' A bandLocation of 2 flags the heading as a top section; other values leave
                ' topSection at its default.
                If bandLocation = 2 Then
                    .topSection = True
                End If
            End With

            drawHeadingAndFrame(head, Nothing, 1, 1, globalSettingsSection.topsettings)
        End If
    End Sub

    ''' <summary>
    ''' For each chainage from the major list, this draws a vertical line across the band and labels
    ''' it with design and/or existing levels. Labels are taken in the order of data.elevationText.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


        plotobjects.updateLines = True
        plotobjects.updateText = True

        Dim li As New List(Of Double)
        Dim lio As New List(Of Double)

        ' The range runs between the left and right drawing limits at the grid interval; li is
        ' then used as the chainages to mark, while lio is filled but not read here.
        createMajorAndMinorLists(localSettingsSection.xleftDrawText.world, localSettingsSection.xrightDrawText.world,
                                 basicSettingSection.data.gridHM.txtdInterval, 0, li, lio)

        Dim te As String
        Dim chainage1 As clsAutocadText
        Dim text1 As List(Of clsAutocadText)
        Dim elev1 As Double
        Dim tag1 As Integer
        Dim line1 As clsAutocadLine
        Dim text2 As clsAutocadText


        For Each ch1 As Double In li
            line1 = New clsAutocadLine
            With line1
                .lineLayer = data.cboLineLayer
                .y1 = bottomLineY
                .y2 = topLineY
                ' The line's X comes from plotmm, which works from the chainage relative to the
                ' left limit and the X scale; both ends share it, so the line is vertical.
                .x1 = plotmm(ch1, 0, localSettingsSection.xleftDrawText.world, globalSettingsSection.scalex)
                .x2 = .x1
            End With
            plotobjects.linesADD(line1)

            ' Cleared once per chainage; the label text is also cleared once per item.
            te = ""
            ' chainage1 is reset for each chainage before it is passed to addtostack with every
            ' label.
            chainage1 = Nothing


            text1 = New List(Of clsAutocadText)

            For Each thing1 As clsFrmProfLevelsVC0 In data.elevationText
                te = ""

                Select Case thing1.itemNo
                    Case "Design"

                        ' getLevel returns False when no design level exists at this chainage; te
                        ' then becomes a single space.
                        If designVC.getLevel(ch1, elev1) = True Then
                            te = thing1.prefix & Trim(myUtility.fPbFormat(elev1, 10, thing1.decimals)) & thing1.suffix
                        Else
                            te = " "
                        End If

                    Case "Existing"

                        ' tag1 receives a value from FindLevelOnSection but is not used
                        ' afterwards.
                        If existingprofile.FindLevelOnSection(ch1, elev1, tag1) = True Then
                            te = thing1.prefix & Trim(myUtility.fPbFormat(elev1, 10, thing1.decimals)) & thing1.suffix
                        Else
                            te = " "
                        End If

                    ' Item names other than Design and Existing leave te empty, so no label is
                    ' made for them.
                    Case Else
                End Select

                ' A single space trims to empty, so chainages without a level add nothing to
                ' text1.
                If Trim(te) <> "" Then
                    addtostack(text1, chainage1, thing1, te,
                               data.cboVCTextLayerDefault,
                               data.cboVCTextStyleMidBands,
                               CDbl(data.txtDVCMidBandTextHeight))
                End If
            Next

            ' Only the first two collected labels are placed; any further entries in text1 are
            ' dropped.
            If text1.Count >= 1 Then
                text2 = text1(0)
                If Trim(text2.text) <> "" Then
                    With text2
                        ' A rotation of pi/2 makes the text read upward. With TextBase, the first
                        ' label sits offset to the left of the line with its baseline toward the
                        ' line, centred on the line's averagey.
                        .textAngle = Math.PI / 2
                        .x = line1.x1 - basicSettingSection.data.txtDTextAboveBelowOffset
                        .y = line1.averagey
                        .verticalMode = TextVerticalMode.TextBase
                        .horizontalMode = TextHorizontalMode.TextCenter
                    End With

                    plotobjects.text.Add(text2)
                End If

            End If

            If text1.Count >= 2 Then
                text2 = text1(1)
                If Trim(text2.text) <> "" Then
                    With text2
                        .textAngle = Math.PI / 2
                        ' The second label goes the same offset to the right, and TextTop hangs it
                        ' away from the line, so the two labels flank it.
                        .x = line1.x1 + basicSettingSection.data.txtDTextAboveBelowOffset
                        .y = line1.averagey
                        .verticalMode = TextVerticalMode.TextTop
                        .horizontalMode = TextHorizontalMode.TextCenter
                    End With

                    plotobjects.text.Add(text2)
                End If
            End If
        Next

    End Sub

    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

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
    ''' formatting is passed on only to the local section settings. Values not set here, such as
    ''' text heights, keep whatever clsProfileElevations41Data gives them.
    ''' </summary>
    Public Sub New(formatting As String)

        data = New clsProfileElevations41Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Elevations"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
        End With


        ' profilePlotHeadingClearance is copied once at construction, so later changes to it do
        ' not reach this object.
        headingCLearance = profilePlotHeadingClearance


        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub

    'These functions are used to populate forms or drop down boxes or for data retrieveal from the drawing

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
    ''' Omitted bands give a height of 0. Otherwise a row height below 0.0001 falls back to the
    ''' passed default; for example, a row height of 0 with a default of 10 gives 10, and a row
    ''' height of 12 gives 12.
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
    ''' headingWidth is the wider of the two heading lines as measured by clsACW.textSize in the
    ''' heading style and height.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        ' finds the maximum value of the heading text widths

        Dim x1, x2, y As Double

        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        ' A blank heading, or a height of 0.001 or less, is not measured, and its width stays 0;
        ' if both are skipped, headingWidth is 0.
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            Call clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, x1, y)
        End If

        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            Call clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, x2, y)
        End If

        headingWidth = Math.Max(x1, x2)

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

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        ' Heights below 0.002 collapse the band onto its bottom line. For example, a bottom of 100
        ' with a height of 10 gives a top of 110, and a height of 0.001 gives a top of 100.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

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

    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            ' chkOmitBands is compared as the text "1"; any other value counts as plotted in
            ' bands.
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
    ''' The translation is the corner offset plus the page offset plus the passed offset. Usage "X"
    ''' or "P" (either case, due to Option Compare Text) also adds the sheet's left corner from the
    ''' local section settings.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double,
                     plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean,
                     cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim xdata As clsDriveXDATA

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

        ' The driveway and drawing IDs are attached to every object in the collection as extended
        ' data before it is added to the caller's list.
        xdata = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reports 0, and assigned values are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)
        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double,
                     plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand


    End Sub

    ''' <summary>
    ''' Returns the label text height from the settings, not the mid-band height that
    ''' plotProfileLine uses for its labels.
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
    ''' Replaces the constructor's settings objects with the caller's; sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics,
                       section As clsSection2, xsectGlobals As clsXsectGlobals1,
                       xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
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

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
    End Sub

    Public Function returnDatum(minx As Double, maxx As Double,
                         ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    ''' <summary>
    ''' An auto-property read by plotHeadingsAndHorFrame, where the value 2 marks a top section.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation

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

' Draws one banded row, labelled Option 54, in a profile or cross-section plot by filling a
' collection of line objects through the IMultiPlotting members. Its settings in data are saved
' and restored as a pipe-delimited string, with the FID text in the first slot. A caller gives it
' common settings and section classes and sets the bottom row position and band height. It then
' computes the top line, heading width and label styles, and the plot routines add heading, frame
' and vertical lines to plotobjects. drawTheDataNow sets the translation, tags the collection and
' appends it to the caller's list. Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text

''' <summary>
''' Only the heading, frame and vertical-line routines draw anything; many interface members have
''' empty bodies and return their type's default.
''' </summary>
Public Class clsraw54
    Implements IMultiPlotting


    ''' <summary>
    ''' Its chkOmitBands flag decides whether this row is banded, and it supplies the cranking
    ''' distances and text offset; passInSectionClasses replaces the constructor's instance.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1 'global settings for all xsect plots, stores in form templates
    Public localSettingsSection As clsXsectLocal2 'local settings for all xsect plots, stores in form templates

    '
    '   PROPERTIES to be exposed as column headings etc
    '
    Private headingWidth As Double
    ''' <summary>
    ''' Writes FID, then thirteen data fields in a fixed order, each followed by a pipe, so the
    ''' string ends with an empty slot; breakString reads the same positions, so the two orders must
    ''' change together.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        makeString = FID & "|"
        With data
            makeString = makeString & .txtsHeading1 & "|"
            makeString = makeString & .txtsHeading2 & "|"
            makeString = makeString & .txtIDrawingID & "|"
            makeString = makeString & .cboTextLayer & "|"
            makeString = makeString & .cboTextStyle & "|"
            makeString = makeString & .txtDTextHeight & "|"
            makeString = makeString & .txtSTextPrefix & "|"
            makeString = makeString & .cboDecimals & "|"
            makeString = makeString & .txtSTextSuffix & "|"
            makeString = makeString & .txtDRowHeight & "|"
            makeString = makeString & .cboHeadingLayer & "|"
            makeString = makeString & .cboHeadingStyle & "|"
            makeString = makeString & .txtDHeadingHeight & "|"
        End With
    End Function

    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim result() As String
        ' Index 0 holds FID and is not read; fields come from indexes 1 to 13 in makeString's
        ' order.
        result = Split(param, "|")


        ' Any assignment that raises an error, such as an index past the end of a shorter saved
        ' string or text that will not convert, is skipped, so that field keeps its current value,
        ' for example the constructor default.
        On Error Resume Next
        With data
            .txtsHeading1 = result(1)
            .txtsHeading2 = result(2)
            ' Val reads the leading number from the text and gives 0 when there is none.
            .txtIDrawingID = Val(result(3))
            .cboTextLayer = result(4)

            .cboTextStyle = result(5)
            .txtDTextHeight = result(6)
            .txtSTextPrefix = result(7)
            .cboDecimals = result(8)
            .txtSTextSuffix = result(9)
            .txtDRowHeight = result(10) '30/8

            .cboHeadingLayer = result(11)
            .cboHeadingStyle = result(12)
            .txtDHeadingHeight = result(13)
        End With

    End Sub

    ''' <summary>
    ''' Fixed identifier written as the first slot of makeString's output.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString54"
        End Get
    End Property

    ''' <summary>
    ''' Height of this row's band: zero when bands are omitted, otherwise set by
    ''' setdefaultbandheight or the bandHeight property.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    Private bottomLineY As Double 'position of bottom line of frame
    Private topLineY As Double 'position of top line of frame
    Private datum As Double 'level at bottom of bottom line of the frame
    ''' <summary>
    ''' Receives the lines from plotVerticalFrameAndText and is passed to the heading drawing;
    ''' drawTheDataNow sets its translation and appends it to the caller's list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Public data As clsraw54Data
    ''' <summary>
    ''' Gap copied from profilePlotHeadingClearance at construction and passed on to the heading
    ''' drawing.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    ''' <summary>
    ''' True when this row is the last one plotted; vertical lines then run up to each position's
    ''' maximum scaled Y instead of stopping at the top line.
    ''' </summary>
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Display text: the fixed label followed directly by heading 1, then two spaces and heading 2.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        makeFormString = "Option 54"
        makeFormString = makeFormString & data.txtsHeading1 & "  "
        makeFormString = makeFormString & data.txtsHeading2

    End Function

    ''' <summary>
    ''' Draws a vertical line or a three-segment cranked line for each chainage position, all on the
    ''' basic linework layer; basicSettings must already be set through setCommonSettings.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim newLine As clsAutocadLine
        Dim theText As clsAutocadText
        Dim pointData As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' The common settings' positions take priority; the local section's positions are used
        ' only when the common dictionary is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            pointData = basicSettings.plotOffsetsSearchSortedDict
        Else : pointData = Me.localSettingsSection.plotOffsetsSearchSortedDict
        End If
        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In pointData
            ' A position is cranked only when its cranked and original X differ by more than 0.01
            ' and this is the last plotted row; And evaluates both sides.
            If (Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01) And _
                        lastPlotted Then
                ' The break and the crank bottom sit above the top line by the two cranking
                ' distances from the basic settings.
                Dim ybreakPosition As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim bottomCrankY As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                If bottomCrankY > (kvp.Value.maximumScaledYValue) Then 'at top
                    bottomCrankY = kvp.Value.maximumScaledYValue
                    ybreakPosition = topLineY + (bottomCrankY - topLineY) * 0.5 'make line vertical
                End If

                ' First segment: vertical at the cranked X, from the bottom line to the break.
                newLine = New clsAutocadLine
                newLine.x1 = kvp.Value.crankedScalePosition
                newLine.x2 = newLine.x1
                newLine.y1 = bottomLineY
                newLine.y2 = ybreakPosition
                newLine.lineLayer = basicsettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)

                ' Second segment: slant from the break at the cranked X to the crank bottom at the
                ' original X.
                newLine = New clsAutocadLine
                newLine.x1 = kvp.Value.crankedScalePosition
                newLine.y1 = ybreakPosition
                newLine.x2 = kvp.Value.originalScaledPosition
                newLine.y2 = bottomCrankY
                newLine.lineLayer = basicsettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)

                ' Third segment: vertical at the original X, from the crank bottom up to the
                ' maximum Y; it has zero length when the crank bottom was clamped.
                newLine = New clsAutocadLine
                newLine.x1 = kvp.Value.originalScaledPosition
                newLine.y1 = bottomCrankY
                newLine.x2 = kvp.Value.originalScaledPosition
                newLine.y2 = kvp.Value.maximumScaledYValue
                newLine.lineLayer = basicsettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)

            Else
                ' Otherwise one vertical at the cranked X, starting on the bottom line.
                newLine = New clsAutocadLine
                newLine.x1 = kvp.Value.crankedScalePosition
                newLine.x2 = newLine.x1

                newLine.y1 = bottomLineY
                ' The last row reaches up to the data's maximum Y; other rows stop at their own
                ' top line.
                If lastPlotted Then
                    newLine.y2 = kvp.Value.maximumScaledYValue
                Else
                    newLine.y2 = topLineY
                End If
                newLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(newLine)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs only when bands are shown. It copies this row's sizes, layers, frame lines and headings
    ''' into a value object for the shared heading and frame drawing, which also gets plotobjects so
    ''' its output lands in the same collection.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

        If Me.plottedInBands Then
            Dim val As New clsProfilePlotHeadingValues
            With val
                .headingWidth = headingWidth
                .headingCLearance = headingCLearance
                .cboHeadingLayer = data.cboHeadingLayer
                .cboHeadingStyle = data.cboHeadingStyle
                .bottomLineY = bottomLineY
                .topLineY = topLineY
                .plotobjects = plotobjects
                ' The maximum X plotted from the common settings serves as both the maximum X and
                ' the right offset.
                ._MaxXValue = basicSettings.maximumXValuePlotted
                ._lastPlotted = _lastPlotted
                .txtSHeadingLine1 = data.txtsHeading1
                .txtSHeadingLine2 = data.txtsHeading2
                ._bandHeight = _bandHeight
                .txtDHeadingHeight = data.txtDHeadingHeight
                .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                .rightXOffset = basicSettings.maximumXValuePlotted
                ' A band location of 2 marks the row as the top section; other values leave
                ' topSection at its default.
                If Me.bandLocation = 2 Then .topSection = True
            End With

            'bottomLine
            modSectionProfileDrawing.drawHeadingAndFrame(val, Nothing, 1.0, 1.0, Me.globalSettingsSection.topsettings)


        End If

    End Sub

    ''' <summary>
    ''' Empty: this row adds no profile line.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    '
    '   CODE INSERTHED HERE
    '
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property

    ''' <summary>
    ''' Bottom frame line Y; set this before computeRowPositions, which builds the top line from it.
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
    ''' Fills data with the defaults that breakString keeps for any field missing from a saved
    ''' string, and creates settings sections that passInSectionClasses may later replace;
    ''' formatting goes only to the local section.
    ''' </summary>
    Sub New(formatting As String)

        data = New clsraw54Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight use the caller's default band height.
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 54"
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
    ''' <summary>
    ''' The list and query members down to surfaceUsed add nothing to the list and report False.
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
    ''' Both extent queries return False and leave their ByRef values untouched, so callers get no
    ''' extents from this row.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double,
                                     ByRef maxx As Double,
                                     ByRef maxy As Double) As Boolean Implements _multiPlotSupport.IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double,
                                           ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements _multiPlotSupport.IMultiPlotting.returnMaxMinValsScaled
        Return False        'no scaled points in this option

    End Function

    ''' <summary>
    ''' Common plot settings from setCommonSettings, used for the offset dictionary, linework layer
    ''' and maximum X; it must be set before either plot routine runs.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements _multiPlotSupport.IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    ''' <summary>
    ''' Drawing ID kept in data, which makeString saves and drawTheDataNow stamps on the output.
    ''' </summary>
    Public Property drawingID As Integer Implements _multiPlotSupport.IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Omitted bands give height 0; otherwise a row height under 0.0001 falls back to the caller's
    ''' default. Example: row height 0 and default 12 gives 12, while row height 8 gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements _multiPlotSupport.IMultiPlotting.setdefaultbandheight

        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight 'take default band height
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures each heading line with the heading style and height and keeps the wider; a blank
    ''' line or a height of 0.001 or less leaves that width at 0, and omitted bands give 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements _multiPlotSupport.IMultiPlotting.computeHeadingTextWidth


        '   compute header positions

        Dim headline1TextWidth As Double
        Dim headline2TextWidth As Double
        Dim sHeight As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            Me.headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, _
                data.cboHeadingStyle, _
                data.txtDHeadingHeight, headline1TextWidth, sHeight)

            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, _
                data.cboHeadingStyle, _
                data.txtDHeadingHeight, headline2TextWidth, sHeight)
            headingWidth = Math.Max(headline1TextWidth, headline2TextWidth)
        End If

    End Sub

    Public Property HeadingTextWidthValue As Double Implements _multiPlotSupport.IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy,
                                  profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


    End Sub

    Public Property bandHeight As Double Implements _multiPlotSupport.IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Places the top line one band above the bottom. A band under 0.002, including the zero set
    ''' when bands are omitted, puts the top line on the bottom line. Example: bottom 50 and band 12
    ''' give top 62.
    ''' </summary>
    Public Sub computeRowPositions() Implements _multiPlotSupport.IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Returns the running position unchanged, so this row adds no offset to it.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements _multiPlotSupport.IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    Public Property firstPlotted As Boolean Implements _multiPlotSupport.IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    Public Property lastPlotted As Boolean Implements _multiPlotSupport.IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' False only when chkOmitBands is "1"; any other value, including blank, counts as banded.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements _multiPlotSupport.IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public Sub returnOffsets(commonSettings As torriRia.clsFrmProfilePlotCommonData) Implements _multiPlotSupport.IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(chainage As torriRia.clsfrmprofilePlotChainagePosition, commonSettings As torriRia.clsFrmProfilePlotCommonData) Implements _multiPlotSupport.IMultiPlotting.maximumYatChainagePositions


    End Sub

    ''' <summary>
    ''' Sets the collection's translation from the corner, page and given offsets, attaches the
    ''' driveway and drawing IDs, and appends the collection to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double,
                             ByVal plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean,
                             cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        ' Usages X and P, matched case-insensitively under Option Compare Text, also add the
        ' sheet's left position from the local settings. Example: corner 10, page 200, offset 5
        ' and sheet left 20 give an X translation of 235 for those usages, or 215 for any other.
        Select Case _CurrentUsage
            Case "X", "P"
                With cornerAdjust
                    plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + _
                                    localSettingsSection.sheetforxy.xleft

                    plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + _
                                    localSettingsSection.sheetforxy.yleft
                End With
            Case Else
                With cornerAdjust
                    plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                    plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
                End With

        End Select

        ' The ID pair is made into a string and set as the collection's extended data.
        Dim dadata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = dadata.makeString


        plotting.Add(plotobjects)


    End Sub

    ''' <summary>
    ''' Always reads 0 and ignores assignments.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)

        End Set
    End Property


    Public Sub plotMidBand(drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements _multiPlotSupport.IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' The band's vertical text height is this option's own text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements _multiPlotSupport.IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements _multiPlotSupport.IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(localSettings As torriRia.clsXsectLocal2, specifiedOffsets As Boolean) Implements _multiPlotSupport.IMultiPlotting.returnOffsets

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements _multiPlotSupport.IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements _multiPlotSupport.IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Section given by passInSectionClasses; stored only.
    ''' </summary>
    Public section As clsSection2

    ''' <summary>
    ''' Replaces the sections made in the constructor with the caller's; sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As torriRia.clsfrmProfBasics, section As torriRia.clsSection2, xsectGlobals As torriRia.clsXsectGlobals1, xsectlocal As torriRia.clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements _multiPlotSupport.IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub
    Private _CurrentUsage As String
    ''' <summary>
    ''' Usage code that drawTheDataNow tests to decide whether the sheet offset is added.
    ''' </summary>
    Public Property CurrentUsage As String Implements _multiPlotSupport.IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements _multiPlotSupport.IMultiPlotting.returnLayers

    End Function
    Private _editDateTime As String
    Public Property dateTimeofEdit As String Implements _multiPlotSupport.IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    Public textStyle As clsPlotDrawAllItems
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Builds three label styles from the current text settings and bandHeight, so it should run
    ''' after the band height is set.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements _multiPlotSupport.IMultiPlotting.createDefaultLabelStyles

        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight,
                                data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        'turns off leaders
        lineOnlyStyle = New clsPlotDrawAllItems
        ' Zero sizes and empty layer and style strings leave only the line layer, giving a style
        ' with no text.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight,
                                "", "", data.cboTextLayer)
        'change for left text - instead of half height set to zero
        leftTextStyle = New clsPlotDrawAllItems
        ' The right-side variant takes the same text height, offset, layer and style but no
        ' separate line layer.
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight,
                                data.cboTextLayer, data.cboTextStyle)


    End Sub

    ''' <summary>
    ''' Reports False and leaves miny untouched.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements _multiPlotSupport.IMultiPlotting.returnDatum

    End Function
    Private _bandLocation As Integer
    Public Property bandLocation As Integer Implements _multiPlotSupport.IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    ''' <summary>
    ''' The Integer interface members from here to the end have empty bodies and return 0;
    ''' returnPlotListName returns Nothing.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements _multiPlotSupport.IMultiPlotting.addXsectData

    End Function

    Public Function imultiFunction11() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction11

    End Function

    Public Function imultiFunction12() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction12

    End Function

    Public Function imultiFunction13() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction13

    End Function

    Public Function imultiFunction14() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction14

    End Function

    Public Function imultiFunction15() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction15

    End Function

    Public Function imultiFunction16() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction16

    End Function

    Public Function imultiFunction17() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction17

    End Function

    Public Function imultiFunction18() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction18

    End Function

    Public Function imultiFunction19() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction19

    End Function
    ''' <summary>
    ''' Stored for the interface; nothing in this class reads it.
    ''' </summary>
    Private _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders As Boolean Implements _multiPlotSupport.IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function isActive() As Integer Implements _multiPlotSupport.IMultiPlotting.isActive

    End Function

    Public Function imultiFunction3() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction3

    End Function

    Public Function imultiFunction4() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction4

    End Function

    Public Function imultiFunction5() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction5

    End Function

    Public Function imultiFunction6() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction6

    End Function

    Public Function imultiFunction7() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction7

    End Function

    Public Function imultiFunction8() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction8

    End Function

    Public Function imultiFunction9() As Integer Implements _multiPlotSupport.IMultiPlotting.imultiFunction9

    End Function

    Public Sub setUpClone(dataEntryObject As _multiPlotSupport.IMultiPlotting, parent As torriRia.clsObjPlotItems1) Implements _multiPlotSupport.IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As torriRia.clsObjGlobals) Implements _multiPlotSupport.IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements _multiPlotSupport.IMultiPlotting.returnPlotListName

    End Function
End Class

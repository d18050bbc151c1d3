' Implements the "Option 69" band of a multi-band profile plot through IMultiPlotting. It keeps
' its own settings in a clsraw69Data object, turns them into and back from a pipe-delimited
' string, and adds line and heading objects to a shared plotobjects collection. The caller first
' injects shared state through setCommonSettings and passInSectionClasses. It then sets
' RowPositionBottom and calls setdefaultbandheight and computeRowPositions to fix the band's
' vertical extent, and after that the plot routines draw vertical frame lines at each chainage
' position plus the heading and horizontal frame. drawTheDataNow applies the page and corner
' offsets and hands the collection to the caller's list, and Option Compare Text makes string
' tests such as the usage-code check case-insensitive.
Option Compare Text
Option Explicit On

Public Class clsraw69
    Implements IMultiPlotting
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the wider heading line; set by computeHeadingTextWidth or HeadingTextWidthValue and
    ''' passed to the heading drawing, 0 when bands are omitted.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Stays Nothing until setCommonSettings runs, and both plot routines dereference it, so that
    ''' call must come first.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Height of this band; 0 when bands are omitted, otherwise the row height or the caller's
    ''' default (see setdefaultbandheight).
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Bottom and top Y of the band; the bottom is set from outside through RowPositionBottom and
    ''' the top is derived from it in computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Every line this band draws is added here; drawTheDataNow puts this same instance into the
    ''' caller's list, offsets included.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Public data As clsraw69Data
    ''' <summary>
    ''' Usage code tested in drawTheDataNow; "X" or "P" adds the sheet origin to the translation.
    ''' </summary>
    Private _CurrentUsage As String
    Public section As clsSection2
    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' A value of 2 marks the band as the top section when the heading is drawn.
    ''' </summary>
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
    ''' <summary>
    ''' Writes FID and then the thirteen settings in a fixed order that breakString reads back by
    ''' index, each followed by "|". With the constructor defaults the result is
    ''' "profileBasicIDString69|Option 69||0|0|Standard|2.5||3||0|0|Standard|3.5|". CStr and CDbl
    ''' both use the current culture, so numbers only round-trip when writing and reading use the
    ''' same culture.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        'form. needs
        '	Heading1
        '	Heading 2
        '	Text Layer
        '	text height
        '	text prefix & suffix
        '	decimal places
        '	row height
        '	heading layer
        '	heading text style
        '	heading text height

        Dim varString As String = FID & "|"
        varString = varString & (data.txtsHeading1) & "|"
        varString = varString & (data.txtsHeading2) & "|"
        varString = varString & CStr(data.txtIDrawingID) & "|"

        varString = varString & (data.cboTextLayer) & "|"
        varString = varString & (data.cboTextStyle) & "|"
        varString = varString & CStr(data.txtDTextHeight) & "|"
        varString = varString & (data.txtSTextPrefix) & "|"
        varString = varString & (data.cboDecimals) & "|"
        varString = varString & (data.txtSTextSuffix) & "|"

        varString = varString & CStr(data.txtDRowHeight) & "|"
        varString = varString & (data.cboHeadingLayer) & "|"
        varString = varString & (data.cboHeadingStyle) & "|"
        varString = varString & CStr(data.txtDHeadingHeight) & "|"

        makeString = varString
    End Function

    ''' <summary>
    ''' Reads the layout from makeString: element 0 (the FID) is skipped, elements 1 to 13 go to the
    ''' settings, and the empty element after the trailing pipe is ignored.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim ss() As String

        ss = Split(param, "|")
        ' From here, any failing statement, such as an index past the end of a short string or a
        ' failed number conversion, is skipped. That field keeps its previous value and parsing
        ' goes on with the next field.
        On Error Resume Next

        data.txtsHeading1 = ss(1)
        data.txtsHeading2 = ss(2)
        ' Val takes the leading numeric part ("12abc" gives 12) and returns 0 for non-numeric
        ' text; the Double is then narrowed to the Integer field.
        data.txtIDrawingID = Val(ss(3))

        data.cboTextLayer = ss(4)
        data.cboTextStyle = ss(5)
        ' CDbl raises an error on non-numeric text, which the Resume Next above turns into leaving
        ' the height unchanged.
        data.txtDTextHeight = CDbl(ss(6))
        data.txtSTextPrefix = ss(7)
        data.cboDecimals = ss(8)
        data.txtSTextSuffix = ss(9)

        data.txtDRowHeight = CDbl(ss(10))
        data.cboHeadingLayer = ss(11)
        data.cboHeadingStyle = ss(12)
        data.txtDHeadingHeight = CDbl(ss(13))
    End Sub
    ''' <summary>
    ''' Constant tag written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString69"
        End Get
    End Property


    ''' <summary>
    ''' Builds a short display text from the fixed "Option 69" label and the two heading lines.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim vars As String
        vars = "Option 69"
        vars = vars & data.txtsHeading1 & "  "
        vars = vars & data.txtsHeading2
        makeFormString = vars
    End Function

    ''' <summary>
    ''' Draws one vertical line, or a three-segment cranked leader, for every chainage position,
    ''' going through the dictionary in the string order of its keys.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim theline As clsAutocadLine
        Dim thetext As clsAutocadText
        Dim thesortedDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' Uses the common settings' offset dictionary when present, otherwise the local section's
        ' one.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            thesortedDict = basicSettings.plotOffsetsSearchSortedDict
        Else
            thesortedDict = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each thekeyvaluepair As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In thesortedDict
            With thekeyvaluepair.Value
                ' A cranked leader is drawn only when the cranked and original positions differ by
                ' more than 0.01 and this band is the last one plotted; otherwise a single
                ' straight line is drawn.
                If Math.Abs(.crankedScalePosition - .originalScaledPosition) > 0.01 And lastPlotted Then
                    Dim tstY As Double
                    Dim botY As Double
                    ' The knee of the leader starts cranking distance 1 above the band top and
                    ' ends at cranking distance 2 above it.
                    tstY = topLineY + basicSettingSection.data.txtDCrankingDistance1
                    botY = topLineY + basicSettingSection.data.txtdCrankingDistance2

                    ' Clamp: with topLineY 10, distances 2 and 5, and a maximum Y of 13, botY 15
                    ' becomes 13 and tstY becomes 10 + 0.5 × 3 = 11.5, so the knee stays below the
                    ' profile.
                    If botY > .maximumScaledYValue Then
                        botY = .maximumScaledYValue
                        tstY = topLineY + 0.5 * (botY - topLineY)
                    End If

                    ' Segment one rises at the cranked position from the band bottom to tstY,
                    ' segment two slants across to the original position at botY, and segment
                    ' three rises from there to the maximum Y.
                    theline = New clsAutocadLine
                    theline.x1 = .crankedScalePosition
                    theline.x2 = theline.x1
                    theline.y1 = bottomLineY
                    theline.y2 = tstY
                    theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(theline)

                    theline = New clsAutocadLine
                    theline.x1 = .crankedScalePosition
                    theline.y1 = tstY
                    theline.x2 = .originalScaledPosition
                    theline.y2 = botY
                    theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(theline)

                    theline = New clsAutocadLine
                    theline.x1 = .originalScaledPosition
                    theline.y1 = botY
                    theline.x2 = .originalScaledPosition
                    theline.y2 = .maximumScaledYValue
                    theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(theline)
                Else
                    ' An uncranked line runs from the band bottom up to the profile's maximum Y in
                    ' the last band, or only to this band's top in any other band.
                    theline = New clsAutocadLine
                    theline.x1 = .crankedScalePosition
                    theline.x2 = theline.x1
                    theline.y1 = bottomLineY
                    If lastPlotted Then
                        theline.y2 = .maximumScaledYValue
                    Else
                        theline.y2 = topLineY
                    End If
                    theline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(theline)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Collects this band's geometry, heading text and layers into a clsProfilePlotHeadingValues
    ''' object and hands it to drawHeadingAndFrame. Nothing is drawn when bands are omitted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Not plottedInBands Then Exit Sub

        Dim theValues As New clsProfilePlotHeadingValues

        With theValues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The largest plotted X serves both as the maximum X and as the right-hand offset of
            ' the frame.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtsHeadingLine1 = data.txtsHeading1
            .txtsHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            If bandLocation = 2 Then .topSection = True
        End With

        drawHeadingAndFrame(theValues, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property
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
    ''' Sets default settings; a row height of 0 means setdefaultbandheight will take the caller's
    ''' default band height.
    ''' </summary>
    Public Sub New(formatting As String)
        data = New clsraw69Data

        With data
            .cboTextLayer = ("0")
            .cboTextStyle = ("Standard")
            .txtDTextHeight = (2.5)
            .txtSTextPrefix = ""
            .cboDecimals = ("3")
            .txtSTextSuffix = ""

            .txtDRowHeight = 0
            .txtsHeading1 = ("Option 69")
            .txtsHeading2 = ""
            .cboHeadingLayer = ("0")
            .cboHeadingStyle = ("Standard")
            .txtDHeadingHeight = (3.5)
        End With
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True


        ' Placeholder setting sections so members can be used before passInSectionClasses replaces
        ' them.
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

    ''' <summary>
    ''' Returns False and leaves the ByRef extents untouched, so this band adds nothing to the plot
    ''' extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        returnMaxMinVals = False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        returnMaxMinValsScaled = False
    End Function

    ''' <summary>
    ''' Stores the shared common settings that the plot routines read; must be called before
    ''' plotting.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    ''' <summary>
    ''' Reads and writes the drawing ID held in the settings data, which makeString also writes out.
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
    ''' Chooses the band height: 0 when bands are omitted, the caller's value when the own row
    ''' height is below 0.0001, and otherwise the own row height. With the default row height of 0
    ''' and a caller value of 8, the band becomes 8 high.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            If data.txtDRowHeight < 0.0001 Then
                Me._bandHeight = bandHeight
            Else
                Me._bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures each non-empty heading line with the heading style and height, then keeps the wider
    ''' width. A line that is not measured counts as width 0, so two empty headings give a width of
    ''' 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim newWidth1 As Double
        Dim newwidth As Double
        Dim newHeight As Double

        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            ' Empty headings, and heading heights at or below 0.001, are not measured.
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, newwidth, newHeight)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, newWidth1, newHeight)
            End If

            headingWidth = System.Math.Max(newwidth, newWidth1)
        End If
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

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
    ''' Needs RowPositionBottom and the band height to be set first. With bottom 100 and height 8
    ''' the top becomes 108, and a height under 0.002 collapses the band so that top equals bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Takes no vertical space and returns the incoming position unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
    End Function
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' False only when the basic settings' omit-bands flag is the string "1".
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                plottedInBands = False
            Else
                plottedInBands = True
            End If

        End Get
    End Property
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub 'do nothing - part of Sub chart

    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets plus the given offsets,
    ''' tags it with a clsDriveXDATA string built from the driveway ID and the drawing ID, and adds
    ''' it to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' Under Option Compare Text, "x" and "p" also match here.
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

        Dim newdata As clsDriveXDATA
        newdata = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = newdata.makeString
        ' The list gets the same instance and not a copy, so later changes to plotobjects show up
        ' in the list too.
        plotting.Add(plotobjects)
    End Sub

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Vertical text in this band uses the band's own text height setting.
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
    ''' Replaces the placeholder sections created in the constructor with the caller's shared
    ''' instances.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub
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
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' Builds the three label styles from the current text settings and bandHeight, so it should
    ''' run after the band height has been fixed.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)

        lineOnlyStyle = New clsPlotDrawAllItems
        ' Line-only style: zero text sizes and empty style names, with only the text layer given.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        ' Same text settings as textStyle, but passed through addPlotSettingsRight.
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub


    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    ''' <summary>
    ''' Stored as is; plotHeadingsAndHorFrame reads it for the value 2.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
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
    ''' <summary>
    ''' Stores the flag only; no code in this class reads it.
    ''' </summary>
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0, the default Integer.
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
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Returns Nothing, the default String.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

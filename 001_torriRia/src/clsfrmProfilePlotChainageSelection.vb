' Draws one profile band, apparently named "Option 43", that shows vertical chainage lines, plus
' its headings and horizontal frame. Its settings round-trip as a pipe-delimited string through
' makeString and breakString. The constructor fills default settings. The caller then supplies
' common settings through setCommonSettings and the section classes through passInSectionClasses.
' setdefaultbandheight, computeHeadingTextWidth and computeRowPositions then set the band
' geometry, measured up from the bottom row position. The two plot methods add lines to
' plotobjects, which drawTheDataNow offsets and appends to the caller's plotting list. Option
' Compare Text makes the string tests on usage and on the omit-bands flag case-insensitive.
Option Compare Text

Public Class clsfrmProfilePlotChainageSelection
    Implements IMultiPlotting
    ''' <summary>
    ''' Default settings sections built in the constructor; passInSectionClasses replaces all three
    ''' with the caller's instances before plotting.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics '44
    Public globalSettingsSection As clsXsectGlobals1 '44
    Public localSettingsSection As clsXsectLocal2 '44



    ''' <summary>
    ''' Widest heading text, set by computeHeadingTextWidth or HeadingTextWidthValue; it is zero
    ''' when bands are omitted and is handed to the heading object in plotHeadingsAndHorFrame.
    ''' </summary>
    Private headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height chosen by setdefaultbandheight; computeRowPositions turns it into topLineY.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Row bounds of the band: the caller sets bottomLineY, and topLineY is bottomLineY plus the
    ''' band height.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Accumulates every line this band draws; drawTheDataNow sets its translation and hands it to
    ''' the caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public data As clsfrmProfilePlotChainageSelectionData

    ''' <summary>
    ''' Writes FID first, then the thirteen settings each followed by "|"; the field order must
    ''' match the indices read in breakString, and the trailing pipe leaves an empty last element
    ''' after splitting.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim outstring As String = FID & "|"
        With data
            outstring &= .txtsHeading1 & "|"
            outstring &= .txtsHeading2 & "|"
            outstring &= .txtIDrawingID & "|"
            outstring &= .cboTextLayer & "|"
            outstring &= .cboTextStyle & "|"
            outstring &= .txtDTextHeight & "|"
            outstring &= .txtSTextPrefix & "|"
            outstring &= .cboDecimals & "|"
            outstring &= .txtSTextSuffix & "|"
            outstring &= .txtDRowHeight & "|"
            outstring &= .cboHeadingLayer & "|"
            outstring &= .cboHeadingStyle & "|"
            outstring &= .txtDHeadingHeight & "|"
        End With
        Return outstring
    End Function

    ''' <summary>
    ''' Index 0 holds FID and is not read back; fields 1 to 13 map in the same order makeString
    ''' wrote them.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim strarray() As String = Split(param, Chr(124))
        ' Any failing assignment is skipped and the next one still runs. A string with only 6
        ' elements sets fields 1 to 5, and the rest keep their current values. A non-numeric
        ' height is left unchanged rather than raising.
        On Error Resume Next
        With data
            .txtsHeading1 = strarray(1)
            .txtsHeading2 = strarray(2)
            ' Val takes the leading numeric part of the text, so "12x" gives 12 and text with no
            ' leading digits gives 0.
            .txtIDrawingID = Val(strarray(3))
            .cboTextLayer = strarray(4)
            .cboTextStyle = strarray(5)
            .txtDTextHeight = strarray(6)
            .txtSTextPrefix = strarray(7)
            .cboDecimals = strarray(8)
            .txtSTextSuffix = strarray(9)
            .txtDRowHeight = strarray(10)
            .cboHeadingLayer = strarray(11)
            .cboHeadingStyle = strarray(12)
            .txtDHeadingHeight = strarray(13)
        End With
    End Sub

    ''' <summary>
    ''' Fixed identifier stored as the first field of the serialised string.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID 'XSECTBASICID IDString
        Get
            Return "profileBasicIDString43"
        End Get
    End Property
    ''' <summary>
    ''' The text is for display in the form; "Option 43" is joined straight onto the first heading
    ''' with no separator, and two spaces separate the headings.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim thestr As String = "Option 43"
        thestr &= data.txtsHeading1 & "  "
        thestr &= data.txtsHeading2
        Return thestr
    End Function
    ''' <summary>
    ''' Draws one vertical line per chainage position. It uses the sorted positions from the common
    ''' settings when present, otherwise those from the local settings section. Needs
    ''' setCommonSettings first, since basicSettings is read unconditionally.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText


        Dim sortedList As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            sortedList = basicSettings.plotOffsetsSearchSortedDict
        Else
            sortedList = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        For Each keyValue In sortedList

            ' A cranked (dog-leg) line is drawn only when the cranked and original x positions
            ' differ by more than 0.01 and this is the last plotted band. Otherwise a single
            ' straight vertical is drawn at the cranked position.
            If Math.Abs(keyValue.Value.crankedScalePosition - keyValue.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                'draw the cranked line
                Dim startly As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim endly As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Clamps the dog-leg below the profile. For example, with topLineY 100 and crank
                ' distances 2 and 5, startly is 102 and endly is 105. If the maximum Y is 103,
                ' endly becomes 103 and startly 100 + 0.5 × 3 = 101.5.
                If endly > keyValue.Value.maximumScaledYValue Then
                    endly = keyValue.Value.maximumScaledYValue
                    startly = topLineY + 0.5 * (endly - topLineY)
                End If
                ' First segment: vertical at the cranked x from the band bottom up to the start of
                ' the crank.
                Dim aline As New clsAutocadLine
                aline.x1 = keyValue.Value.crankedScalePosition
                aline.x2 = aline.x1
                aline.y1 = bottomLineY
                aline.y2 = startly
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)

                ' Second segment: diagonal from the cranked x at startly across to the original x
                ' at endly.
                aline = New clsAutocadLine
                aline.x1 = keyValue.Value.crankedScalePosition
                aline.y1 = startly
                aline.x2 = keyValue.Value.originalScaledPosition
                aline.y2 = endly
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)

                ' Third segment: vertical at the original x from the end of the crank up to the
                ' profile's maximum scaled Y.
                aline = New clsAutocadLine
                aline.x1 = keyValue.Value.originalScaledPosition
                aline.y1 = endly
                aline.x2 = keyValue.Value.originalScaledPosition
                aline.y2 = keyValue.Value.maximumScaledYValue
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)
            Else


                Dim aline As New clsAutocadLine
                aline.x1 = keyValue.Value.crankedScalePosition
                aline.x2 = aline.x1
                aline.y1 = bottomLineY
                ' Only the last plotted band extends its lines up to the profile; lower bands stop
                ' at their own top line.
                If lastPlotted Then
                    aline.y2 = keyValue.Value.maximumScaledYValue
                Else
                    aline.y2 = topLineY
                End If
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Does nothing when bands are omitted. Otherwise it copies this band's geometry, heading text
    ''' and layers into a heading object and passes it to drawHeadingAndFrame with the global top
    ''' settings. The right-hand extent comes from the common settings' maximum plotted X, so
    ''' setCommonSettings must already have run.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Not plottedInBands Then Exit Sub
        Dim headingClass As New clsProfilePlotHeadingValues
        With headingClass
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
            ' Band location 2 marks the heading as belonging to the top section; any other value
            ' leaves that flag at its default.
            If bandLocation = 2 Then .topSection = True
        End With
        modSectionProfileDrawing.drawHeadingAndFrame(headingClass, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Returns or overrides topLineY directly; computeRowPositions overwrites any value set here.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property
    ''' <summary>
    ''' The caller sets this before computeRowPositions, which builds the top line from it.
    ''' </summary>
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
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
    ''' A row height of 0 here means setdefaultbandheight falls back to the caller's default band
    ''' height. The formatting argument is passed on only to the local settings section.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsfrmProfilePlotChainageSelectionData
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0

            .txtsHeading1 = "Option 43"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5

        End With
        ' Clearance between heading text and frame, taken from a shared constant rather than
        ' stored with the settings.
        headingCLearance = modConstants.profilePlotHeadingClearance

        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub
    ''' <summary>
    ''' This band reports no alignments, layers or surfaces, so each list and usage query returns
    ''' False without changing the list.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return False
    End Function
    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        Return False
    End Function
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Return False
    End Function
    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return False
    End Function
    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return False
    End Function
    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return False
    End Function

    ''' <summary>
    ''' Returns False and leaves the ByRef arguments untouched, so the caller's extents are not
    ''' widened by this band.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    ''' <summary>
    ''' Must be called before either plot method; both read basicSettings without a null check.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Maps onto the stored drawing ID, which is also serialised as field 3 and written into the
    ''' XData in drawTheDataNow.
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
    ''' Omitted bands get height 0. Otherwise a stored row height below 0.0001 counts as unset. For
    ''' example, stored 0 with default 10 gives 10, while stored 8 gives 8 whatever the default.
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
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth


        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If


        Dim widthOne As Double
        Dim widthTwo As Double
        Dim heightDummy As Double
        ' Blank headings and heading heights of 0.001 or less are not measured, so their width
        ' stays 0 and cannot win the maximum.
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, widthOne, heightDummy)
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, widthTwo, heightDummy)

        headingWidth = System.Math.Max(widthOne, widthTwo)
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
    ''' A band height below 0.002 collapses the band so the top equals the bottom. For example,
    ''' bottom 50 with height 10 puts the top at 60.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
            Exit Sub
        End If
        topLineY = bottomLineY + _bandHeight

    End Sub
    ''' <summary>
    ''' Returns the running position unchanged, so this band takes up no space for grade and length
    ''' positions.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition 'nothing done - but dont want to revise original code so this will work.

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
    ''' Decides whether vertical lines reach the profile and whether cranked lines are drawn, and is
    ''' passed on to the heading object.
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
    ''' The band is in bands unless the omit-bands flag is "1"; the same flag zeroes band height and
    ''' heading width elsewhere.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then Return False Else Return True
        End Get
    End Property
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub
    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets plus the caller's
    ''' offsets, tags it with XData built from the driveway ID and the stored drawing ID, and adds
    ''' it to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            ' For "X" or "P" usage, in either case under Option Compare Text, the local sheet's
            ' left corner is also added to both offsets.
            If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft 'CELLS FOR XSCTG STYLE
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft 'CELLS FOR XSCTG STYLE
            Else
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End If

        End With


        Dim dxData As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = dxData.makeString
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always reports 0, and the setter discards its value, so this band never sits above a datum.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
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
    ''' Vertical band text uses the same height as the band's label text.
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
    ''' Replaces the three settings sections created in the constructor; the section list argument
    ''' is not stored.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub

    Private _CurrentUsage As String
    ''' <summary>
    ''' Usage code read by drawTheDataNow to decide whether the sheet corner offsets apply.
    ''' </summary>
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
    Private _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Builds three label styles from the current text settings and band height, so it should
    ''' follow setdefaultbandheight. A style built earlier keeps the old height.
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


    Private _bandLocation As Integer

    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where the value 2 marks the heading as a top-section
    ''' heading.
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
    ''' Stored only; no code here reads this flag.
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
''' Holds the same thirteen setting names that makeString writes and breakString reads, in the same
''' order.
''' </summary>
Public Class clsraw44Data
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

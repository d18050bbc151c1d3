Option Compare Text
Option Explicit On

''' <summary>
''' A plotting option that draws only a headed band, its horizontal frame and vertical leaders at
''' chainage positions. Most interface members are left empty, so they return False, 0 or Nothing.
''' </summary>
Public Class clsraw56
    Implements IMultiPlotting
    Public basicSettingSection As clsfrmProfBasics 'This MUST NEVER be passed in as new
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    Private headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight, _datumLevel As Double
    Private bottomLineY As Double 'lowest level position
    Private topLineY As Double 'highest level position
    Private datum As Double 'lowest y value position - used for grids when sheet size is undenfined until we actually plot.
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double

    Private _firstPlotted, _lastPlotted As Boolean
 Public data As clsraw56Data
 Private _CurrentUsage As String
 Public section As clsSection2 'no need for an 'As New' Constructor as this is always instantiated euither by reading from string or via the addxsect as in the past.

    Private _editDateTime As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Field 0 is FID and fields 1 to 13 follow in the exact order breakString reads them, so a new
    ''' field must go at the same index in both. A value that contains "|" shifts every later field.
    ''' The trailing "|" yields an extra empty element on split.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim tmp As String
        tmp = FID & "|"
        tmp = tmp & data.txtsHeading1 & "|"
        tmp = tmp & data.txtsHeading2 & "|"
        tmp = tmp & data.txtIDrawingID & "|"
        tmp = tmp & data.cboTextLayer & "|"
        tmp = tmp & data.cboTextStyle & "|"
        tmp = tmp & data.txtDTextHeight & "|"
        tmp = tmp & data.txtSTextPrefix & "|"
        tmp = tmp & data.cboDecimals & "|"
        tmp = tmp & data.txtSTextSuffix & "|"
        tmp = tmp & data.txtDRowHeight & "|"
        tmp = tmp & data.cboHeadingLayer & "|"
        tmp = tmp & data.cboHeadingStyle & "|"
        tmp = tmp & data.txtDHeadingHeight & "|"
        Return tmp
    End Function
    ''' <summary>
    ''' Reads fields by position, and s(0) (the FID) is never checked.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim s() As String = Split(param, "|")
        ' This covers the rest of the sub, so a short string or a bad number skips that assignment
        ' and the field keeps its current value (the constructor default on a new object).
        On Error Resume Next
        data.txtsHeading1 = s(1)
        data.txtsHeading2 = s(2)
        ' Val returns 0 when the text does not start with a number.
        data.txtIDrawingID = Val(s(3))
        data.cboTextLayer = s(4)
        data.cboTextStyle = s(5)
        ' The text is converted implicitly to Double with current culture rules. If conversion
        ' fails the line is skipped by the error handler above.
        data.txtDTextHeight = s(6)
        data.txtSTextPrefix = s(7)
        data.cboDecimals = s(8)
        data.txtSTextSuffix = s(9)
        data.txtDRowHeight = s(10)
        data.cboHeadingLayer = s(11)
        data.cboHeadingStyle = s(12)
        data.txtDHeadingHeight = s(13)
    End Sub
    ''' <summary>
    ''' Written as field 0 of makeString. breakString ignores it.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString56"
        End Get
    End Property
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' Heading1 follows the prefix with no separator, then two spaces and heading2. For
        ' example, heading1 "Levels" gives "Option 56Levels  ".
        Dim tmp As String = "Option 56"
        tmp = tmp & data.txtsHeading1 & "  "
        tmp = tmp & data.txtsHeading2
        Return tmp
    End Function
    'if set to plot with no bands then currently tyou get no vertical frame plotted.
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim txtLine As clsAutocadLine
        Dim topangled As Double
        Dim searchdict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' A dictionary on the common settings takes precedence, and the local section's own
        ' dictionary is used only when that is Nothing.
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            searchdict = basicSettings.plotOffsetsSearchSortedDict
        Else
            searchdict = localSettingsSection.plotOffsetsSearchSortedDict()
        End If
        'Footway crossings plotted on main level profile and present
        'not always plot them
        'not always plot like for like (if the driveway is wider than the property then the property.
        '       technically should drop to the bottom of the subrgrade, but that would need analysis.
        'TOP 5 ASSUMPTIONS ABOUT FOOTWAY CROSSINGS & DRIVEWAYS
        'ASSUMPTION 1: The centreLINE of the driveway is the centrelin.e. of the entrance! not necessarily of the end of the footway crossing or the front edge of the property.
        'ASSUMPTION 2: the line from the entrance under the design road to it's subgrade does NOT need to go to zero
        '        this applies to hinged down and stepped down driveways.
        'assumption 2a: steps are plotted as diagonal zig zag marks in the communicator - but not in the profile drawing.
        'ASSUMPTION 3: if adjacent property is higher than the driveway at the boundary.
        'ASSUMPTION 4: if adjacent driveway then the midpoint of the dropline is the crankpoint.
        'ASSUMPTION 5: if adjacent property of higher level than neighbouring then baseline.
        '50/50 chance {we know it has to be baseline so might as well not print it} = baseline
        '50/50 chance{we know it has to be crankpoint=footwaycrossingCL}
        'assumption 6 the crankpoint*** DEFINITION IS: the inside edge of the property FWXing/DW junction
        'The logic for plotting the junction is: the end of the front edge of the footway crossing.
        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In searchdict
            ' A leader is cranked only when the cranked and original x differ by more than 0.01
            ' scaled units and this is the last plotted band. Otherwise a single straight line is
            ' drawn. The cranked leader has three segments: up at the cranked x, a diagonal across
            ' to the original x, then up to the chainage's maximum y.
            If System.Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                topangled = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim midPoint As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Keeps the diagonal from overshooting the profile. With topLineY 100, distance2 5
                ' and maximum y 103, midPoint becomes 103 and topangled becomes 100 + 0.5 * 3 =
                ' 101.5.
                If midPoint > kvp.Value.maximumScaledYValue Then
                    midPoint = kvp.Value.maximumScaledYValue
                    topangled = topLineY + 0.5 * (midPoint - topLineY)
                    'this is to cope with long driveway crossings plotted in very narrow bands.
                End If
                txtLine = New clsAutocadLine
                txtLine.x1 = kvp.Value.crankedScalePosition
                txtLine.x2 = txtLine.x1
                txtLine.y1 = bottomLineY
                txtLine.y2 = topangled
                txtLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(txtLine)
                txtLine = New clsAutocadLine
                txtLine.x1 = kvp.Value.crankedScalePosition
                txtLine.y1 = topangled
                txtLine.x2 = kvp.Value.originalScaledPosition
                txtLine.y2 = midPoint
                txtLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(txtLine)
                txtLine = New clsAutocadLine
                txtLine.x1 = kvp.Value.originalScaledPosition
                txtLine.y1 = midPoint
                txtLine.x2 = kvp.Value.originalScaledPosition
                txtLine.y2 = kvp.Value.maximumScaledYValue
                txtLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(txtLine)
            Else
                txtLine = New clsAutocadLine
                txtLine.x1 = kvp.Value.crankedScalePosition
                txtLine.x2 = txtLine.x1
                txtLine.y1 = bottomLineY
                ' Only the last plotted band extends the line up to the chainage's maximum y.
                ' Lower bands stop at their own top line.
                If lastPlotted Then
                    txtLine.y2 = kvp.Value.maximumScaledYValue
                Else
                    txtLine.y2 = topLineY
                End If
                txtLine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(txtLine)
            End If
        Next
     End Sub
    ''' <summary>
    ''' Returns without drawing anything when bands are omitted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub
        Dim x As New clsProfilePlotHeadingValues
        With x
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' Both the maximum x and the right offset take the same plotted maximum x.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only band location 2 marks this as the top section. Any other value leaves
            ' topSection at its default.
            If bandLocation = 2 Then .topSection = True
        End With
        drawHeadingAndFrame(x, Nothing, 1, 1, globalSettingsSection.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub
    ''' <summary>
    ''' Set by computeRowPositions, and the parent may overwrite it directly.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            'why do we hav egot rows and y instead of x and y?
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
    ''' A row height of 0 means the band height passed to setdefaultbandheight is used instead. The
    ''' drawing ID is left at 0.
    ''' </summary>
    Public Sub New(formatting As String)
        data = New clsraw56Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0

            .txtsHeading1 = "Option 56"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        ' These sections are replaced by passInSectionClasses, so the instances created here are
        ' used only until that call.
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting) 'Now contains sectionLines.
    End Sub
    '
    '#####################################################################################################################################
    '
    'basic IMultiPlotting routines 
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        'does nowt as just uses its parents.
    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        'does nowt as just uses its parents.
    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        'does nowt as just uses its parents.
    End Function
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        'we ae not using alignments here.
    End Function
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
    End Function
    ''' <summary>
    ''' Callers always get False and the ByRef values are left untouched.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False 'not using this.
    End Function
   ''' <summary>
   ''' Callers always get False and the ByRef values are left untouched.
   ''' </summary>
   Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False 'not using this.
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
    ''' Precedence: when bands are omitted the height is 0. A row height below 0.0001 (including the
    ''' default 0) takes the passed default, otherwise the own row height is used. For example, row
    ''' height 0 with default 10 gives 10, and row height 6 gives 6.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        ' The omit flag is stored as text, and only "1" counts as set.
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
    ''' A heading line that is blank, or a heading height of 0.001 or less, leaves that line's width
    ''' at 0. With both lines skipped the width is 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim firstWidth As Double
        Dim secondWidth As Double
        Dim dontCare As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, firstWidth, dontCare)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, secondWidth, dontCare)
            End If
            headingWidth = System.Math.Max(firstWidth, secondWidth) 'this way the heading width takes the larger of the two.
        End If
    End Sub
    ''' <summary>
    ''' The setter replaces the width worked out by computeHeadingTextWidth, and
    ''' plotHeadingsAndHorFrame uses whichever value was set last.
    ''' </summary>
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value 'passing in because may change as users change titles/fonts or heights.
        End Set
    End Property
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    'dont need to do any level amending for this drawing option.
    End Sub
    ''' <summary>
    ''' Setting this directly bypasses the omit-bands and row-height rules in setdefaultbandheight.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' bottomLineY and the band height must already be set. With bottom 50 and band height 8, the
    ''' top is 58.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'calculates Top Y value. No shuffing of datulm, always done by parent.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition 'not used here.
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
    ''' False only when the omit flag is exactly "1". Any other value, including blank, plots bands.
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
    End Sub ' Maximum y for a chainage might not necessarily be the line y value - all down to the eye shot in the profile drawing.
    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        'most drawings have the same max line y, other cases have higher position..
    End Sub
    ''' <summary>
    ''' Sets the translation for this option's objects, tags them with driveway and drawing IDs, and
    ''' appends them to the plotting list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim DRIVE As clsDriveXDATA
        '8/7/2016 we seemed to adding the localsection.sheetfor x three times over !!!!!! in all the previous lines.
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
        'simply copy the plot objects to the very start of the plotting list.
        'obviously re plotting will not involve removing the existing plotobjects line.
        'variables are simple due to the nature of this option - no need for datum changes or change of pPLO.
        DRIVE = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = DRIVE.makeString()
        ' Each call appends another entry to the plotting list.
        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Always reports 0, and the setter discards its value.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)
        End Set
    End Property
    'new bandproc.
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' Vertical band text reuses the band text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'replaces the returnMaxMinVals function.
    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
        'replaces the ZReturn line function.
        'incorporates the previous function
    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub
    ''' <summary>
    ''' Replaces all three settings sections created in the constructor. The section list is not
    ''' kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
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
    ''' <summary>
    ''' Returns Nothing, so callers must cope with a missing list.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        'to be used by the view sub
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
    ''' Passes the band height current at the time of the call, so setdefaultbandheight should run
    ''' first.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        ' A line-only style with zero text height and no text style, placed on the text layer.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems 'also switched off fot his output.
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
        'basic function, fits in with all the others.
    End Function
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
#Region "spare functions for later use"
    ''' <summary>
    ''' Each spare function returns 0.
    ''' </summary>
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
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
    Get
    Return _drawDownTopLeaders 
    End Get
    Set(value As Boolean)
    _drawDownTopLeaders = value 
    End Set
    End Property
    'try placing this with the interface.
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
#End Region
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub
    ''' <summary>
    ''' Returns Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class

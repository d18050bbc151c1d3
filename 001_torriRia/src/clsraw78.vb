' Provides a plotting option that implements IMultiPlotting. Its settings are a clsraw78Data
' object, which is written to and read from a pipe-delimited string. It draws vertical offset
' lines, bent into dog-legs where positions were cranked, plus a heading frame into one
' clsMyObjectCollection. The caller's data reaches it through setCommonSettings and
' passInSectionClasses, which must run before plotting. The band height and band edges must be
' worked out before the plot methods read topLineY and bottomLineY, and drawTheDataNow then places
' the collection and adds it to the output list.
Imports torriRia.modSectionProfileDrawing
Imports csdControls

Public Class clsraw78
    Implements IMultiPlotting
    ''' <summary>
    ''' Source of chkOmitBands, the two cranking distances and the text offset; a fresh instance
    ''' comes from the constructor until passInSectionClasses supplies one.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    ''' <summary>
    ''' Only its topsettings is used, when the heading frame is drawn.
    ''' </summary>
    Public globalSettingsSection As clsXsectGlobals1
    ''' <summary>
    ''' Gives the fallback offsets dictionary and the sheetforxy origin used for X or P usage.
    ''' </summary>
    Public localSettingsSection As clsXsectLocal2
    ''' <summary>
    ''' Width of the wider heading line, passed on to the heading frame.
    ''' </summary>
    Private headingWidth As Double

    ''' <summary>
    ''' Set only by setCommonSettings; the plot methods read it without a Nothing check on it.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData


    ''' <summary>
    ''' 0 when bands are omitted; otherwise the row height override or the caller's default.
    ''' </summary>
    Private _bandHeight As Double

    Private _datumLevel As Double
    ''' <summary>
    ''' Bottom band edge, supplied through RowPositionBottom.
    ''' </summary>
    Private bottomLineY As Double
    ''' <summary>
    ''' Top band edge from computeRowPositions; the cranking bends are measured above it.
    ''' </summary>
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Holds all lines drawn by this option; drawTheDataNow translates it and hands it over.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Taken from profilePlotHeadingClearance in the constructor and not refreshed afterwards.
    ''' </summary>
    Private headingCLearance As Double
    Private _firstPlotted As Boolean    'first time comes to profile plotting area
    Private _lastPlotted As Boolean     'last time the plotting area is used (used to add the string to)
    ''' <summary>
    ''' Settings that makeString writes and breakString restores in the same field order.
    ''' </summary>
    Public data As clsraw78Data

    ''' <summary>
    ''' With the constructor defaults and drawing ID 0, and a culture that uses a dot decimal, this
    ''' gives "rawBasicIDString78|Option 78||0|0|Standard|2.5||3||0|0|Standard|3.5|". Fourteen pipes
    ''' split into fifteen parts, the last one empty, and a pipe typed into any text field would
    ''' shift later fields on read-back.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim temp As String = FID & "|" 'newstring 
        temp = temp & data.txtsHeading1 & "|" 'newstring 
        temp = temp & data.txtsHeading2 & "|" 'newstring 
        temp = temp & data.txtIDrawingID & "|" 'newstring 
        temp = temp & data.cboTextLayer & "|" 'newstring 
        temp = temp & data.cboTextStyle & "|" 'newstring 
        temp = temp & data.txtDTextHeight & "|" 'newstring 
        temp = temp & data.txtSTextPrefix & "|" 'newstring 
        temp = temp & data.cboDecimals & "|" 'newstring 
        temp = temp & data.txtSTextSuffix & "|" 'newstring 
        temp = temp & data.txtDRowHeight & "|" 'newstring 
        temp = temp & data.cboHeadingLayer & "|" 'newstring 
        temp = temp & data.cboHeadingStyle & "|" 'newstring 
        temp = temp & data.txtDHeadingHeight & "|" 'newstring 

        Return temp
    End Function
    ''' <summary>
    ''' Part 0 is skipped; parts 1 to 13 fill the same fields that makeString wrote, in order.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString

        Dim splitvalue() As String
        ' Without a pipe the array has one element, and every index below fails.
        splitvalue = Split(param, "|")
        ' Each failing assignment is skipped on its own, so missing or unconvertible parts keep
        ' the values the fields already had.
        On Error Resume Next
        'the first value will be the class name and can be ignored
        data.txtsHeading1 = splitvalue(1)
        data.txtsHeading2 = splitvalue(2)
        ' Val takes the leading number, so "7x" gives 7 and "x7" gives 0.
        data.txtIDrawingID = Val(splitvalue(3))
        data.cboTextLayer = splitvalue(4)
        data.cboTextStyle = splitvalue(5)
        ' This is an implicit conversion to Double; an empty part raises an error that is skipped,
        ' so the old height stays. The row and heading heights below behave the same way.
        data.txtDTextHeight = splitvalue(6)
        data.txtSTextPrefix = splitvalue(7)
        data.cboDecimals = splitvalue(8)
        data.txtSTextSuffix = splitvalue(9)
        data.txtDRowHeight = splitvalue(10)
        data.cboHeadingLayer = splitvalue(11)
        data.cboHeadingStyle = splitvalue(12)
        data.txtDHeadingHeight = splitvalue(13)

        Exit Sub
    End Sub
    ''' <summary>
    ''' Written as part 0 of the saved string.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "rawBasicIDString78"
        End Get
    End Property

    

    ''' <summary>
    ''' Heading 1 follows the prefix with no separator, so the defaults give "Option 78Option 78  ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim theVal As String = "Option 78"
        theVal = theVal & data.txtsHeading1 & "  "
        theVal = theVal & data.txtsHeading2
        Return theVal
    End Function

    ''' <summary>
    ''' Adds one line per offset position to plotobjects. On the last band a cranked position gets
    ''' three segments instead of one, running up from the cranked x, across to the original x, then
    ''' up to the maximum y.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'plot the offsets including the offsets in this class
        Dim templine As clsAutocadLine
        Dim tempText As clsAutocadText

        Dim dict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' Uses the common dictionary unless it is Nothing, then falls back to the local section's.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            dict = basicSettings.plotOffsetsSearchSortedDict
        Else
            dict = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        For Each offset As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In dict
            ' Shifts of 0.01 or less are ignored; both conditions are evaluated because "And" does
            ' not short-circuit.
            If Math.Abs(offset.Value.crankedScalePosition - offset.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                Dim midY As Double
                Dim bottomY As Double
                ' For example, topLineY 20 with cranking distances 2 and 5 gives midY 22 and
                ' bottomY 25.
                midY = topLineY + basicSettingSection.data.txtDCrankingDistance1
                bottomY = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the lower bend would pass the maximum y, it is clamped there and midY moves
                ' halfway: with maximum 24 and top 20, bottomY becomes 24 and midY 22.
                If bottomY > offset.Value.maximumScaledYValue Then
                    bottomY = offset.Value.maximumScaledYValue
                    midY = topLineY + 0.5 * (bottomY - topLineY)
                End If
                ' Vertical at the cranked x from the band bottom to midY.
                templine = New clsAutocadLine
                templine.x1 = offset.Value.crankedScalePosition
                templine.x2 = templine.x1
                templine.y1 = bottomLineY
                templine.y2 = midY
                templine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(templine)
                ' Slanted link from the cranked x at midY to the original x at bottomY.
                templine = New clsAutocadLine
                templine.x1 = offset.Value.crankedScalePosition
                templine.y1 = midY
                templine.x2 = offset.Value.originalScaledPosition
                templine.y2 = bottomY
                templine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(templine)

                ' Vertical at the original x from bottomY to the maximum y.
                templine = New clsAutocadLine
                templine.x1 = offset.Value.originalScaledPosition
                templine.y1 = bottomY
                templine.x2 = offset.Value.originalScaledPosition
                templine.y2 = offset.Value.maximumScaledYValue
                templine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(templine)


            Else

                ' Straight vertical at the cranked x when there is no dog-leg.
                templine = New clsAutocadLine
                templine.x1 = offset.Value.crankedScalePosition
                templine.x2 = templine.x1
                templine.y1 = bottomLineY
                ' The last band reaches the maximum y; other bands end at their top edge.
                If lastPlotted Then
                    templine.y2 = offset.Value.maximumScaledYValue
                Else
                    templine.y2 = topLineY
                End If
                templine.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(templine)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Gathers the band edges, heading lines and sizes, layers and collection into a
    ''' clsProfilePlotHeadingValues object for drawHeadingAndFrame.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' No frame or heading is drawn when bands are omitted.
        If plottedInBands = False Then Exit Sub

        Dim theHS = New clsProfilePlotHeadingValues()
        With theHS
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ' The maximum x and the right offset both take maximumXValuePlotted.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' topSection is set only when bandLocation is 2.
            If bandLocation = 2 Then
                .topSection = True
            End If
        End With

        ' Reads globalSettingsSection.topsettings, so that object must be set.
        modSectionProfileDrawing.drawHeadingAndFrame(theHS, Nothing, 1, 1, Me.globalSettingsSection.topsettings)

    End Sub


    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Written by computeRowPositions and open to overwrite by the caller.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property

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
    ''' Sets the default settings and creates the collection and settings objects; formatting goes
    ''' only to clsXsectLocal2.
    ''' </summary>
    Public Sub New(formatting As String)
        Me.data = New clsraw78Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 78"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        ' These serve until passInSectionClasses replaces them.
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub

    ''' <summary>
    ''' Return Nothing in a Boolean function gives False, as do the other Boolean stubs here.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return Nothing
    End Function

    ''' <summary>
    ''' With no Return, the result is the Boolean default, False; layerUsed behaves the same.
    ''' </summary>
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Return Nothing
    End Function
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return Nothing
    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return Nothing
    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        'don't want to interfer with xs plotting 
        Return False
    End Function
    ''' <summary>
    ''' Gives False without setting the ByRef bounds.
    ''' </summary>
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False 'nothing returned typically
    End Function
    ''' <summary>
    ''' Required before plotting, since both plot methods read basicSettings.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Kept in data, so it is saved by makeString and used in the XData tag.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal Value As Integer)
            data.txtIDrawingID = Value
        End Set
    End Property

    ''' <summary>
    ''' Omitted bands give 0. Otherwise a row height under 0.0001 falls back to the argument: row
    ''' height 0 with argument 6 gives 6, and row height 10 gives 10.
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
    ''' Gives 0 when bands are omitted; otherwise keeps the larger of the two heading measurements
    ''' from clsACW.textSize.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        Dim yValue1 As Double
        Dim yValue2 As Double
        Dim yValue3 As Double 'unused - height not needed
        ' Headings that are blank, or have a height of 0.001 or less, are not measured and count
        ' as 0.
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, yValue1, yValue3)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, yValue2, yValue3)
        End If
        ' For example, 25 and 18 give 25; if neither heading is measured the width is 0.
        headingWidth = Math.Max(yValue1, yValue2)
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal Value As Double)
            headingWidth = Value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub


    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal Value As Double)
            _bandHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds the band height to the bottom edge: 60 plus 8 gives 68. A band under 0.002 gives a top
    ''' equal to the bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub

    ''' <summary>
    ''' Takes no space, so the running position comes back unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal Value As Boolean)
            _firstPlotted = Value
        End Set
    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal Value As Boolean)
            _lastPlotted = Value
        End Set
    End Property

    ''' <summary>
    ''' chkOmitBands "1" means no band; any other value means plotted in bands.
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
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' Builds the translation from corner, page and given offsets. For example, corner 10, page 200
    ''' and yoffset 4 give a yTrans of 214, plus sheetforxy.yleft in X or P usage. The collection is
    ''' then tagged with the XData string and appended.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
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

        ' The XData string is built from the given driveway ID and this option's drawing ID.
        Dim tempdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = tempdata.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reads 0; assignments are discarded.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(ByVal Value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub


    ''' <summary>
    ''' Gives the band text height.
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
    ''' Replaces the settings objects from the constructor and keeps section; sectionlist is not
    ''' kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub
    Private _CurrentUsage As String
    Public section As clsSection2
    ''' <summary>
    ''' drawTheDataNow checks it for "X" or "P" to decide whether the sheet offset applies.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal Value As String)
            _CurrentUsage = Value
        End Set
    End Property
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Return Nothing  'layer information can be taken from basicClass
    End Function
    Private _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal Value As String)
            _editDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the label styles from the current text settings and bandHeight, so the band height
    ''' must be final before this runs.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "")
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle)
    End Sub

    ''' <summary>
    ''' These stay Nothing until createDefaultLabelStyles runs.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        ' Gives True and leaves miny unchanged.
        Return True
    End Function

    Private _bandLocation As Integer
    ''' <summary>
    ''' Compared with 2 when the heading frame is drawn.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal Value As Integer)
            _bandLocation = Value
        End Set
    End Property

    ''' <summary>
    ''' Return Nothing in an Integer function gives 0, as do the imultiFunction members and
    ''' isActive.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData
        Return Nothing
    End Function
    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11
        Return Nothing
    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12
        Return Nothing
    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13
        Return Nothing
    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14
        Return Nothing
    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15
        Return Nothing
    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16
        Return Nothing
    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17
        Return Nothing
    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18
        Return Nothing
    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19
        Return Nothing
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

    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        Return Nothing
    End Function

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3
        Return Nothing
    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4
        Return Nothing
    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5
        Return Nothing
    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6
        Return Nothing
    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7
        Return Nothing
    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8
        Return Nothing
    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9
        Return Nothing
    End Function


    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        'default no actions required
    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        ' Gives an empty string, not Nothing.
        Return ""
    End Function

End Class

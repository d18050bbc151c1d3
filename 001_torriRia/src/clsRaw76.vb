Option Compare Text
Public Class clsraw76
    Implements IMultiPlotting

    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ' mid band options 
    Private headingWidth As Double

    ' commonn settings
    Private basicSettings As clsFrmProfilePlotCommonData

    ' band height
    Private _bandHeight As Double
    Private _datumLevel As Double

    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double

    ' plot objects holding everythign generated
    Public plotobjects As clsMyObjectCollection

    ' designate whether owned by first or last label of ground surface
    'simply enough is this is first or last on section list
    ' some things require only be done once
    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    'holds specific data for the object
    Public data As clsraw76Data

    Private _CurrentUsage As String
    ' holds data for calculations
    Public section As clsSection2

    'requirement for this string
    Private _editDateTime As String

    '   solely dedicated to a IMultiPlotting class
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _bandLocation As Integer

    Private _drawDownTopLeaders As Boolean


    ' print strings to save formatting to drawing
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim answer As String

        ' The layout is the FID, then 13 fields, each followed by "|". Split therefore yields 15
        ' items, and the last one is empty. Values are written unescaped, so a heading containing
        ' "|" splits into extra fields when read back, and every later field shifts by one.
        answer = FID & "|"
        answer &= data.txtsHeading1 & "|"
        answer &= data.txtsHeading2 & "|"
        answer &= data.txtIDrawingID & "|"
        answer &= data.cboTextLayer & "|"
        answer &= data.cboTextStyle & "|"
        answer &= data.txtDTextHeight & "|"
        answer &= data.txtSTextPrefix & "|"
        answer &= data.cboDecimals & "|"
        answer &= data.txtSTextSuffix & "|"
        answer &= data.txtDRowHeight & "|"
        answer &= data.cboHeadingLayer & "|"
        answer &= data.cboHeadingStyle & "|"
        answer &= data.txtDHeadingHeight & "|"

        Return answer

    End Function
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        ' set up convert string to array
        Dim test() As String = Split(param, "|")
        ' Any field missing from a shorter string makes its assignment fail, and that failure is
        ' skipped. The field then keeps its current value, which is the constructor default on a
        ' new object. A text value that cannot convert to a Double is skipped the same way.
        On Error Resume Next
        ' Index 0 holds the FID and is not read or checked. Indices 1 to 13 must follow the same
        ' order as makeString, so a new field can only be added at index 14 or later if older
        ' strings are still to load.
        data.txtsHeading1 = test(1)
        data.txtsHeading2 = test(2)
        ' Val reads only the leading number, so non-numeric text gives a drawing ID of 0 rather
        ' than an error.
        data.txtIDrawingID = Val(test(3))
        data.cboTextLayer = test(4)
        data.cboTextStyle = test(5)
        data.txtDTextHeight = test(6)
        data.txtSTextPrefix = test(7)
        data.cboDecimals = test(8)
        data.txtSTextSuffix = test(9)
        data.txtDRowHeight = test(10)
        data.cboHeadingLayer = test(11)
        data.cboHeadingStyle = test(12)
        data.txtDHeadingHeight = test(13)

    End Sub
    ''' <summary>
    ''' This fixed identifier is written as field 0 of the saved string.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
    Get
            Return "profileBasicIDString76"
        End Get
    End Property
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim ans As String
        ans = "Option 76"
        ans = ans & data.txtsHeading1 & "  "
        ans = ans & data.txtsHeading2
        Return ans
    End Function

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

        Dim vert As clsAutocadLine

        Dim t As clsAutocadText
        Dim pt As clsfrmprofilePlotChainagePosition

        Dim vertDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' decide if offset or not
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            vertDict = basicSettings.plotOffsetsSearchSortedDict
        Else
            vertDict = localSettingsSection.plotOffsetsSearchSortedDict
        End If

        ' Keys are visited in sorted string order. Each line is independent, so the order only
        ' affects the order of creation in plotobjects.
        For Each pr As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In vertDict
            pt = pr.Value
            ' A crank is drawn only on the last band, and only where the shifted position differs
            ' from the true one by more than 0.01 drawing units. Otherwise the single straight
            ' line below is drawn. Both conditions are evaluated with And, but neither has side
            ' effects.
            If Math.Abs(pt.crankedScalePosition - pt.originalScaledPosition) > 0.01 And _lastPlotted = True Then

                Dim tempY As Double
                Dim secondtempy As Double
                tempY = topLineY + basicSettingSection.data.txtDCrankingDistance1

                secondtempy = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' Clamp the crank to the column top. With topLineY 10 and distances 2 and 6, a
                ' maximum of 14 gives tempY 12 and secondtempy 14, which is already clamped. A
                ' maximum of 13 gives secondtempy 13 and tempY 11.5, halfway up. After a clamp the
                ' third segment has zero length.
                If secondtempy > pt.maximumScaledYValue Then
                    secondtempy = pt.maximumScaledYValue
                    tempY = topLineY + 0.5 * (secondtempy - topLineY)

                End If

                ' The crank is three segments. It rises at the shifted x from the band bottom to
                ' tempY, then slopes across to the true x at secondtempy, then rises at the true x
                ' up to the column maximum.
                vert = New clsAutocadLine
                vert.x1 = pt.crankedScalePosition
                vert.x2 = vert.x1
                vert.y1 = bottomLineY 'profileLines.BasicYPlotLevel
                vert.y2 = tempY
                vert.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(vert)

                vert = New clsAutocadLine
                vert.x1 = pt.crankedScalePosition
                vert.y1 = tempY
                vert.x2 = pt.originalScaledPosition
                vert.y2 = secondtempy
                vert.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(vert)


                vert = New clsAutocadLine
                vert.x1 = pt.originalScaledPosition
                vert.y1 = secondtempy
                vert.x2 = pt.originalScaledPosition
                vert.y2 = pt.maximumScaledYValue
                vert.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(vert)

                Continue For
            End If
            vert = New clsAutocadLine
            vert.x1 = pt.crankedScalePosition
            vert.x2 = vert.x1
            vert.y1 = bottomLineY 'profileLines.BasicYPlotLevel
            ' The last band carries the line up to the column maximum. Any other band stops it at
            ' its own top.
            If _lastPlotted = True Then
                vert.y2 = pt.maximumScaledYValue
            Else
                vert.y2 = topLineY
            End If

            vert.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            plotobjects.linesADD(vert)

        Next

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' With bands omitted, no heading or horizontal frame is drawn for this option.
        If plottedInBands = False Then
            Exit Sub
        End If

        Dim values = New clsProfilePlotHeadingValues With {
            .headingWidth = headingWidth,
            .headingCLearance = headingCLearance,
            .cboHeadingLayer = data.cboHeadingLayer,
            .cboHeadingStyle = data.cboHeadingStyle,
            .bottomLineY = bottomLineY,
            .topLineY = topLineY,
            .plotobjects = plotobjects,
            ._MaxXValue = basicSettings.maximumXValuePlotted,
            ._lastPlotted = _lastPlotted,
            .txtSHeadingLine1 = data.txtsHeading1,
            .txtSHeadingLine2 = data.txtsHeading2,
            ._bandHeight = _bandHeight,
            .txtDHeadingHeight = data.txtDHeadingHeight,
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer,
            .rightXOffset = basicSettings.maximumXValuePlotted
        }

        ' Only location 2 is flagged as a top section. Every other value draws as a normal band.
        If bandLocation = 2 Then
            values.topSection = True
        End If

        ' Every value for the heading and frame comes from the fields set above.
        drawHeadingAndFrame(values, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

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
    'Td Settings as required
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    ''' <summary>
    ''' These defaults apply until breakString or the user overwrites them. The formatting string is
    ''' passed only to the local section settings, and passInSectionClasses later replaces all three
    ''' settings objects.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        data = New clsraw76Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"

            .txtSTextSuffix = ""
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 76"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        ' Both flags are set before anything is added to the collection.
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

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    '   THIS is a condition to call to determine if the object has to change it's datum and scale to make sure it's not too small or large
    ' this will not be used and is always false
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        ' This option never asks for a datum or scale change.
        Return False

    End Function
    '   THIS is a condition to call to determine if the object has to change it's datum and scale to make sure it's not too small or large
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

        ' Nothing converts to False for a Boolean return, so this also always reports no change.
        Return Nothing

    End Function
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

        basicSettings = commonSettings

    End Sub

    Public Property drawingID As Integer Implements IMultiPlotting.drawingID

        Get
            ' The drawing ID is stored in the data object, so it travels with makeString as field
            ' 3.
            Return data.txtIDrawingID
        End Get

        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    'this is a specialized version for those options that requires and input -- specialized version of the next version
    ' type of sub set default settings should be done in the sub
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        ' leave no band for the raw 
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Exit Sub
        End If

        'requires positive number for offset to plot above and zero for below
        If data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
        Else
            _bandHeight = data.txtDRowHeight
        End If

    End Sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim lin1 As Double
        Dim lin2 As Double
        Dim tempy As Double
        ' Omitted bands take no heading width.
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        ' A heading line is measured only when it is non-blank and its height is above 0.001. An
        ' unmeasured line stays 0, so two blank headings give a width of 0.
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, lin1, tempy)
        End If

        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, lin2, tempy)
        End If

        ' The wider of the two heading lines sets the column width.
        headingWidth = Math.Max(lin1, lin2)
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
    'determine the values but must discguise and disolve the data at this point . time to screen this concept... consider maybe... and each option can set the band height for each intended setting...
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight

        Get
            Return _bandHeight
        End Get

        Set(value As Double)

            _bandHeight = value

        End Set
    End Property
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        ' Heights under 0.002 collapse the band so that top equals bottom. Otherwise bottom 100
        ' with height 8 gives top 108. The bottom position and band height must both be set before
        ' this runs.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub
    'this computes the vc grade and lengthand next available space
    ' now which is one of the things lacking datum as the global variables can be scaled now as thonsidered 'scaled do metrics before hand what about this idea of soaling things  ''change all of the onscreen puts this will be interesting
    ' normal metrics veruse scaled metrics
    ' this was previosuly called computeLengthAndGradeStrings, but this has been confused with computeLevelStrings which is just about evrey object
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

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands


        Get
            ' Only the exact flag "1" omits bands. An empty or other value means this option plots
            ' in bands.
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            End If
            Return True
        End Get

    End Property
    'return the offsets incorporate the specified offsets here... ugh...
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    'this can be relegated to the gui and sub  -- send data to drawing picture... as possible as part of the class
    ' setting a drawing id in the file here.... to ID which drawing
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        ' Option Compare Text makes these comparisons case-insensitive, so "x" and "p" also take
        ' the sheet-origin path. Any other usage value, including Nothing, gets only the corner,
        ' page and passed offsets.
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then ' consideration of sheet origins and postion
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            End With
        Else ' simple translation functions
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If

        ' This pairs the driveway ID with the saved drawing ID, so the output can be matched to
        ' its drawing.
        Dim xxx As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xxx.makeString
        ' The collection object itself is added, so adding it twice puts the same collection in
        ' the list twice.
        plotting.Add(plotobjects)

    End Sub
    ' this should be called when the heading is plotted
    ' title of rotate 90 plotting
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            ' This band always reports zero distance above the datum. The setter discards the
            ' value.
            Return 0
        End Get
        Set(value As Double)
        End Set
    End Property

    'this is for both xsect and multi
    ' the row band height and position are set and ne poisions and first and last are not set here
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        ' The vertical text height is the option's own text height, 2.5 by default.
        Return data.txtDTextHeight
    End Function
    '   these three subs must be passed the1 value to determine which-to use
    '     these will be session level settingf so that user input from the form level must be past as an argument to the plot function
    '      these are all specialized formsm of the multi-band option so they also return the label of the section....
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine


    End Sub
    'overload the top band appropriately for every top bands
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    'vertical lines frame
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    'pass in form level classes as required... data from the form... specific to option at the section level
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

        ' All three settings objects created in the constructor are replaced here. Later calls
        ' read the form's objects, not those defaults.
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
    ' used to return the attributes attached to the calss for multibandinfo option a number of layers and return that via string or drawing
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    'for text area that performs copy and past fromm the last band if necessary in all instances when there's a slight mischange which happens
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    'assumes that the bandHeightis set
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

        ' The styles read bandHeight at the time of this call. They must therefore be created
        ' after setdefaultbandheight or after the bandHeight setter.
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)


        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)


        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        ' Nothing converts to False here as well.
        Return Nothing
    End Function
    'this is for both xsect and multi-band stuff
    ' band location is for the multi-band information or other functions that have to plot outside the main Range like titles... these should be setsd first ... to the row Number...
    ' for the rotated stuff
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation

        Get
            Return _bandLocation
        End Get

        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property
    'gatehrs up the data for the band in multi framwork
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData


    End Function
    ' this is a common function -- return the names of allowed blocks for fucntions UGH... can be avoided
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
    ' used for base function to make sure they can perform the entire function
    Public Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function
    ' this is a common function -- return the names of allowed blocks for fucntions UGH... can be avoided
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
    'this sets up the clone... and how the different objects relate... to each
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    ' this sets up and creates the plot classes
    'passes in dat from options 71 dat that sets up hte class for options 72 ( and 22)
    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    'returns the name in the list to transfer the information between classes
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class

Public Class clsraw77Data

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
    ' public data plot saved to text strings so they can be saved... 
    Sub New()

    End Sub
End Class

' Defines a profile-plot band labelled Option 78 that draws vertical frame lines at chainage
' positions and a heading box, with no profile line, section line or level text of its own. Its
' settings live in a data object that makeString and breakString turn into and back from a
' pipe-delimited line keyed by FID. A host passes in common settings and section classes, sets
' band height, the bottom row position and the first/last flags, and then the plot methods add
' line objects to plotobjects. topLineY comes only from computeRowPositions or the RowPositionTop
' setter, so one of them must run before the plot methods. drawTheDataNow then sets translation
' offsets on the collected objects and appends them to the caller's list. Option Compare Text
' makes string comparisons here, such as the omit-bands flag and usage codes, case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports Eyeshot
Imports NetTopologySuite.Index.HPRtree
Imports UtilityLibrary


Imports torriRia.XSectionAlias


''' <summary>
''' Most IMultiPlotting members that gather or report surfaces, alignments, layers, extents or
''' datums are empty or return False or 0, so this band contributes only frame lines, headings and
''' its own settings.
''' </summary>
Public Class clsraw78
    Implements IMultiPlotting

    'Return the unique front end description for this item
    Public Function makeString() As String Implements IMultiPlotting.makeString
        ' Builds FID followed by the thirteen data fields, each followed by a pipe, so the result
        ' ends with a pipe; with default settings and drawing ID 0 it begins
        ' profileBasicIDString78|Option 78||0|0|Standard|... The field order must match the
        ' indexes in breakString.
        Dim workstr As String
        workstr = FID & "|"
        workstr = workstr & "" & data.txtsHeading1 & "|"
        workstr = workstr & "" & data.txtsHeading2 & "|"
        workstr = workstr & "" & data.txtIDrawingID & "|"
        workstr = workstr & "" & data.cboTextLayer & "|"
        workstr = workstr & "" & data.cboTextStyle & "|"
        workstr = workstr & "" & data.txtDTextHeight & "|"
        workstr = workstr & "" & data.txtSTextPrefix & "|"
        workstr = workstr & "" & data.cboDecimals & "|"
        workstr = workstr & "" & data.txtSTextSuffix & "|"
        workstr = workstr & "" & data.txtDRowHeight & "|"
        workstr = workstr & "" & data.cboHeadingLayer & "|"
        workstr = workstr & "" & data.cboHeadingStyle & "|"
        workstr = workstr & "" & data.txtDHeadingHeight & "|"
        Return workstr
    End Function
    Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim substring As String()

        ' Index 0 holds the FID and is not read, and indexes 1 to 13 follow makeString's order;
        ' the trailing pipe adds one empty final element.
        substring = Split(param, "|", , CompareMethod.Text)
        'got sub strings now pick out each one and decode it
        On Error Resume Next
        data.txtsHeading1 = substring(1)
        data.txtsHeading2 = substring(2)
        ' Val reads only the leading number, so non-numeric text gives 0 instead of raising an
        ' error.
        data.txtIDrawingID = Val(substring(3))
        data.cboTextLayer = substring(4)
        data.cboTextStyle = substring(5)
        data.txtDTextHeight = substring(6)
        data.txtSTextPrefix = substring(7)
        data.cboDecimals = substring(8)
        data.txtSTextSuffix = substring(9)
        data.txtDRowHeight = substring(10)
        data.cboHeadingLayer = substring(11)
        data.cboHeadingStyle = substring(12)
        data.txtDHeadingHeight = substring(13)

    End Sub
    'Gets the FID Name relevant for this type
    ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            ' This fixed key is the first field written by makeString.
            Return "profileBasicIDString78"
        End Get
    End Property
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim worksting As String
        'write the variables x - max format of 13 characters
        worksting = "Option 78"
        worksting = worksting & data.txtsHeading1 & "  "
        worksting = worksting & data.txtsHeading2
        Return worksting
    End Function

    Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'plot the vertical lines
        'need to loop through the offsets collection and draw lines and text
        'at the right positions

        Dim linework As clsAutocadLine
        Dim texted As clsAutocadText
        Dim workcOLLECT As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        'Create the list of offsets now
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            workcOLLECT = basicSettings.plotOffsetsSearchSortedDict
        Else
            workcOLLECT = localSettingsSection.plotOffsetsSearchSortedDict()
        End If

        ' Iteration follows the SortedDictionary's string key order.
        For Each itm As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In workcOLLECT
            ' A crank is drawn only in the last band, and only when the cranked x differs from the
            ' original scaled x by more than 0.01; otherwise a single vertical line is drawn at
            ' the cranked x.
            If Math.Abs(itm.Value.crankedScalePosition - itm.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                'handle the cranking now
                Dim leader1Ycoord As Double
                Dim leader2YCoord As Double

                leader1Ycoord = topLineY + basicSettingSection.data.txtDCrankingDistance1
                leader2YCoord = topLineY + basicSettingSection.data.txtdCrankingDistance2

                ' When the second leader would rise past the point's maximum scaled Y, it is
                ' clamped there and the first leader moves halfway between the top line and that
                ' limit. For example, top 10, distances 2 and 5 and maximum 13 give leader2 13 and
                ' leader1 11.5.
                If leader2YCoord > itm.Value.maximumScaledYValue Then
                    leader2YCoord = itm.Value.maximumScaledYValue
                    leader1Ycoord = topLineY + 0.5 * (leader2YCoord - topLineY)
                End If


                ' Three segments form the dogleg: up from the bottom line at the cranked x, then a
                ' slant across to the original x, then up to the maximum scaled Y.
                linework = New clsAutocadLine
                With linework


                    .x1 = itm.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    .y2 = leader1Ycoord
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(line:=linework)
                linework = New clsAutocadLine
                With linework


                    .x1 = itm.Value.crankedScalePosition
                    .y1 = leader1Ycoord
                    .x2 = itm.Value.originalScaledPosition
                    .y2 = leader2YCoord
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(line:=linework)
                linework = New clsAutocadLine
                With linework


                    .x1 = itm.Value.originalScaledPosition
                    .y1 = leader2YCoord
                    .x2 = itm.Value.originalScaledPosition
                    .y2 = itm.Value.maximumScaledYValue
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(line:=linework)
            Else
                'this is just a standard line
                linework = New clsAutocadLine
                With linework
                    .x1 = itm.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    ' The last band runs the line up to the point's maximum scaled Y; other bands
                    ' stop at their own top line.
                    If lastPlotted = True Then
                        .y2 = itm.Value.maximumScaledYValue
                    Else
                        .y2 = topLineY   'can override with a specific route
                    End If
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(line:=linework)
            End If

        Next

    End Sub
    Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        'draw the heading box
        Dim HeadingValue As clsProfilePlotHeadingValues

        ' Nothing is drawn when the basics form omits bands.
        If plottedInBands = False Then Exit Sub
        'create the heading box details now
        HeadingValue = New clsProfilePlotHeadingValues
        With HeadingValue
            .headingWidth = headingWidth 'sets the variable 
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
            ' Band location 2 marks the heading frame as a top section; other values leave
            ' topSection unchanged.
            If Me.bandLocation = 2 Then .topSection = True
        End With

        modSectionProfileDrawing.drawHeadingAndFrame(HeadingValue, Nothing, 1, 1, Me.globalSettingsSection.topsettings)
    End Sub
    ''' <summary>
    ''' The band has no profile line, so this does nothing.
    ''' </summary>
    Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        'there is no profile line to plot in this band

    End Sub
    'property to set or return the y position of the top line of this plot band
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property
    'Gets the bottomline for this plot band
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value

        End Set
    End Property
    Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    ''' <summary>
    ''' Sets the default text and heading settings and creates its own object collection and setting
    ''' objects; passInSectionClasses later replaces these setting objects with the host's. The
    ''' formatting argument goes only to the local settings object.
    ''' </summary>
    Public Sub New(ByVal formatting As String)

        'create new class for the data
        data = New clsraw78Data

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

        ' Heading clearance is copied once from profilePlotHeadingClearance and is not changed
        ' elsewhere in this class.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True


        'copy in from the setting carried forward as the idea for new item
        basicSettingSection = New clsfrmProfBasics 'This stores the data from the main prof form on basics form
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)

    End Sub
    ''' <summary>
    ''' The three add...ToList functions leave the list untouched and return False, and the ...Used
    ''' checks below always return False.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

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
    ''' No extents are reported: both extent functions return False and leave their ByRef arguments
    ''' unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    ''' <summary>
    ''' Stores the common plot settings, which supply the offset list, the maximum plotted X and the
    ''' line-work layer used by the plot methods.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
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
    ''' Band height is chosen in this order: zero when the basics form omits bands; otherwise the
    ''' caller's default when the row height is under 0.0001; otherwise this band's own row height.
    ''' For example, row height 0 with a default of 8 gives 8, and row height 6 gives 6.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'checks if ok to plot in bands
        'need to know if band height is zero on the basics form
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
            Exit Sub
        End If
        'otherwise if a row height isnt defined
        If data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
        Else
            _bandHeight = data.txtDRowHeight
        End If
    End Sub
    ''' <summary>
    ''' Heading width is the wider of the two heading texts, measured in the heading style and
    ''' height. A blank heading, or a heading height of 0.001 or less, leaves that width at 0, so
    ''' two blank headings give 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        Dim heading1, heading2 As Double
        Dim heighting As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
            Exit Sub
        End If
        ' Trim means a heading of only spaces counts as blank and is not measured.
        If Not Trim(data.txtsHeading1) = "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, heading1, heighting)
        End If
        If Not Trim(data.txtsHeading2) = "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, heading2, heighting)
        End If
        headingWidth = Math.Max(heading1, heading2)
    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'order of calculation needs to determine the line positions in data
        'and then set this line to match
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub
    ''' <summary>
    ''' Returns the incoming position unchanged, so this band takes no vertical space for grade and
    ''' length text.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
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
    ''' <summary>
    ''' True unless the basics form's omit-bands flag is "1", the same flag that zeroes band height
    ''' and heading width above.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then
                Return False
            End If
            Return True
        End Get
    End Property
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub maximumYatChainagePositions(ByVal chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' Sets the translation from the corner and page adjustments plus the given offsets, adding the
    ''' sheet origin only for usage X or P. It then tags plotobjects with driveway XDATA and appends
    ''' it to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        'apply offsets
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            'sheet location
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
            End With

        Else
            'model location
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With

        End If


        ' The XDATA string combines the driveway ID with this band's drawing ID.
        Dim xd As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xd.makeString
        plotting.Add(plotobjects)


    End Sub
    ''' <summary>
    ''' Always reports zero distance above datum, and assigned values are discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0.0
        End Get
        Set(value As Double)

        End Set
    End Property
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' The vertical text height for the band is the data text height, 2.5 by default.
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
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    Public basicSettingSection As clsfrmProfBasics
    ''' <summary>
    ''' Replaces the setting objects made in the constructor with the ones the host shares; the
    ''' section list argument is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub
    ''' <summary>
    ''' Usage code read by drawTheDataNow to decide whether the sheet origin is added.
    ''' </summary>
    Dim _CurrentUsage As String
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
    Dim _editDateTime As String
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property
    ''' <summary>
    ''' bandHeight is read at the moment of the call, so the three styles reflect whatever band
    ''' height was set before it.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        'only two possiblity - other line types could be added - level data, and 3ds Point
        'created default textstyle which will be line plus three supporting texta
        textStyle = New clsPlotDrawAllItems()
        textStyle.addPlotSettings(data.txtDTextHeight,
                                  basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, Me.bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems()
        ' The line-only style passes zero heights and offsets and empty style names, keeping only
        ' the text layer.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, Me.bandHeight, "", "", data.cboTextLayer)

        'add extra one just for level datas - increases text height if its level data and lies on the built up side 
        leftTextStyle = New clsPlotDrawAllItems()
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, Me.bandHeight,
                                           data.cboTextLayer, data.cboTextStyle)


    End Sub
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    ''' <summary>
    ''' Read by plotHeadingsAndHorFrame, where a value of 2 marks a top section.
    ''' </summary>
    Dim _bandLocation As Integer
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
    ''' <summary>
    ''' These numbered interface functions, like isActive below, have empty bodies and so return 0.
    ''' </summary>
    Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function
    Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function
    Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function
    Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function
    Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function
    Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function
    Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function
    Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function
    Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

    End Function
    ''' <summary>
    ''' Stored and returned only; nothing else in this class reads it.
    ''' </summary>
    Dim _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
    Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function
    Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

    End Function
    Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function
    Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function
    Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function
    Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function
    Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function
    Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function
    ''' <summary>
    ''' The clone and plot-list members have empty bodies, and returnPlotListName returns Nothing.
    ''' </summary>
    Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
    ''' <summary>
    ''' Collects the lines drawn by the plot methods; drawTheDataNow sets its translation and hands
    ''' it to the caller.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    'textStyles
    Public textStyle As clsPlotDrawAllItems
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Set only through setCommonSettings, and Nothing until then.
    ''' </summary>
    Dim basicSettings As clsFrmProfilePlotCommonData

    'to store Data
    Dim bottomLineY As Double
    ''' <summary>
    ''' topLineY and bottomLineY bound the band vertically; the top is derived from the bottom in
    ''' computeRowPositions.
    ''' </summary>
    Dim topLineY As Double
    Dim headingWidth As Double
    Dim headingCLearance As Double

    Dim _bandHeight As Double
    Dim _datumLevel As Double
    Dim datum As Double


    Dim _firstPlotted As Boolean
    ''' <summary>
    ''' Chooses cranked leaders and full-height lines in plotVerticalFrameAndText, and is passed on
    ''' to the heading frame.
    ''' </summary>
    Dim _lastPlotted As Boolean
    ''' <summary>
    ''' Holds the settings that the constructor fills and that makeString, breakString and the plot
    ''' methods read and write.
    ''' </summary>
    Public data As clsraw78Data
End Class
''' <summary>
''' Plain holder for thirteen band settings, in the same order as the pipe fields written by
''' clsraw78.makeString. Numeric fields stay 0 and string fields stay Nothing until assigned.
''' </summary>
Public Class clsraw79Data
    'headings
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

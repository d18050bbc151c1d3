' Defines one profile-plot band type that fills the IMultiPlotting contract. It keeps its heading
' and label settings in a data object and turns them into a pipe-delimited string keyed by FID,
' and back again. During plotting it draws chainage lines and a heading frame into its own
' plotobjects collection, and drawTheDataNow then shifts that collection and hands it to the
' caller. setCommonSettings must run before plotVerticalFrameAndText. setdefaultbandheight must
' run before computeRowPositions and createDefaultLabelStyles, and computeHeadingTextWidth before
' plotHeadingsAndHorFrame. Option Compare Text makes every "=" and "<>" string test here
' case-insensitive.
Option Compare Text

#Region "OPTION 68"
Public Class clsraw68
    Implements IMultiPlotting

    ''' <summary>
    ''' Wider of the two heading texts in drawing units, set by computeHeadingTextWidth or
    ''' HeadingTextWidthValue, and passed to the heading frame as its width.
    ''' </summary>
    Private headingWidth As Double

    ''' <summary>
    ''' Field 0 is FID and fields 1 to 13 are the settings, each followed by "|", so the result ends
    ''' with a separator. The order here must match the indices breakString reads.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim returnString As String
        returnString = FID & "|"
        returnString = returnString & data.txtsHeading1 & "|"
        returnString = returnString & data.txtsHeading2 & "|"
        returnString = returnString & data.txtIDrawingID & "|"

        returnString = returnString & data.cboTextLayer & "|"
        returnString = returnString & data.cboTextStyle & "|"
        returnString = returnString & data.txtDTextHeight & "|"
        returnString = returnString & data.txtSTextPrefix & "|"
        returnString = returnString & data.cboDecimals & "|"
        returnString = returnString & data.txtSTextSuffix & "|"
        returnString = returnString & data.txtDRowHeight & "|"


        returnString = returnString & data.cboHeadingLayer & "|"
        returnString = returnString & data.cboHeadingStyle & "|"
        returnString = returnString & data.txtDHeadingHeight & "|"

        makeString = returnString
    End Function

    ''' <summary>
    ''' bits(0) holds the FID and is not read back. Under On Error Resume Next, a string with too
    ''' few fields or a value that fails to convert to a numeric field skips that assignment, and
    ''' the field keeps its previous value.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim bits As String()
        bits = Split(param, "|")
        On Error Resume Next
        data.txtsHeading1 = bits(1)
        data.txtsHeading2 = bits(2)
        ' Val reads leading digits and gives 0 for text that is not numeric, so "12abc" becomes
        ' 12.
        data.txtIDrawingID = Val(bits(3))

        data.cboTextLayer = bits(4)
        data.cboTextStyle = bits(5)
        data.txtDTextHeight = bits(6)
        data.txtSTextPrefix = bits(7)
        data.cboDecimals = bits(8)
        data.txtSTextSuffix = bits(9)
        data.txtDRowHeight = bits(10)

        data.cboHeadingLayer = bits(11)
        data.cboHeadingStyle = bits(12)

        ' The trailing "|" written by makeString yields an empty bits(14), which is ignored.
        data.txtDHeadingHeight = bits(13)

    End Sub

    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            ' Fixed key written as the first field of makeString, so stored strings can be matched
            ' to this band type.
            Return "profileBasicIDString68"
        End Get
    End Property

    ''' <summary>
    ''' No separator follows the prefix and two spaces sit between the headings, so headings "A" and
    ''' "B" give "Option 68A  B".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim returnString As String
        returnString = "Option 68"
        returnString = returnString & data.txtsHeading1 & "  "
        returnString = returnString & data.txtsHeading2

        makeFormString = returnString
    End Function

    ''' <summary>
    ''' Draws one line per chainage in sorted key order. When the band is the last one plotted and
    ''' the cranked position has moved away from the original one, it draws a three-segment cranked
    ''' leader up to the chainage's maximum y. Otherwise it draws a single vertical line.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim il As clsAutocadLine
        Dim it As clsAutocadText


        Dim yz As Double
        Dim az As Double

        Dim plotOffsetsSearchSortedDict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        ' basicSettings must already be set by setCommonSettings, because it is dereferenced here.
        ' Its dictionary is used when present; otherwise the local section supplies one.
        If Not basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            plotOffsetsSearchSortedDict = Me.basicSettings.plotOffsetsSearchSortedDict
        Else
            plotOffsetsSearchSortedDict = Me.localSettingsSection.plotOffsetsSearchSortedDict()
        End If
        For Each chainage As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In plotOffsetsSearchSortedDict

            ' A shift above 0.01 counts as cranked. For example, cranked 105.00 against original
            ' 100.00 gives 5, so the offset leader is drawn, provided lastPlotted is True.
            If Math.Abs(chainage.Value.crankedScalePosition - chainage.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                'create offset dimension
                yz = topLineY + basicSettingSection.data.txtDCrankingDistance1
                az = topLineY + basicSettingSection.data.txtdCrankingDistance2

                ' Stops the leader from rising past the chainage's top. With topLineY 50, a second
                ' distance of 10 and a maximum of 56, az becomes 56 and yz becomes 50 + 0.5 * 6 =
                ' 53.
                If az > chainage.Value.maximumScaledYValue Then
                    az = chainage.Value.maximumScaledYValue
                    yz = topLineY + 0.5 * (az - topLineY)
                End If

                ' First segment runs vertically at the cranked x, from the band bottom up to the
                ' lower knee.
                il = New clsAutocadLine

                il.x1 = chainage.Value.crankedScalePosition
                il.x2 = il.x1
                il.y1 = bottomLineY
                il.y2 = yz
                il.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(il)


                ' Diagonal from the cranked knee across to the original position at az.
                il = New clsAutocadLine

                il.x1 = chainage.Value.crankedScalePosition
                il.y1 = yz
                il.x2 = chainage.Value.originalScaledPosition
                il.y2 = az
                il.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(il)

                ' Last segment rises at the original x from az to the maximum y, and has zero
                ' length when az was clamped.
                il = New clsAutocadLine

                il.x1 = chainage.Value.originalScaledPosition
                il.y1 = az
                il.x2 = chainage.Value.originalScaledPosition
                il.y2 = chainage.Value.maximumScaledYValue
                il.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(il)
            Else 'create non offset dimension
                ' Only the last band extends the line to the chainage's maximum y; other bands
                ' stop at their own top line.
                il = New clsAutocadLine

                il.x1 = chainage.Value.crankedScalePosition
                il.x2 = il.x1
                il.y1 = bottomLineY
                If lastPlotted Then
                    il.y2 = chainage.Value.maximumScaledYValue
                Else
                    il.y2 = topLineY
                End If
                il.lineLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(il)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws nothing when bands are omitted. Otherwise it copies the current geometry, text
    ''' settings and headingWidth into a clsProfilePlotHeadingValues and lets drawHeadingAndFrame
    ''' draw into the same plotobjects. Both _MaxXValue and rightXOffset take the maximum x plotted.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If Not plottedInBands Then
            Exit Sub
        End If
        Dim hValues As New clsProfilePlotHeadingValues
        With hValues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = Me.basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = Me._bandHeight
            .txtDHeadingHeight = Me.data.txtDHeadingHeight
            .cboLineWorkLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = Me.basicSettings.maximumXValuePlotted
            ' Only bandLocation 2 sets topSection; any other value leaves the object's default.
            If Me.bandLocation = 2 Then .topSection = True
        End With
        drawHeadingAndFrame(hValues, Nothing, 1, 1, Me.globalSettingsSection.topsettings)
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Callers set the row bottom through RowPositionBottom; computeRowPositions then rewrites the
    ''' top from it.
    ''' </summary>
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return Me.topLineY
        End Get
        Set(ByVal Value As Double)
            topLineY = Value
        End Set
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return Me.bottomLineY
        End Get
        Set(ByVal Value As Double)
            bottomLineY = Value
        End Set
    End Property
    ''' <summary>
    ''' bottomLineY and topLineY bound the band vertically and are read by both plotting methods.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    ''' <summary>
    ''' Supplied per chainage by setCommonSettings; the plotting methods read its offsets
    ''' dictionary, maximum x and line layer.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Receives every line this band draws. drawTheDataNow sets its translation and XData and adds
    ''' it to the caller's plotting list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    ''' <summary>
    ''' Sets default settings and creates default section objects, so members such as plottedInBands
    ''' can read basicSettingSection before passInSectionClasses replaces it. formatting goes only
    ''' to the local section. A row height of 0.0 makes setdefaultbandheight use the caller's band
    ''' height.
    ''' </summary>
    Sub New(ByVal formatting As String)
        data = New clsraw68Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            .txtDRowHeight = 0.0

            .txtsHeading1 = "Option 68"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection()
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

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

        returnMaxMinVals = False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

        returnMaxMinValsScaled = False
    End Function

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        'this class is always called for every chainage so use new settings to set up key values
        basicSettings = commonSettings
    End Sub


    ''' <summary>
    ''' Stored in data, so it travels in field 3 of the serialised string and in the XData built by
    ''' drawTheDataNow.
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
    ''' the standard band height
    ''' </summary>

    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        ' With bands omitted the height is 0. A row height under 0.0001 counts as unset, so
        ' txtDRowHeight 0 with a default of 8 gives 8, while txtDRowHeight 12 gives 12.
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0.0
        Else
            If data.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = data.txtDRowHeight
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures each heading with clsACW.textSize in the heading style and height and keeps the
    ''' wider one, for example 20 and 35 give 35. A blank heading or a height of 0.001 or less is
    ''' not measured and counts as 0. The second output, dummy, is discarded.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim hwidth1 As Double
        Dim hwidth2 As Double
        Dim dummy As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0.0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, hwidth1, dummy)
            End If

            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, hwidth2, dummy)
            End If
            headingWidth = Math.Max(hwidth1, hwidth2)
        End If
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub


    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    '''positioning of the rows when not plotting using vc's
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        ' Heights under 0.002 collapse the row onto its bottom line; bottom 40 with height 8 gives
        ' a top of 48.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
    End Sub


    ''' <summary>
    ''' Returns lastPosition unchanged, so this band adds no space for grade and length rows.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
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
    ''' Compares with "1" as text, the same test setdefaultbandheight and computeHeadingTextWidth
    ''' use to zero their values.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If Me.basicSettingSection.data.chkOmitBands = "1" Then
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

    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, _
   ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        ' Usage "X" or "P" (case-insensitive) also adds the sheet's left corner. With corner 10,
        ' page 100, xoffset 5 and xleft 2, xTrans becomes 117.
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + Me.localSettingsSection.sheetforxy.xleft
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + Me.localSettingsSection.sheetforxy.yleft
            End With
        Else
            With cornerAdjust
                plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset
                plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
            End With
        End If
        ' XData built from the driveway ID and this band's drawing ID is attached as a string
        ' before the collection is handed over.
        Dim drivewayData As New clsDriveXDATA(drivewayID, data.txtIDrawingID)


        plotobjects.setOutXData = drivewayData.makeString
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

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, _
          ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, _
          ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' Vertical text in this band uses the label text height from data.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        bandVerticalTextHeight = data.txtDTextHeight
    End Function




    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets


    End Sub


    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection


    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    Public basicSettingSection As clsfrmProfBasics

    ''' <summary>
    ''' Replaces the default objects made in the constructor. sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub
    ''' <summary>
    ''' Read by drawTheDataNow to choose whether sheet offsets are added.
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

    Public section As clsSection2

    Private _editDateTime As String

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property


    ''' <summary>
    ''' All user settings, written by the constructor and breakString and read by makeString and the
    ''' plotting methods.
    ''' </summary>
    Public data As clsraw68Data

    Public textStyle As clsPlotDrawAllItems

    Public lineOnlyStyle As clsPlotDrawAllItems

    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Builds three styles from the label settings and the current bandHeight, so
    ''' setdefaultbandheight must run first. The offset above and below text comes from
    ''' basicSettingSection. lineOnlyStyle has zero text size and blank layer and style names, and
    ''' the text layer goes only in its last argument.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, _
                                                    1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0.0, 0.0, 0.0, 0.0, bandHeight, "", "", data.cboTextLayer)
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, _
                                                    1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum


    End Function


    ''' <summary>
    ''' Only the value 2 affects drawing: plotHeadingsAndHorFrame then marks the heading as a top
    ''' section.
    ''' </summary>
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Private _bandLocation As Integer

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
    ''' Stored and returned only; nothing in this class reads it.
    ''' </summary>
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property
    Private _drawDownTopLeaders As Boolean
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
''' Plain public fields for heading text, label formatting and row height, with no behaviour; it has
''' the same field set that makeString writes.
''' </summary>
Public Class clsraw69Data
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

#End Region

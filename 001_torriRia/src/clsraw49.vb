' Builds an annotation band for a profile or section plot that draws no data values, only its
' heading block and the vertical leader lines at each plotted chainage position. Its settings live
' in `data` and round-trip through a pipe-delimited string tagged with `FID`. `setCommonSettings`
' must run before any plotting method, because `basicSettings` is read without a null check. After
' that, `setdefaultbandheight` and `computeRowPositions` fix the band's vertical extent, and the
' plot methods collect lines into `plotobjects`. `drawTheDataNow` then positions that collection
' and hands it on. Option Compare Text makes string tests such as `chkOmitBands = "1"` and
' `_CurrentUsage = "X"` case-insensitive.
Option Compare Text
'Option 49

Public Class clsraw49
    Implements IMultiPlotting

        ''' <summary>
        ''' The constructor creates a default instance, and passInSectionClasses replaces it. Its
        ''' data.chkOmitBands value of "1" turns the band off in setdefaultbandheight,
        ''' computeHeadingTextWidth and plottedInBands, and its cranking distances shape the
        ''' leaders.
        ''' </summary>
        Public basicSettingSection As clsfrmProfBasics
        Public globalSettingsSection As clsXsectGlobals1   ' sectionlist.globals
        Public localSettingsSection As clsXsectLocal2   'profileH(chn).localD
        ''' <summary>
        ''' Holds the larger of the two heading line widths, or 0 when bands are omitted. It is set
        ''' by computeHeadingTextWidth or from outside through HeadingTextWidthValue.
        ''' </summary>
        Private headingWidth As Double
        ''' <summary>
        ''' Only setCommonSettings assigns this field. plotVerticalFrameAndText and
        ''' plotHeadingsAndHorFrame dereference it, so they fail if it is unset.
        ''' </summary>
        Private basicSettings As clsFrmProfilePlotCommonData
        Private _bandHeight As Double
        Private _datumLevel As Double
        ''' <summary>
        ''' The caller sets the bottom through RowPositionBottom. The top is derived from it in
        ''' computeRowPositions, and both bound the leaders and the heading frame.
        ''' </summary>
        Private bottomLineY As Double
        Private topLineY As Double
        Private datum As Double    'not used
        ''' <summary>
        ''' Accumulates every line produced by the plot methods. drawTheDataNow stamps a translation
        ''' and extended data on this collection and appends it to the caller's list.
        ''' </summary>
        Public plotobjects As clsMyObjectCollection
        Private headingCLearance As Double
        Private _firstPlotted As Boolean
        ''' <summary>
        ''' Marks the band drawn last. When set, leaders run up to each position's maximum scaled Y
        ''' and may be cranked; otherwise they stop at topLineY.
        ''' </summary>
        Private _lastPlotted As Boolean

    Public data As clsraw49Data

    ''' <summary>
    ''' These three styles stay Nothing until createDefaultLabelStyles builds them.
    ''' </summary>
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems

    ''' <summary>
    ''' Writes FID followed by the thirteen settings, each terminated by "|". Element 0 is therefore
    ''' the tag, and the final element after splitting is empty. The field order must match the
    ''' indices read back in breakString.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
            Dim returnString As String
            returnString = FID & "|"
            With data
                returnString = returnString & .txtsHeading1 & "|"
                returnString = returnString & .txtsHeading2 & "|"
                returnString = returnString & .txtIDrawingID & "|"

                returnString = returnString & .cboTextLayer & "|"
                returnString = returnString & .cboTextStyle & "|"
                returnString = returnString & .txtDTextHeight & "|"
                returnString = returnString & .txtSTextPrefix & "|"
                returnString = returnString & .cboDecimals & "|"
                returnString = returnString & .txtSTextSuffix & "|"
                returnString = returnString & .txtDRowHeight & "|"

                returnString = returnString & .cboHeadingLayer & "|"
                returnString = returnString & .cboHeadingStyle & "|"
                returnString = returnString & .txtDHeadingHeight & "|"

            End With
            makeString = returnString
        End Function

        ''' <summary>
        ''' Reads fields from index 1 onward, so index 0 (the FID tag) is ignored. Under On Error
        ''' Resume Next, a short string makes every out-of-range assignment fail silently, and those
        ''' fields keep their current values. Text that CDbl cannot convert also leaves its field
        ''' unchanged, while Val yields 0 for a non-numeric drawing ID.
        ''' </summary>
        Public Sub breakString(param As String) Implements IMultiPlotting.breakString
            Dim tempstring() As String
            tempstring = Split(param, "|", , CompareMethod.Text)
            On Error Resume Next
            With data
                .txtsHeading1 = tempstring(1)
                .txtsHeading2 = tempstring(2)
                .txtIDrawingID = Val(tempstring(3))
                .cboTextLayer = tempstring(4)
                .cboTextStyle = tempstring(5)
                .txtDTextHeight = CDbl(tempstring(6))
                .txtSTextPrefix = tempstring(7)


                .cboDecimals = tempstring(8)
                .txtSTextSuffix = tempstring(9)
                .txtDRowHeight = CDbl(tempstring(10))

                .cboHeadingLayer = tempstring(11)
                .cboHeadingStyle = tempstring(12)
                .txtDHeadingHeight = CDbl(tempstring(13))
            End With
        End Sub

        ''' <summary>
        ''' This constant is the tag written as the first element of makeString's output.
        ''' </summary>
        Public ReadOnly Property FID As String Implements IMultiPlotting.FID
            Get
                Return "profileBasicIDString49"
            End Get
        End Property
        ''' <summary>
        ''' Heading 1 is appended directly after the "Option 49" prefix, and heading 2 follows after
        ''' two spaces. With the constructor defaults, the result is "Option 49Option 49  ".
        ''' </summary>
        Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
            Dim rt As String
            rt = "Option 49"
            rt = rt & Me.data.txtsHeading1 & "  "
            rt = rt & Me.data.txtsHeading2
            makeFormString = rt
        End Function

        ''' <summary>
        ''' Adds one leader per entry of the offset dictionary. A leader is either a single vertical
        ''' line or a three-segment cranked line, and all of them go on the basic linework layer.
        ''' </summary>
        Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
            Dim tline As clsAutocadLine
            Dim ttext As clsAutocadText
            Dim tplist As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

            ' The common settings' dictionary takes precedence, and the local section's dictionary
            ' is the fallback.
            If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
                tplist = basicSettings.plotOffsetsSearchSortedDict
            Else
                tplist = Me.localSettingsSection.plotOffsetsSearchSortedDict()
            End If

            For Each kvp In tplist
            ' A leader is cranked only when the cranked and original scaled X differ by more than
            ' 0.01 and this band is drawn last. For example, cranked 105.0 against original 100.0
            ' gives 5.0, which is cranked, while a difference of 0.005 draws a straight line.
            If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And Me.lastPlotted Then

                    ' variables
                    Dim crankingY1 As Double
                    Dim crankingY2 As Double

                    ' The two bends sit above the band top at the first and second cranking
                    ' distances from the basic settings.
                    crankingY1 = topLineY + basicSettingSection.data.txtDCrankingDistance1

                    crankingY2 = topLineY + basicSettingSection.data.txtdCrankingDistance2

                    ' If the second bend would rise above the position's maximum Y, it is pulled
                    ' down to that maximum, and the first bend moves halfway between the top line
                    ' and that maximum. For example, top 50, distances 5 and 10, and maximum 57
                    ' give y2 = 57 and y1 = 53.5.
                    If crankingY2 > kvp.Value.maximumScaledYValue Then
                        crankingY2 = kvp.Value.maximumScaledYValue
                        crankingY1 = topLineY + 0.5 * (crankingY2 - topLineY)
                    End If

                ' The first segment rises vertically at the cranked X from the band bottom to the
                ' first bend.
                tline = New clsAutocadLine
                tline.x1 = kvp.Value.crankedScalePosition
                    tline.x2 = tline.x1
                tline.y1 = bottomLineY
                    tline.y2 = crankingY1
                tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(tline)

                ' The second segment is a diagonal from the cranked X at the first bend to the
                ' original X at the second bend.
                tline = New clsAutocadLine
                tline.x1 = kvp.Value.crankedScalePosition
                tline.y1 = crankingY1
                tline.x2 = kvp.Value.originalScaledPosition
                tline.y2 = crankingY2
                tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(tline)


                ' The third segment is vertical at the original X, from the second bend up to the
                ' position's maximum scaled Y.
                tline = New clsAutocadLine
                    tline.x1 = kvp.Value.originalScaledPosition
                    tline.y1 = crankingY2
                    tline.x2 = kvp.Value.originalScaledPosition
                    tline.y2 = kvp.Value.maximumScaledYValue

                tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(tline)

            Else

                ' The uncranked leader is vertical at the cranked X. It reaches the maximum Y only
                ' on the last plotted band and otherwise ends at the band top.
                tline = New clsAutocadLine
                tline.x1 = kvp.Value.crankedScalePosition
                tline.x2 = tline.x1
                tline.y1 = bottomLineY
                    If Me.lastPlotted Then
                        tline.y2 = kvp.Value.maximumScaledYValue
                    Else
                    tline.y2 = topLineY
                    End If
                    tline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(tline)

            End If
            Next

        End Sub

        ''' <summary>
        ''' Does nothing when bands are omitted. Otherwise it packs this band's geometry, heading
        ''' text, layers and plotobjects into one value object for drawHeadingAndFrame. Both
        ''' _MaxXValue and rightXOffset take the common maximum plotted X.
        ''' </summary>
        Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

             If plottedInBands = False Then Exit Sub
            Dim headingValues As New clsProfilePlotHeadingValues With {.headingWidth = headingWidth, .headingCLearance = headingCLearance, .cboHeadingLayer = Me.data.cboHeadingLayer, .cboHeadingStyle = Me.data.cboHeadingStyle, .bottomLineY = Me.bottomLineY, .topLineY = Me.topLineY, .plotobjects = Me.plotobjects, ._MaxXValue = basicSettings.maximumXValuePlotted, ._lastPlotted = Me._lastPlotted, .txtSHeadingLine1 = data.txtsHeading1, .txtSHeadingLine2 = data.txtsHeading2, ._bandHeight = Me._bandHeight, .txtDHeadingHeight = data.txtDHeadingHeight, .cboLineWorkLayer = Me.basicSettings.basicClass.data.cboBasicLineWorkLayer, .rightXOffset = Me.basicSettings.maximumXValuePlotted}
            ' A bandLocation of 2 flags the heading as a top section before it is drawn.
            If Me.bandLocation = 2 Then headingValues.topSection = True
            Call drawHeadingAndFrame(headingValues, Nothing, 1, 1, Me.globalSettingsSection.topsettings)

        End Sub
        Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

        End Sub

        Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
            Get
                Return Me.topLineY
            End Get
            Set(value As Double)
                topLineY = value
            End Set

        End Property

        ''' <summary>
        ''' The bottom line is the input to computeRowPositions, so set it before calling that
        ''' method.
        ''' </summary>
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
        ''' Sets defaults for a new band. Row height 0 makes setdefaultbandheight fall back to the
        ''' supplied default. The three settings sections created here are placeholders until
        ''' passInSectionClasses replaces them, and formatting is forwarded to the local section.
        ''' </summary>
        Sub New(formatting As String)
            data = New clsraw49Data()
            With data
                .cboTextLayer = "0"
                .cboTextStyle = "Standard"
                .txtDTextHeight = 2.5
                .txtSTextPrefix = ""
                .cboDecimals = "3"
                .txtSTextSuffix = ""
                .txtDRowHeight = 0.0
                .txtsHeading1 = "Option 49"
                .txtsHeading2 = ""
                .cboHeadingLayer = "0"
                .cboHeadingStyle = "Standard"
                .txtDHeadingHeight = 3.5

            End With
            headingCLearance = profilePlotHeadingClearance
            plotobjects = New clsMyObjectCollection
            ' Both update flags are switched on for the new collection before any lines are added.
            plotobjects.updateLines = True
            plotobjects.updateText = True

            basicSettingSection = New clsfrmProfBasics
            globalSettingsSection = New clsXsectGlobals1
            localSettingsSection = New clsXsectLocal2(formatting)

        End Sub

    Public Function addAlignmentToList(list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
    End Function
    Public Function addLayerToList(list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
    End Function
    Public Function addSUrfaceToList(list As Generic.Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
    End Function
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
    End Function

    Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Returns False and leaves every ByRef argument untouched, so this band contributes no
    ''' extents.
    ''' </summary>
    Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    ''' <summary>
    ''' Must be called before any plotting, because several methods read basicSettings directly.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Maps straight onto data.txtIDrawingID, so the value is serialised at index 3 and reused in
    ''' drawTheDataNow's extended data.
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
    ''' An omitted band gets height 0. Otherwise a row height below 0.0001 counts as unset. For
    ''' example, row height 0 with a default of 8 gives 8, while row height 12 keeps 12 whatever the
    ''' default.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0

            Exit Sub
        End If


        If Me.data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
        Else
            _bandHeight = Me.data.txtDRowHeight

        End If

    End Sub


    ''' <summary>
    ''' Measures each heading line with clsACW.textSize, using the heading style and height, and
    ''' keeps the wider one.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        ' Setting the Heading/Label space width
        ' Could be obtained from line one or line two...which ever is wider
        If Me.basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0

            Exit Sub

        End If


        Dim l1Width As Double
        Dim l2Width As Double
        Dim th As Double
        ' A blank line, or a heading height of 0.001 or less, is never measured, so its width
        ' stays at the Double default of 0. For example, heading 1 measuring 30 with heading 2
        ' blank gives 30.
        If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, l1Width, th)
        End If
        If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
            clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, l2Width, th)
        End If

        headingWidth = Math.Max(l1Width, l2Width)

    End Sub


    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return Me.headingWidth
        End Get
        Set(value As Double)
            Me.headingWidth = value
        End Set
    End Property


    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub

    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return Me._bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Run this after setdefaultbandheight and after the bottom has been set. A band under 0.002
    ''' collapses so that top equals bottom; otherwise, bottom 100 with band 8 gives a top of 108.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If Me._bandHeight < 0.002 Then
            Me.topLineY = Me.bottomLineY
        Else
            Me.topLineY = Me.bottomLineY + Me._bandHeight
        End If
    End Sub


    ''' <summary>
    ''' Returns the position unchanged, so this band reserves no space for grade or length rows.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return Me._firstPlotted
        End Get
        Set(value As Boolean)
            Me._firstPlotted = value
        End Set
    End Property

        Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
            Get
                Return Me._lastPlotted
            End Get
            Set(value As Boolean)
                Me._lastPlotted = value
            End Set
    End Property
    ''' <summary>
    ''' Mirrors the omit-bands flag. plotHeadingsAndHorFrame exits early when this is False.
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


    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' Sums the corner, page and caller offsets into the collection's translation. Usage "X" or "P"
    ''' adds the local sheet's left origin, and any other usage, including Nothing, uses the plain
    ''' sum.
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
        ' This local variable shadows the data field and holds the extended-data record built from
        ' the driveway and drawing IDs.
        Dim data As New clsDriveXDATA(drivewayID, Me.data.txtIDrawingID)

        plotobjects.setOutXData = data.makeString

        ' The same collection instance is appended, so a later call changes the translation seen
        ' through every list that already holds it.
        plotting.Add(plotobjects)

    End Sub
    ''' <summary>
    ''' Always reports 0 and discards assignments.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0.0   'No data plotted in band
        End Get
        Set(value As Double)

        End Set
    End Property
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    ''' <summary>
    ''' Reports the band's text height as its vertical text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

        Return Me.data.txtDTextHeight

    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub


    Public section As clsSection2
    ''' <summary>
    ''' Replaces the three settings sections created in the constructor and keeps the section
    ''' reference. The sectionlist argument is not stored.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
        Me.basicSettingSection = formBasics
    End Sub
    ''' <summary>
    ''' Read only by drawTheDataNow, which tests for "X" or "P".
    ''' </summary>
    Private _CurrentUsage As String   'should be X, T, Q or P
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
    ''' Reads bandHeight, so call it after setdefaultbandheight. The two text styles use the band's
    ''' text layer, style and height plus the above/below offset from the basic settings. The
    ''' line-only style passes zero sizes and blank style names.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

        Me.textStyle = New clsPlotDrawAllItems
        Me.textStyle.addPlotSettings(Me.data.txtDTextHeight, Me.basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, Me.bandHeight, Me.data.cboTextLayer, Me.data.cboTextStyle, Me.data.cboTextLayer)

        Me.lineOnlyStyle = New clsPlotDrawAllItems
        Me.lineOnlyStyle.addPlotSettings(0, 0, 0, 0, Me.bandHeight, "", "", Me.data.cboTextLayer)

        Me.leftTextStyle = New clsPlotDrawAllItems
        Me.leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub


    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum


    End Function

    ''' <summary>
    ''' plotHeadingsAndHorFrame compares this value with 2 to mark the heading as a top section.
    ''' </summary>
    Private _bandLocation As Integer

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return Me._bandLocation
        End Get
        Set(value As Integer)
            Me._bandLocation = value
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

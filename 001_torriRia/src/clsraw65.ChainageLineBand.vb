' Builds one chainage-line band for profile or section plots, implemented through IMultiPlotting.
' Vertical lines go in at every chainage position, with a dogleg where a position was cranked, and
' a heading with a horizontal frame is added, all into the shared plotobjects collection. The
' band's settings live in data, and makeString and breakString write them to and read them from a
' pipe-delimited string. A caller must call setCommonSettings before plotting, set
' RowPositionBottom and the band height before computeRowPositions, and finish with
' drawTheDataNow, which positions the collection and hands it on. Option Compare Text makes
' comparisons such as chkOmitBands = "1" and CurrentUsage = "X" ignore case.
Option Compare Text
Option Strict Off

Public Class clsraw65
    Implements IMultiPlotting

    ''' <summary>
    ''' Defaults are built in the constructor; passInSectionClasses replaces all three section
    ''' objects with the caller's instances.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
    Private headingWidth As Double
    ''' <summary>
    ''' Set only by setCommonSettings and Nothing until then, yet both plotting routines dereference
    ''' it.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Set to 0 when bands are omitted, otherwise to the row height or the default given to
    ''' setdefaultbandheight.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Supplied by the caller through RowPositionBottom; topLineY is normally derived from it by
    ''' computeRowPositions.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double

    Private datum As Double

    ''' <summary>
    ''' Receives every line this band draws; the heading routine writes into the same instance, and
    ''' drawTheDataNow adds it to the output list.
    ''' </summary>
    Public plotobjects As clsMyObjectCollection

    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    ''' <summary>
    ''' True when this band is the last one plotted; vertical lines then run up to each position's
    ''' maximum scaled Y instead of stopping at the band top.
    ''' </summary>
    Private _lastPlotted As Boolean
    Public data As New clsraw65Data
    ''' <summary>
    ''' "X" or "P" makes drawTheDataNow add the sheet's left corner to the translation.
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

    ''' <summary>
    ''' Writes FID at index 0, then thirteen fields in exactly the order breakString reads indexes 1
    ''' to 13; a trailing pipe follows the last field.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        makeString = FID & "|"
        makeString = makeString & data.txtsHeading1 & "|"
        makeString = makeString & data.txtsHeading2 & "|"
        makeString = makeString & data.txtIDrawingID & "|"
        makeString = makeString & data.cboTextLayer & "|"
        makeString = makeString & data.cboTextStyle & "|"
        makeString = makeString & data.txtDTextHeight & "|"
        makeString = makeString & data.txtSTextPrefix & "|"
        makeString = makeString & data.cboDecimals & "|"
        makeString = makeString & data.txtSTextSuffix & "|"
        makeString = makeString & data.txtDRowHeight & "|"
        makeString = makeString & data.cboHeadingLayer & "|"
        makeString = makeString & data.cboHeadingStyle & "|"
        makeString = makeString & data.txtDHeadingHeight & "|"
    End Function
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString

        Dim p() As String
        ' The trailing pipe from makeString yields an extra empty element, which is never read.
        p = Split(param, "|")
        ' A string with too few fields, or a non-numeric height, raises an error on that
        ' assignment; Resume Next skips it, so that field keeps its previous value.
        On Error Resume Next
        data.txtsHeading1 = p(1)
        data.txtsHeading2 = p(2)
        ' Val never fails on text: "12abc" gives 12 and "abc" gives 0.
        data.txtIDrawingID = Val(p(3))
        data.cboTextLayer = p(4)
        data.cboTextStyle = p(5)
        data.txtDTextHeight = CDbl(p(6))
        data.txtSTextPrefix = p(7)
        data.cboDecimals = p(8)
        data.txtSTextSuffix = p(9)
        data.txtDRowHeight = CDbl(p(10))
        data.cboHeadingLayer = p(11)
        data.cboHeadingStyle = p(12)
        data.txtDHeadingHeight = CDbl(p(13))
    End Sub
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString65"
        End Get
    End Property
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        ' The label and heading 1 are joined with no separator, and heading 2 follows two spaces
        ' later.
        makeFormString = "Option 65"
        makeFormString = makeFormString & data.txtsHeading1 & "  "
        makeFormString = makeFormString & data.txtsHeading2
    End Function

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim oneline As clsAutocadLine
        Dim txt As clsAutocadText
        Dim localOffsetsDictionary As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' The common settings' dictionary takes precedence, and the local section's dictionary is
        ' used only when the common one is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict Is Nothing Then
            localOffsetsDictionary = localSettingsSection.plotOffsetsSearchSortedDict
        Else
            localOffsetsDictionary = basicSettings.plotOffsetsSearchSortedDict
        End If


        ' Entries arrive in string-key order from the SortedDictionary; each one yields either
        ' three dogleg lines or one straight line.
        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In localOffsetsDictionary   ' Enumerate the SortedDictionary.
            ' The dogleg is drawn only on the last band and only where cranking moved the position
            ' by more than 0.01; any other band draws a straight line even at a cranked position.
            If (Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01) And lastPlotted Then
                '****************************this is for cranking ^^^^^^^^^^^^^^^^^
                Dim midy As Double
                Dim clyr As Double
                ' The cranked section runs from midy to clyr, both measured above the top of the
                ' band.
                midy = topLineY + basicSettingSection.data.txtDCrankingDistance1
                clyr = topLineY + basicSettingSection.data.txtdCrankingDistance2

                ' With topLineY 100, distances 5 and 10 and a maximum Y of 106, clyr is 110, so it
                ' is clamped to 106 and midy becomes 103; the third segment then has zero length.
                If clyr > kvp.Value.maximumScaledYValue Then
                    clyr = kvp.Value.maximumScaledYValue
                    midy = topLineY + (clyr - topLineY) * 0.5
                End If

                ' First segment: vertical at the cranked x from the band bottom up to midy.
                oneline = New clsAutocadLine
                With oneline
                    .x1 = kvp.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    .y2 = midy
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(oneline)
                ' Second segment: diagonal from the cranked x at midy across to the original x at
                ' clyr.
                oneline = New clsAutocadLine
                With oneline
                    .x1 = kvp.Value.crankedScalePosition
                    .y1 = midy
                    .x2 = kvp.Value.originalScaledPosition
                    .y2 = clyr
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With

                plotobjects.linesADD(oneline)
                ' Third segment: vertical at the original x from clyr up to the position's maximum
                ' scaled Y.
                oneline = New clsAutocadLine
                With oneline
                    .x1 = kvp.Value.originalScaledPosition
                    .y1 = clyr
                    .x2 = kvp.Value.originalScaledPosition
                    .y2 = kvp.Value.maximumScaledYValue
                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With

                plotobjects.linesADD(oneline)
            Else
                oneline = New clsAutocadLine
                With oneline
                    .x1 = kvp.Value.crankedScalePosition
                    .x2 = .x1
                    .y1 = bottomLineY
                    ' On the last band the line rises to the profile's maximum Y; on other bands
                    ' it stops at the band top.
                    If lastPlotted Then
                        .y2 = kvp.Value.maximumScaledYValue
                    Else
                        .y2 = topLineY
                    End If

                    .lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                End With
                plotobjects.linesADD(oneline)
            End If
        Next


    End Sub

    'this is what instigates the drawing of the heading & band
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' When bands are omitted, no heading or frame is drawn.
        If plottedInBands = False Then Exit Sub


        ' Copies this band's geometry and heading settings into a carrier object; since
        ' plotobjects is passed by reference, drawHeadingAndFrame adds its lines to this band's
        ' collection.
        Dim plottingClass As New clsProfilePlotHeadingValues
        With plottingClass
            .headingWidth = Me.headingWidth
            .headingCLearance = Me.headingCLearance
            .cboHeadingLayer = Me.data.cboHeadingLayer
            .cboHeadingStyle = Me.data.cboHeadingStyle
            .bottomLineY = Me.bottomLineY
            .topLineY = Me.topLineY
            .plotobjects = Me.plotobjects
            ' The maximum plotted X is used both as the frame's extent and as the right offset.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = Me.data.txtsHeading1
            .txtSHeadingLine2 = Me.data.txtsHeading2
            ._bandHeight = Me._bandHeight
            .txtDHeadingHeight = Me.data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            If Me.bandLocation = 2 Then
                .topSection = True

            End If

        End With

        modSectionProfileDrawing.drawHeadingAndFrame(plottingClass, Nothing, 1, 1, Me.globalSettingsSection.topsettings)

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            RowPositionTop = topLineY
        End Get
        Set(ByVal value As Double)
            ' Overwritten by computeRowPositions, so a value set here only survives if that method
            ' is not called afterwards.
            topLineY = value
        End Set
    End Property
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            RowPositionBottom = bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    ''' <summary>
    ''' formatting is passed only to the default clsXsectLocal2.
    ''' </summary>
    Public Sub New(ByVal formatting As String)

        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight fall back to the default band height it
            ' is given.
            .txtDRowHeight = 0#
            .txtsHeading1 = "Option 65"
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

    ''' <summary>
    ''' Always returns False and leaves the ByRef values as they are, so this band adds nothing to
    ''' the plot extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            drawingID = data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' With a default of 10, a row height of 0 gives a band of 10, while a row height of 7.5 gives
    ''' 7.5; omitted bands always get 0.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        Dim userData As clsraw65Data

        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        Else
            userData = data
            ' Row heights below 0.0001 count as unset.
            If userData.txtDRowHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = userData.txtDRowHeight
            End If
        End If
    End Sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        Dim userData As clsraw65Data
        Dim tw1 As Double
        Dim tw2 As Double
        Dim twt As Double

        ' Omitted bands take no heading width.
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            userData = data
            ' A blank heading or a heading height of 0.001 or less is not measured, so its width
            ' stays 0.
            If Trim(userData.txtsHeading1) <> "" And userData.txtDHeadingHeight > 0.001 Then
                ' twt takes a second measured value that is not used.
                clsACW.textSize(userData.txtsHeading1, userData.cboHeadingStyle, userData.txtDHeadingHeight, tw1, twt)

            End If
            If Trim(userData.txtsHeading2) <> "" And userData.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(userData.txtsHeading2, userData.cboHeadingStyle, userData.txtDHeadingHeight, tw2, twt)

            End If
            ' The heading column has to fit the wider line: widths of 20 and 35 give 35.
            headingWidth = Math.Max(tw1, tw2)

        End If

    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            HeadingTextWidthValue = headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            bandHeight = _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Call after RowPositionBottom and the band height are set; the top is derived from them.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        ' A band thinner than 0.002 collapses, so the top line sits on the bottom line.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub

    ''' <summary>
    ''' Returns the position it is given unchanged, so this band takes up no vertical space in that
    ''' layout pass.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            ' Option Compare Text makes this a case-insensitive text comparison.
            If basicSettingSection.data.chkOmitBands = "1" Then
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
    Public Sub drawTheDataNow( _
        ByVal drivewayID As Integer, _
        ByVal xoffset As Double, _
         ByVal yoffset As Double, _
        ByVal plotting As List(Of clsMyObjectCollection), _
        ByVal drawTitleBlock As Boolean, _
        ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim xd As clsDriveXDATA

        ' Section and profile usages are shifted by the sheet's left corner on top of the corner,
        ' page and caller offsets; any other usage uses only those three offsets.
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
        ' Tags the collection with XData built from the driveway ID and this band's drawing ID.
        xd = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xd.makeString
        ' The collection itself, not a copy, is added to the list; a later call changes the
        ' translation of the entry already added.
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' The getter has an empty body, so it returns 0, and values given to the setter are discarded.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Sub plotMidBand( _
                     ByVal drivewayID As Integer, _
            ByVal xoffset As Double, _
            ByVal yoffset As Double, _
           ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand( _
                     ByVal drivewayID As Integer, _
            ByVal xoffset As Double, _
            ByVal yoffset As Double, _
           ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub

    ''' <summary>
    ''' The height used for vertical band text is the band's text height.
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

    ''' <summary>
    ''' sectionlist is accepted but not stored.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub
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


    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    ''' <summary>
    ''' Reads bandHeight when it runs, so call it after setdefaultbandheight; otherwise the styles
    ''' get the height that was current at that moment.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        With textStyle
            .addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        End With

        ' Zero height, offsets and scale factors with empty style names give a style that draws
        ' lines only, placed on the text layer.
        lineOnlyStyle = New clsPlotDrawAllItems
        With lineOnlyStyle
            .addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)
        End With

        ' Uses the same height, offset and style as textStyle, but is built through
        ' addPlotSettingsRight.
        leftTextStyle = New clsPlotDrawAllItems
        With leftTextStyle
            .addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1.0, 1.0, bandHeight, data.cboTextLayer, data.cboTextStyle)
        End With
    End Sub

    ''' <summary>
    ''' Its body is empty, so it returns False and leaves miny unchanged.
    ''' </summary>
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum
    End Function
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

    ''' <summary>
    ''' This and the other numbered imultiFunction members, along with isActive, have empty bodies
    ''' and return 0.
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
    ''' <summary>
    ''' Stored only; no drawing routine here reads this flag.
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
    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    ''' <summary>
    ''' The body is empty, so the function returns Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class

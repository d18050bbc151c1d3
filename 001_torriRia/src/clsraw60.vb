' Represents one band row of a multi-band profile or cross-section drawing through the
' IMultiPlotting interface, keeping its heading, text and row formatting in the data object.
' makeString and breakString move those settings to and from a pipe-delimited string whose first
' field is FID. During layout, setdefaultbandheight fixes _bandHeight, and RowPositionBottom plus
' computeRowPositions then give topLineY. computeHeadingTextWidth fills headingWidth. The plot
' methods add lines and headings to plotobjects using those shared positions, and drawTheDataNow
' sets that collection's translation and appends it to the caller's output list. setCommonSettings
' must run before the plot methods, which read basicSettings. Option Compare Text makes string
' comparisons case-insensitive, so a usage of "x" is treated the same as "X".
Option Compare Text
Public Class clsraw60
    Implements IMultiPlotting

    ''' <summary>
    ''' These three settings objects are created empty in the constructor, and passInSectionClasses
    ''' replaces them with the caller's shared instances.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
#Region "member variables"
    ''' <summary>
    ''' Set by computeHeadingTextWidth or by the HeadingTextWidthValue setter, and handed to the
    ''' heading drawer in plotHeadingsAndHorFrame.
    ''' </summary>
    Private headingWidth As Double 'width of the heading text
    ''' <summary>
    ''' Stays Nothing until setCommonSettings is called; both plot methods read it without checking.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' 0 when bands are omitted. Otherwise it is the row's own height or the default passed to
    ''' setdefaultbandheight.
    ''' </summary>
    Private _bandHeight As Double 'actual height of the band to be printed
    Private _datumLevel As Double 'THe highest datum which is plotted
    ''' <summary>
    ''' Set from outside through RowPositionBottom; computeRowPositions derives topLineY from it.
    ''' </summary>
    Private bottomLineY As Double '   the Y position of the bottom of the band used
    ''' <summary>
    ''' Equal to bottomLineY when the band has no height, so the row collapses to a line.
    ''' </summary>
    Private topLineY As Double '   the Y position of the band which has been assigned
    'here as the bottom of the next band up
    Private datum As Double
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean 'set if the first item to be plotted
    Private _lastPlotted As Boolean 'set if this is the last item plotted

#End Region


    Public data As clsraw60Data

    ''' <summary>
    ''' Compared with "X" and "P" in drawTheDataNow; under Option Compare Text a lower-case value
    ''' matches as well.
    ''' </summary>
    Private _CurrentUsage As String 'set to space if on table or x-section, "X" if on X-sect drawn, "P" if on plan view         drawing 

    Public section As clsSection2
    Private _editDateTime As String

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean


    ''' <summary>
    ''' Writes FID followed by thirteen data fields, each ending in "|", so the string always ends
    ''' with a separator. Splitting it back gives 15 pieces: index 0 is FID, indices 1 to 13 are the
    ''' fields, and index 14 is empty. breakString relies on this order, so the two lists must be
    ''' changed together.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim str As String
        str = FID & "|"
        str = str & data.txtsHeading1 & "|"
        str = str & data.txtsHeading2 & "|"
        str = str & data.txtIDrawingID & "|"
        str = str & data.cboTextLayer & "|"
        str = str & data.cboTextStyle & "|"
        str = str & data.txtDTextHeight & "|"
        str = str & data.txtSTextPrefix & "|"
        str = str & data.cboDecimals & "|"
        str = str & data.txtSTextSuffix & "|"
        str = str & data.txtDRowHeight & "|"
        str = str & data.cboHeadingLayer & "|"
        str = str & data.cboHeadingStyle & "|"
        str = str & data.txtDHeadingHeight & "|"
        Return str
    End Function
    ''' <summary>
    ''' Reads indices 1 to 13 only, so the leading FID is never checked here.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim strarr() As String
        strarr = Split(param, "|")
        ' With this in effect, any failing assignment is skipped and that field keeps its earlier
        ' value. That covers an index past the end of a short string and non-numeric text for a
        ' Double field, such as "" for txtDTextHeight.
        On Error Resume Next
        data.txtsHeading1 = strarr(1)
        data.txtsHeading2 = strarr(2)
        ' Val reads the leading digits and stops, so "12abc" gives 12 and text with no leading
        ' number gives 0.
        data.txtIDrawingID = Val(strarr(3))
        data.cboTextLayer = strarr(4)
        data.cboTextStyle = strarr(5)
        data.txtDTextHeight = strarr(6)
        data.txtSTextPrefix = strarr(7)
        data.cboDecimals = strarr(8)
        data.txtSTextSuffix = strarr(9)
        data.txtDRowHeight = strarr(10)
        data.cboHeadingLayer = strarr(11)
        data.cboHeadingStyle = strarr(12)
        data.txtDHeadingHeight = strarr(13)
    End Sub
    ''' <summary>
    ''' A fixed string that identifies this row kind; makeString writes it as the first field.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString60"
        End Get
    End Property
    ''' <summary>
    ''' Gives a short label for a list entry: the literal "Option 60" followed directly by heading
    ''' 1, two spaces, and heading 2.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim str As String
        str = "Option 60"
        str = str & data.txtsHeading1 & "  "
        str = str & data.txtsHeading2
        Return str
    End Function
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        'OUTPUT plots the vertical lines in the frame of this board
        Dim gra As clsAutocadLine
        Dim theText As clsAutocadText
        Dim sect As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        Dim kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition)
        Dim downY As Double
        Dim jointy As Double
        ' The offsets dictionary in the common settings takes priority; the local section settings
        ' are used only when that dictionary is Nothing.
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            sect = basicSettings.plotOffsetsSearchSortedDict
        Else
            sect = localSettingsSection.plotOffsetsSearchSortedDict
        End If
        For Each kvp In sect
            ' A position counts as cranked only when its cranked and original positions differ by
            ' more than 0.01 and this is the last (top) row. Cranked leaders are drawn only on the
            ' row that reaches up to the data. Other rows draw plain verticals at the cranked
            ' position even where a crank exists. Both operands of And are always evaluated.
            If Math.Abs(kvp.Value.crankedScalePosition - kvp.Value.originalScaledPosition) > 0.01 And
                        lastPlotted Then
                'draw cranked line
                'vertical upper line lower part
                'draw downlines
                downY = topLineY + basicSettingSection.data.txtDCrankingDistance1
                ' Worked example: topLineY 100, cranking distances 8 and 20, maximumScaledYValue
                ' 110. Then downY is 108 and jointy is 120. Because 120 is above 110, jointy is
                ' clamped to 110 and downY is recomputed as 100 + 0.5 × 10 = 105. The crank
                ' therefore always ends at or below the data top.
                jointy = topLineY + basicSettingSection.data.txtdCrankingDistance2
                If jointy > kvp.Value.maximumScaledYValue Then
                    jointy = kvp.Value.maximumScaledYValue
                    downY = topLineY + 0.5 * (jointy - topLineY)
                End If
                ' The three segments are a vertical from the band bottom at the cranked x up to
                ' downY, a slope across to the original x at jointy, and a vertical from there to
                ' the data top.
                gra = New clsAutocadLine
                gra.x1 = kvp.Value.crankedScalePosition
                gra.x2 = gra.x1
                gra.y1 = bottomLineY
                gra.y2 = downY
                gra.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(gra)
                'angled line
                gra = New clsAutocadLine
                gra.x1 = kvp.Value.crankedScalePosition
                gra.y1 = downY
                gra.x2 = kvp.Value.originalScaledPosition
                gra.y2 = jointy
                gra.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(gra)
                'up to top line
                gra = New clsAutocadLine
                gra.x1 = kvp.Value.originalScaledPosition
                gra.y1 = jointy
                gra.x2 = kvp.Value.originalScaledPosition
                gra.y2 = kvp.Value.maximumScaledYValue
                gra.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(gra)
            Else
                'vertical upper line
                gra = New clsAutocadLine
                gra.x1 = kvp.Value.crankedScalePosition
                gra.x2 = gra.x1
                gra.y1 = bottomLineY
                ' The top row's verticals run up to the data maximum at that chainage; lower rows
                ' stop at their own top line.
                If lastPlotted Then  'top Of the data 
                    gra.y2 = kvp.Value.maximumScaledYValue
                Else
                    gra.y2 = topLineY
                End If
                gra.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(gra)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Collects the row geometry and heading text into a clsProfilePlotHeadingValues object and
    ''' passes it to modSectionProfileDrawing.drawHeadingAndFrame. That routine is expected to write
    ''' into the same plotobjects collection.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        'OUTPUT plot the headings For thiS item
        'NOTE: this requires that the variable headingWidth As Double 'width of the heading text
        If Not plottedInBands Then Exit Sub
        Dim heading As New clsProfilePlotHeadingValues
        With heading
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = data.cboHeadingLayer
            .cboHeadingStyle = data.cboHeadingStyle
            .bottomLineY = bottomLineY    ' bottomY
            .topLineY = topLineY   '  topY
            .plotobjects = plotobjects
            ' The maximum X plotted is passed both as _MaxXValue and as the right-hand offset, so
            ' the frame extends to the end of the plotted data.
            ._MaxXValue = basicSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = data.txtsHeading1
            .txtSHeadingLine2 = data.txtsHeading2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = data.txtDHeadingHeight
            .cboLineWorkLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' Only band location 2 sets topSection; for any other value the heading object keeps
            ' its own default.
            If _bandLocation = 2 Then
                .topSection = True
            End If
        End With
        modSectionProfileDrawing.drawHeadingAndFrame(heading,
                                                     Nothing, 1, 1, globalSettingsSection.topsettings)
        Exit Sub
    End Sub


    ''' <summary>
    ''' Returns at once; this row type adds no profile line.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        Exit Sub
        'NO CODE FOR THIS
    End Sub


    ''' <summary>
    ''' Exposes topLineY directly. It is normally set by computeRowPositions, but a caller may
    ''' override it.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property


    ''' <summary>
    ''' The caller places the row by setting this before calling computeRowPositions.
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
        Exit Sub 'no code for this
    End Sub

    ''' <summary>
    ''' The formatting string is used only to build the local section settings. The data fields
    ''' start from the defaults below.
    ''' </summary>
    Public Sub New(formatting As String)
        'INPUT: a string separated by | symbols, with the following fields 
        '       firstField should be the FID ID of this object
        '       Field0 should be the type of object you are after(0=driveway, 1 = dropped Kerb 
        '       2= VCcrossing , 3= start of Driveway, 4 = end of Driveway)
        '       Field1 is the name of the cbo to put the layer information
        'determine the formatting of this class
        data = New clsraw60Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight use the height the caller supplies.
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 60"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With
        ' Taken from profilePlotHeadingClearance when the object is built, so a later change to
        ' that value does not reach rows that already exist.
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        ' Both update flags are switched on for the collection before any lines or text are added.
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2(formatting)
    End Sub

    ''' <summary>
    ''' This and the following list and usage queries all return False without changing the list.
    ''' The row therefore reports no alignments, layers or surfaces.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean _
        Implements IMultiPlotting.addAlignmentToList
        Return False
        'no code
    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean _
        Implements IMultiPlotting.addLayerToList
        Return False
    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean _
        Implements IMultiPlotting.addSUrfaceToList
        Return False
    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean _
        Implements IMultiPlotting.alignmentUsed
        Return False
    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return False
        'no code
    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return False
        'no code
    End Function

    ''' <summary>
    ''' Both extent queries return False and leave the ByRef values unchanged, so this row adds
    ''' nothing to the drawing extents.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) _
        As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) _
        As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub


    ''' <summary>
    ''' Reads and writes the drawing ID held in data; drawTheDataNow also writes this value into the
    ''' output XDATA.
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
    ''' Worked example: with bands omitted (flag "1") the height is 0 whatever is passed in. With
    ''' row height 0 and bandHeight 12 the result is 12. With row height 8 the result is 8
    ''' regardless of the argument. Values below 0.0001 count as unset.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'INPUT; bandHeight: the height of the band at this row
        If basicSettingSection.data.chkOmitBands = "1" Then
            _bandHeight = 0
        ElseIf data.txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
        Else
            _bandHeight = data.txtDRowHeight
        End If
    End Sub

    ''' <summary>
    ''' Each heading line is measured only when it has non-blank text and a heading height above
    ''' 0.001. A line that is skipped leaves its width at 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        'INPUT NONE
        'OUTPUT SETS VARIABLE headingwidth to the width 
        '       of each of two lines of text which make up the 
        '       heading of this straightdraw
        '       (NOTE returns larger width of two lines of text)
        Dim width1 As Double
        Dim width2 As Double
        Dim ydum1 As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And
                data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle,
                      data.txtDHeadingHeight, width1, ydum1)
            End If
            If Trim(data.txtsHeading2) <> "" And
                data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle,
                      data.txtDHeadingHeight, width2, ydum1)
            End If
            ' Example: heading 1 measures 30 and heading 2 is blank, giving 30. The wider of the
            ' two lines sets the heading column width.
            headingWidth = Math.Max(width1, width2)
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

    ''' <summary>
    ''' Accepts a VC and a profile line object but adds nothing to either.
    ''' </summary>
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
        '           'INPUT: VC, the VC which is to be processed
        '       'output: put data into profLines


    End Sub
    ''' <summary>
    '''the height from topY downwards available 
    '''for the profile and horiz text
    '''</summary>
    ''' <returns></returns>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get

            Return _bandHeight
        End Get

        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Needs bottomLineY and _bandHeight set first. Example: bottom 40 and height 12 give a top of
    ''' 52. A height under 0.002, including the 0 used when bands are omitted, gives a top equal to
    ''' the bottom.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the position it was given unchanged, so this row takes no space in the VC grade and
    ''' length layout.
    ''' </summary>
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
    ''' <summary>
    ''' Only the exact flag value "1" omits bands; any other value, including empty, counts as
    ''' plotted.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If basicSettingSection.data.chkOmitBands = "1" Then Return False
            Return True
        End Get
    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub


    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition,
                                           commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions


    End Sub

    ''' <summary>
    ''' Sets the collection's translation to the corner and page offsets plus the given offsets,
    ''' then appends plotobjects to the output list. Drawn items are therefore placed relative to
    ''' the sheet.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double,
                              plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean,
                              cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        'INPUT: DRIVEWAY ID
        '       XOFFSET the X offset to be used for the title block
        '       (increased for each 
        '       ideally should be a multiple of 297mm
        '       YOFFSET should almost always be zero as you
        '       would not normal have more than one band
        '       each use of yoffset should be a multiple off maximum y 
        '       page value
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            plotobjects.xTrans = cornerAdjust.xCornerOffset + cornerAdjust.xPageOffset + xoffset + localSettingsSection.sheetforxy.xleft
            plotobjects.yTrans = cornerAdjust.yCornerOffset + cornerAdjust.yPageOffset + yoffset + localSettingsSection.sheetforxy.yleft
        Else
            plotobjects.xTrans = cornerAdjust.xCornerOffset + cornerAdjust.xPageOffset + xoffset
            plotobjects.yTrans = cornerAdjust.yCornerOffset + cornerAdjust.yPageOffset + yoffset
        End If
        ' Tags the output with the driveway ID and this row's drawing ID.
        Dim outxdata As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = outxdata.makeString
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' Always reads 0; any value assigned is discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0
        End Get
        Set(value As Double)
            'no code for this
        End Set
    End Property


    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double,
                           plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double,
                           plotting As List(Of clsMyObjectCollection)) _
        Implements IMultiPlotting.plotTopBand
    End Sub

    ''' <summary>
    ''' Gives the data text height, which createDefaultLabelStyles also uses for the text styles.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'NO CODE
    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets
    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub

    ''' <summary>
    ''' Replaces all three settings objects made in the constructor with the caller's instances.
    ''' Later changes made through those shared objects, such as the omit-bands flag, affect this
    ''' row.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2,
                                    xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2,
                                    sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettingsSection = xsectGlobals
        Me.localSettingsSection = xsectlocal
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
    ''' Has no Return statement, so callers receive Nothing rather than an empty list.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        'no code for this item here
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
    ''' Reads bandHeight, so it should run after setdefaultbandheight. Otherwise the styles are
    ''' built with a zero height or with the height left from an earlier pass.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
                                  bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        lineOnlyStyle = New clsPlotDrawAllItems
        ' The line-only style has zero text height and offsets and no text style, but it keeps the
        ' text layer.
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        ' Uses the same text height, offset and layer as textStyle, through the right-aligned
        ' settings call.
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1,
                                  bandHeight, data.cboTextLayer, data.cboTextStyle)


    End Sub

    ''' <summary>
    ''' Returns False and leaves miny unchanged, so this row never supplies a datum.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

        Return False
    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

        Return 0
    End Function

    ''' <summary>
    ''' This and the other numbered interface functions below all return 0.
    ''' </summary>
    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

        Return 0
    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

        Return 0
    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

        Return 0
    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

        Return 0
    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

        Return 0
    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

        Return 0
    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

        Return 0
    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

        Return 0
    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

        Return 0
    End Function

    ''' <summary>
    ''' Stores the flag as given; nothing in this class reads it.
    ''' </summary>
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

        Return 0
    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

        Return 0
    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

        Return 0
    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

        Return 0
    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

        Return 0
    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

        Return 0
    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

        Return 0
    End Function

    ''' <summary>
    ''' Returns 0.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive

        Return 0
    End Function

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        'nocode for this
    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        'no code
    End Sub

    ''' <summary>
    ''' Has no Return statement, so callers receive Nothing.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        'no code for this
    End Function
End Class

''' <summary>
''' Holds the thirteen fields as public members with no logic. Strings start as Nothing and numbers
''' start as 0 until they are assigned.
''' </summary>
Public Class clsraw61Data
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

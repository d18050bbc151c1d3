' Draws one band row of a profile plot and serialises its settings. The settings live in a data
' object that makeString and breakString turn into and back from a pipe-delimited record. During a
' plot run, setCommonSettings must come first, because the frame and heading methods read
' basicSettings. Next, setdefaultbandheight must run before computeRowPositions, which derives
' topLineY from the bottomLineY the caller set through RowPositionBottom. The drawing methods then
' append lines to the shared plotobjects collection, and drawTheDataNow positions that collection
' and hands it to the caller's list.
Option Compare Text
Option Strict Off
Option Explicit On

Imports torriRia.modSectionProfileDrawing
Imports torriRia.modConstants

Public Class clsraw73
    Implements IMultiPlotting


    ''' <summary>
    ''' Writes FID as field 0 and then each setting in a fixed order, ending with a trailing "|".
    ''' breakString reads indices 1 to 13 in the same order, so a new field must be added at the
    ''' same position in both methods. A value containing "|" would split into two fields and shift
    ''' every later one. With the constructor defaults the result is "profileBasicIDString73|Option
    ''' 73||0|0|Standard|2.5||3||0|0|Standard|3.5|".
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

    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        ' The delimiter contains no letters, so the text comparison mode does not change where the
        ' split happens. The trailing "|" from makeString produces one extra empty element after
        ' index 13.
        Dim stringArray() As String = Split(param, "|", , vbTextCompare)
        ' From here on, any failing assignment is skipped and that field keeps its current value.
        ' A record with too few fields raises an index error on the missing indices, and
        ' non-numeric text assigned to a Double field raises a conversion error; both are skipped.
        On Error Resume Next
        ' Index 0 holds the FID and is not read back.
        data.txtsHeading1 = stringArray(1)
        data.txtsHeading2 = stringArray(2)
        ' Val returns 0 for empty or non-numeric text, so a missing drawing ID becomes 0 instead
        ' of raising an error.
        data.txtIDrawingID = Val(stringArray(3))

        data.cboTextLayer = stringArray(4)
        data.cboTextStyle = stringArray(5)
        ' Text is converted implicitly to Double. If it is not numeric, the error is skipped and
        ' the previous height is kept; the same applies to the row height and heading height
        ' below.
        data.txtDTextHeight = stringArray(6)
        data.txtSTextPrefix = stringArray(7)
        data.cboDecimals = stringArray(8)
        data.txtSTextSuffix = stringArray(9)

        data.txtDRowHeight = stringArray(10)
        data.cboHeadingLayer = stringArray(11)
        data.cboHeadingStyle = stringArray(12)
        data.txtDHeadingHeight = stringArray(13)

    End Sub

    ''' <summary>
    ''' Fixed identifier written as the first field of every record that makeString produces.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "profileBasicIDString73"
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption shown for this option: "Option 73", then heading 1 with no separator,
    ''' then two spaces, then heading 2. With the defaults this gives "Option 73Option 73  ".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        makeFormString = "Option 73"
        makeFormString = makeFormString & data.txtsHeading1 & "  "
        makeFormString = makeFormString & data.txtsHeading2
    End Function

    ''' <summary>
    ''' Draws one vertical line per chainage position, rising from the band bottom. The positions
    ''' come from the common settings when they have a dictionary, and otherwise from the local
    ''' section settings.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim aline As clsAutocadLine
        Dim positions As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        If basicSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            positions = basicSettings.plotOffsetsSearchSortedDict
        Else
            positions = localSettingsSection.plotOffsetsSearchSortedDict()
        End If
        For Each item As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In positions
            ' Cranks a line only on the last plotted row, and only when the cranked and original x
            ' positions differ by more than 0.01. That row is the one whose lines continue up to
            ' the profile, so the crank leads the shifted position in the band back to the
            ' original position above it.
            If Math.Abs(item.Value.crankedScalePosition - item.Value.originalScaledPosition) > 0.01 And lastPlotted Then
                ' The crank starts txtDCrankingDistance1 above the band top and ends
                ' txtdCrankingDistance2 above it.
                Dim crankStart As Double = topLineY + basicSettingSection.data.txtDCrankingDistance1
                Dim crankEnd As Double = topLineY + basicSettingSection.data.txtdCrankingDistance2
                ' If the crank end would rise above the profile's maximum Y at this chainage, the
                ' end is clamped to that Y and the start moves halfway between the band top and
                ' the new end. Example: topLineY 100, max Y 104, distances 2 and 8. The end of 108
                ' becomes 104 and the start becomes 102.
                If crankEnd > item.Value.maximumScaledYValue Then
                    crankEnd = item.Value.maximumScaledYValue
                    crankStart = topLineY + 0.5 * (crankEnd - topLineY)
                End If
                ' First segment: vertical at the cranked x, from the band bottom to the crank
                ' start.
                aline = New clsAutocadLine
                aline.x1 = item.Value.crankedScalePosition
                aline.x2 = aline.x1
                aline.y1 = bottomLineY
                aline.y2 = crankStart
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)
                ' Second segment: sloping from the crank start at the cranked x to the crank end
                ' at the original x.
                aline = New clsAutocadLine
                aline.x1 = item.Value.crankedScalePosition
                aline.y1 = crankStart
                aline.x2 = item.Value.originalScaledPosition
                aline.y2 = crankEnd
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)
                ' Third segment: vertical at the original x, from the crank end up to the maximum
                ' Y. After clamping, this segment has zero length.
                aline = New clsAutocadLine
                aline.x1 = item.Value.originalScaledPosition
                aline.y1 = crankEnd
                aline.x2 = item.Value.originalScaledPosition
                aline.y2 = item.Value.maximumScaledYValue
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)
            Else
                ' No crank is needed here, so a single vertical line is drawn at the cranked x,
                ' which lies within 0.01 of the original.
                aline = New clsAutocadLine
                aline.x1 = item.Value.crankedScalePosition
                aline.x2 = aline.x1
                aline.y1 = bottomLineY
                ' Only the last row extends its lines up to the profile; the other rows stop at
                ' their own band top.
                If lastPlotted Then
                    aline.y2 = item.Value.maximumScaledYValue
                Else
                    aline.y2 = topLineY
                End If
                aline.lineLayer = basicSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(aline)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Packs this row's geometry, layers and heading text into a value object and passes it to
    ''' drawHeadingAndFrame. headingWidth comes from computeHeadingTextWidth, so that method should
    ''' run before this one.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' When bands are omitted, no heading or horizontal frame is drawn.
        If Not plottedInBands Then Exit Sub
        Dim plotValues As New clsProfilePlotHeadingValues
        With plotValues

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
            ' The right offset and the maximum X both use the largest X plotted, so the frame
            ' spans the full plotted width.
            .rightXOffset = basicSettings.maximumXValuePlotted
            ' A band location of 2 flags the heading as a top section; other values leave
            ' topSection unset here.
            If bandLocation = 2 Then .topSection = True
        End With
        drawHeadingAndFrame(plotValues, Nothing, 1, 1, globalSettingsSection.topsettings)

    End Sub


    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub

    ''' <summary>
    ''' Gives direct access to topLineY, which computeRowPositions normally derives from the bottom.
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
    ''' The caller sets this value before computeRowPositions, which builds the row upward from it.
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
        ' gathered in the form
    End Sub
    ''' <summary>
    ''' Sets the option's default settings and creates its own setting sections and plot collection;
    ''' formatting is passed only to the local section.
    ''' </summary>
    Public Sub New(ByVal formatting As String)
        'called initially when intialising the form
        ' only one instance of this class and should set up the global section here

        'if we are wanting to store data from form these should be initialised here or else
        'each instance of this class will have the same data which might be what you want

        data = New clsraw73Data
        With data
            .cboTextLayer = "0"
            .cboTextStyle = "Standard"
            .txtDTextHeight = 2.5
            .txtSTextPrefix = ""
            .cboDecimals = "3"
            .txtSTextSuffix = ""
            ' A row height of 0 makes setdefaultbandheight use the band height passed to it.
            .txtDRowHeight = 0
            .txtsHeading1 = "Option 73"
            .txtsHeading2 = ""
            .cboHeadingLayer = "0"
            .cboHeadingStyle = "Standard"
            .txtDHeadingHeight = 3.5
        End With

        headingCLearance = profilePlotHeadingClearance
        ' Every line drawn by this row is added to this single collection, and drawTheDataNow
        ' hands this same collection out.
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True

        ' These default sections can later be replaced by shared instances through
        ' passInSectionClasses.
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
    ''' Returns False without setting the ByRef arguments, so this row reports no extents; the
    ''' scaled version below does the same.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function
    ''' <summary>
    ''' Keeps a reference to the common data for the current run. plotVerticalFrameAndText and
    ''' plotHeadingsAndHorFrame read it, so this must be called before them.
    ''' </summary>
    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        'called everytime the plotting is run

        'in case u want to use information from the settings

        '   stored in the option - eg. junction option uses the bottom offset level
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' The ID is stored in the data object, so it round-trips through makeString and is written
    ''' into the extended data by drawTheDataNow.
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
    ''' Height of this row's band, set by setdefaultbandheight or the bandHeight property and read
    ''' by computeRowPositions and createDefaultLabelStyles.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double

    ''' <summary>
    ''' Resolves the band height in order of precedence. Omitted bands give 0; otherwise a row
    ''' height of at least 0.0001 on the option wins, and failing that the passed value is used.
    ''' Example: with a row height of 0 and a passed value of 10 the result is 10; with a row height
    ''' of 12 the result is 12 whatever is passed.
    ''' </summary>
    Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'if the band height is set for the option then it should be used
        'otherwise is can be over ridden by the band height - used if changing the band heights in the global sections 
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

    Private headingWidth As Double

    ''' <summary>
    ''' Measures each non-blank heading line at the heading height and keeps the larger of the two
    ''' measured values as the heading width.
    ''' </summary>
    Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        ' Both values start at 0, so a blank line or a heading height of 0.001 or less adds
        ' nothing; if both lines are skipped, the width is 0.
        Dim texth1 As Double
        Dim texth2 As Double
        Dim textd As Double
        If basicSettingSection.data.chkOmitBands = "1" Then
            ' no heading plotted
            headingWidth = 0
        Else
            If Trim(data.txtsHeading1) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading1, data.cboHeadingStyle, data.txtDHeadingHeight, texth1, textd)
            End If
            If Trim(data.txtsHeading2) <> "" And data.txtDHeadingHeight > 0.001 Then
                clsACW.textSize(data.txtsHeading2, data.cboHeadingStyle, data.txtDHeadingHeight, texth2, textd)
            End If

            headingWidth = Math.Max(texth1, texth2)
        End If
    End Sub
    ''' <summary>
    ''' Lets a caller read the measured width or replace it before plotHeadingsAndHorFrame uses it.
    ''' </summary>
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    'this holds the form used to collect data
    Public basicSettingSection As clsfrmProfBasics
    'holds form to collect global options settings
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2

    ''' <summary>
    ''' The option's own settings, created in the constructor and serialised by makeString and
    ''' breakString.
    ''' </summary>
    Public data As clsraw73Data

    ''' <summary>
    ''' Nothing until setCommonSettings is called.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    'holds the data collected when preparing the drawing - should have one variable here for each collected item

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    ''' <summary>
    ''' Reads and writes the same field that setdefaultbandheight resolves.
    ''' </summary>
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Set through RowPositionBottom; together with topLineY it bounds every vertical line drawn in
    ''' plotVerticalFrameAndText.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double

    ''' <summary>
    ''' Example: a bottom of 50 and a band height of 10 give a top of 60.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'computes the row positions using the top of the profile as the starting position

        'in this example the row is one band high

        If _bandHeight < 0.002 Then
            ' A band height under 0.002, such as the 0 used for omitted bands, collapses the row
            ' so that it takes no vertical space.
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If


    End Sub

    ''' <summary>
    ''' This row plots no vertical-curve text, so the incoming position is passed through unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        'has to return a value - if this row doesnt plot any vc text data just return the last used y position

        Return lastPosition
    End Function
    Public plotobjects As clsMyObjectCollection

    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set
    End Property
    ''' <summary>
    ''' When true, lines run up to the profile and may be cranked in plotVerticalFrameAndText; the
    ''' value is also passed to the heading drawing.
    ''' </summary>
    Private _lastPlotted As Boolean
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False only when chkOmitBands is exactly "1"; any other value means the row is drawn
    ''' in a band.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            'only used for profile data - if data is going to be plotted in a row then this should return a value of 
            'true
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

    ''' <summary>
    ''' Sets the translation of plotobjects from the corner, page and passed offsets. It then tags
    ''' the collection with the driveway and drawing IDs and adds that same collection to the
    ''' caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim xdata As clsDriveXDATA
        ' For usage "X" or "P", the sheet's left x and y from the local settings are added as
        ' well. Under Option Compare Text, lowercase letters also match.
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
        xdata = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString()
        plotting.Add(plotobjects)

    End Sub


    ''' <summary>
    ''' Always reports 0, and the setter discards its value.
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
    ''' Vertical text in the band uses the option's label text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return data.txtDTextHeight
    End Function
    Public section As clsSection2

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        'only required if you are wanting to collect section data
    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Private _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Replaces the section objects created in the constructor with the caller's instances, so
    ''' later reads of chkOmitBands and other settings come from them; sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics

    End Sub

    Private _CurrentUsage As String
    ''' <summary>
    ''' Read by drawTheDataNow to decide whether the sheet's x/y offsets are added.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Dim _bandLocation As Integer

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers


    End Function

    ''' <summary>
    ''' Builds the three label styles from the current settings. They capture the value of
    ''' bandHeight at the time of the call, so this should run after setdefaultbandheight.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle, data.cboTextLayer)
        ' The zero text height and empty style mean this style carries lines only, placed on the
        ' text layer.
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, 0, 0, bandHeight, "", "", data.cboTextLayer)

        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(data.txtDTextHeight, basicSettingSection.data.txtDTextAboveBelowOffset, 1, 1, bandHeight, data.cboTextLayer, data.cboTextStyle)

    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum


    End Function

    ''' <summary>
    ''' A value of 2 marks this row's heading as a top section in plotHeadingsAndHorFrame.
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
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property


#Region "not used functions"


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


    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone


    End Sub


    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        'created plot object lists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName


    End Function

End Class

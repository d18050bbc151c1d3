' Holds the basic layout settings for profile and cross-section plots in a clsFrmProfBasicsData
' object and turns them into plot objects. These settings cover margins, scales, datum text, the
' title block and five grid specs. makeString and breakString store those settings as one
' pipe-delimited record followed by five grid-spec records separated by "\G#@", and clone copies
' part of them to another instance. drawTheDataNow emits datum text or grid lines with their
' labels, and optionally the title block, each as its own clsMyObjectCollection. It takes the
' cross-section path when passInSectionClasses has supplied local settings, and otherwise the
' profile path, which reads the common data given to setCommonSettings. Option Compare Text makes
' every string comparison below case-insensitive, including Select Case.
Option Compare Text
Imports torriRia.modPublics
Imports Teigha.DatabaseServices
''' <summary>
''' This class was created to facilitate moving the "Grid lines" form information to a ClsFrmProfBasicsData class.
''' </summary>
''' <remarks></remarks>
Public Class clsfrmProfBasics
    Implements IMultiPlotting
    ''' <summary>
    ''' A fresh collection is assigned before each group is built in drawTheDataNow, because the
    ''' previous one has already been added to the caller's plotting list and further changes to it
    ''' would alter that entry.
    ''' </summary>
    Private plotobjects As clsMyObjectCollection 'The plotting objects created in this form. 
    ''' <summary>
    ''' Read and written through HeadingTextWidthValue; the constructor starts it at zero and
    ''' computeHeadingTextWidth leaves it unchanged.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Common profile data stored by setCommonSettings. The profile path of drawTheDataNow reads
    ''' its datum level, top-line position, maximum plotted x and its basic class's text offsets, so
    ''' it must be set before that path runs.
    ''' </summary>
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Backing value for bandHeight; setdefaultbandheight resets it to zero.
    ''' </summary>
    Private _bandHeight As Double
    ''' <summary>
    ''' Row limits exposed as RowPositionBottom and RowPositionTop; computeRowPositions copies the
    ''' bottom into the top, giving this object a zero-height row.
    ''' </summary>
    Private bottomLineY  As Double
    Private topLineY As Double
    Private _datumLevel As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    ''' <summary>
    ''' Form basics object passed to passInSectionClasses; addHorizontalText reads the offset-text
    ''' location from its data, not from this object's own data.
    ''' </summary>
    Public basicSetting As clsfrmProfBasics
    ''' <summary>
    ''' Global and local cross-section settings from passInSectionClasses. Whether localSettings is
    ''' set decides which branch drawTheDataNow takes; globalSettings supplies the scales and the
    ''' plot type.
    ''' </summary>
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Every saved setting lives here; the constructor creates it, so it is set from construction
    ''' onward unless a caller replaces it.
    ''' </summary>
    Public data As clsFrmProfBasicsData
    ''' <summary>
    ''' XData tag of the last title block emitted by drawTheDataNow, kept on the object after the
    ''' call.
    ''' </summary>
    Public titleBlockXData As String
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Private _editDateTime As String
    Private _drawDownTopLeaders As Boolean


    ''' <summary>
    ''' Builds one record: FID, then each setting followed by "|", in exactly the order breakString
    ''' reads them back, so values(n) there is the nth field after the FID at index 0. Adding a
    ''' field means appending it here and reading the same index in breakString. A value containing
    ''' "|" or "\G#@" would shift every later index.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim myOut As String
        myOut = FID() & "|"
        myOut = myOut & data.cboTitleBlock & "|"
        myOut = myOut & data.txtDBottomMargin & "|"
        myOut = myOut & data.txtDColumnSpacing & "|"
        myOut = myOut & data.txtDLeftMargin & "|"
        myOut = myOut & data.txtDRightMargin & "|"
        myOut = myOut & data.txtDRowClearance & "|"
        myOut = myOut & data.txtDTopMargin & "|"
        myOut = myOut & data.txtIDrawingID & "|"
        myOut = myOut & data.txtIHorScale & "|"
        myOut = myOut & data.txtIVerticalScale & "|"
        myOut = myOut & data.cboDatumDecimalPlaces & "|"
        myOut = myOut & data.cboDatumJustify & "|"
        myOut = myOut & data.cboDatumPosition & "|"
        myOut = myOut & data.cboDatumTextLayer & "|"
        myOut = myOut & data.cboDatumTextStyle & "|"
        myOut = myOut & data.chkDatumRemoveTrailingDecimal & "|"
        myOut = myOut & data.chkDatumRemoveTrailingZero & "|"
        myOut = myOut & data.chkUseFixedDatum & "|"
        myOut = myOut & data.txtDDatumMinimumClearance & "|"
        myOut = myOut & data.txtDDatumRounding & "|"
        myOut = myOut & data.txtDDatumTextHeight & "|"
        myOut = myOut & data.txtDFixedDatumLevel & "|"
        myOut = myOut & data.txtSDatumPrefix & "|"
        myOut = myOut & data.txtSDatumSuffix & "|"
        myOut = myOut & data.txtDDefaultBandHeight & "|"
        myOut = myOut & data.cboBasicLineWorkLayer & "|"
        myOut = myOut & data.txtDDatumToLengthGap & "|"
        myOut = myOut & data.txtDDefaultHeight & "|"
        myOut = myOut & data.txtDDefaultWidth & "|"
        myOut = myOut & data.txtDFinalGap & "|"
        myOut = myOut & data.txtDLengthGradeGap & "|"
        myOut = myOut & data.cboSingleRows & "|"
        myOut = myOut & data.chkSingleLayout & "|"
        myOut = myOut & data.cboTitleBlockLayer & "|"
        myOut = myOut & data.txtDTextAboveBelowOffset & "|"
        myOut = myOut & data.txtDTextStartEndOffset & "|"
        myOut = myOut & data.txtDDatumToGrade & "|"
        myOut = myOut & data.txtDGradeToLength & "|"
        myOut = myOut & data.txtdLeftText & "|"
        myOut = myOut & data.txtdrighttext & "|"
        myOut = myOut & data.txtdleftlines & "|"
        myOut = myOut & data.txtdrightlines & "|"
        myOut = myOut & data.cboOffsetTextLocation & "|"
        myOut = myOut & data.cboHorScale & "|"
        myOut = myOut & data.cboVertScale & "|"
        myOut = myOut & data.chkSymmetricWidth & "|"
        myOut = myOut & data.txtdsymmetricwidth.ToString & "|"
        myOut = myOut & data.txtDCrankingDistance1.ToString & "|"
        myOut = myOut & data.txtdCrankingDistance2.ToString & "|"
        myOut = myOut & data.cboHeadingLayer & "|"
        myOut = myOut & data.cboHeadingTextStyle & "|"
        ' G17 writes the double with enough digits to round-trip, so no precision is lost when
        ' heading height, figures height and the x and y offsets are written.
        myOut = myOut & data.txtdHeadingHeight.ToString("G17") & "|"
        myOut = myOut & data.cboFiguresLayer & "|"
        myOut = myOut & data.cboFiguresStyle & "|"
        myOut = myOut & data.txtdFiguresHeight.ToString("G17") & "|"
        myOut = myOut & data.cboFiguresDecimal & "|"
        myOut = myOut & data.cboPlotLineLayerDefault & "|"
        myOut = myOut & data.cboTextJustification & "|"
        myOut = myOut & data.txtdXOffset.ToString("G17") & "|"
        myOut = myOut & data.txtdYOffset.ToString("G17") & "|"
        myOut = myOut & data.chkFixedRowSpacing & "|"
        myOut = myOut & data.chkExplodeTitle & "|"
        myOut = myOut & data.chkEnableGrid & "|"
        myOut = myOut & data.chkOmitBands & "|"
        myOut = myOut & data.chkOffsetsAbsolute & "|"

        myOut = myOut & data.txtdGapToGrid.ToString("G17") & "|"
        ' This is the last plain field, index 67, and it has no trailing "|". The five grid-spec
        ' records follow, each prefixed by "\G#@", and become gridvalues(1) to (5) in breakString.
        myOut = myOut & data.cboHorizontalGridLocation.ToString
        myOut = myOut & "\G#@" & data.gridVM.makeString
        myOut = myOut & "\G#@" & data.gridVS.makeString
        myOut = myOut & "\G#@" & data.gridHM.makeString
        myOut = myOut & "\G#@" & data.gridHS.makeString
        myOut = myOut & "\G#@" & data.gridpad.makeString
        Return myOut
    End Function

    Public Sub createDefaultLabelStyles() _
        Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    ''' <summary>
    ''' Reverses makeString: it splits first on "\G#@" into the main record and the five grid
    ''' records, then splits the main record on "|". Numeric fields go through Val, which reads the
    ''' leading number and yields 0 for blank or non-numeric text; string fields are copied as they
    ''' are.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        Dim values() As String
        Dim gridvalues() As String
        gridvalues = Split(param, "\G#@")
        ' With On Error Resume Next, any index beyond the end of a shorter record raises an error
        ' that is skipped. That field, and any grid spec without a record, keeps its current value
        ' (for example a constructor default) instead of the load stopping.
        On Error Resume Next
        values = Split(gridvalues(0), "|")
        ' values(0) holds the FID written by makeString and is not read.
        data.cboTitleBlock = values(1)
        data.txtDBottomMargin = Val(values(2))
        data.txtDColumnSpacing = Val(values(3))
        data.txtDLeftMargin = Val(values(4))
        data.txtDRightMargin = Val(values(5))
        data.txtDRowClearance = Val(values(6))
        data.txtDTopMargin = Val(values(7))
        data.txtIDrawingID = Val(values(8))
        data.txtIHorScale = Val(values(9))
        data.txtIVerticalScale = Val(values(10))
        data.cboDatumDecimalPlaces = values(11)
        data.cboDatumJustify = values(12)
        data.cboDatumPosition = values(13)
        ' A blank or whitespace-only datum position is replaced with "Lowest Point".
        If Trim(data.cboDatumPosition) = "" Then data.cboDatumPosition = "Lowest Point"
        data.cboDatumTextLayer = values(14)
        data.cboDatumTextStyle = values(15)
        data.chkDatumRemoveTrailingDecimal = values(16)
        data.chkDatumRemoveTrailingZero = values(17)
        data.chkUseFixedDatum = values(18)
        data.txtDDatumMinimumClearance = Val(values(19))
        data.txtDDatumRounding = Val(values(20))
        data.txtDDatumTextHeight = Val(values(21))
        data.txtDFixedDatumLevel = Val(values(22))
        data.txtSDatumPrefix = values(23)
        data.txtSDatumSuffix = values(24)
        data.txtDDefaultBandHeight = Val(values(25))
        data.cboBasicLineWorkLayer = values(26)
        data.txtDDatumToLengthGap = Val(values(27))
        data.txtDDefaultHeight = Val(values(28))
        data.txtDDefaultWidth = Val(values(29))
        data.txtDFinalGap = Val(values(30))
        data.txtDLengthGradeGap = Val(values(31))
        data.cboSingleRows = values(32)
        data.chkSingleLayout = values(33)
        data.cboTitleBlockLayer = values(34)
        data.txtDTextAboveBelowOffset = Val(values(35))
        data.txtDTextStartEndOffset = Val(values(36))
        data.txtDDatumToGrade = Val(values(37))
        data.txtDGradeToLength = Val(values(38))
        data.txtdLeftText = Val(values(39))
        data.txtdrighttext = Val(values(40))
        data.txtdleftlines = Val(values(41))
        data.txtdrightlines = Val(values(42))
        data.cboOffsetTextLocation = Trim(values(43))
        data.cboHorScale = Trim(values(44))
        data.cboVertScale = Trim(values(45))
        data.chkSymmetricWidth = Trim(values(46))
        data.txtdsymmetricwidth = Val(values(47))
        ' The cranking distances are read only when the record reaches index 49; with fewer fields
        ' both keep their previous values.
        If UBound(values) >= 49 Then
            data.txtDCrankingDistance1 = Val(values(48))
            data.txtdCrankingDistance2 = Val(values(49))
        End If

        ' Fields from index 50 on are read without a count check; when they are absent, the
        ' resulting errors are skipped and the values stay unchanged.
        data.cboHeadingLayer = values(50)
        data.cboHeadingTextStyle = values(51)
        ' The four fields written with G17 are read back with myUVal rather than Val.
        data.txtdHeadingHeight = myUVal(values(52))
        data.cboFiguresLayer = values(53)
        data.cboFiguresStyle = values(54)
        data.txtdFiguresHeight = myUVal(values(55))
        data.cboFiguresDecimal = values(56)
        data.cboPlotLineLayerDefault = values(57)
        data.cboTextJustification = values(58)
        data.txtdXOffset = myUVal(values(59))
        data.txtdYOffset = myUVal(values(60))
        data.chkFixedRowSpacing = values(61)
        data.chkExplodeTitle = values(62)
        data.chkEnableGrid = values(63)
        data.chkOmitBands = values(64)
        data.chkOffsetsAbsolute = values(65)
        data.txtdGapToGrid = myUVal(values(66))
        data.cboHorizontalGridLocation = values(67)
        ' Each grid spec parses its own record. gridvalues(1) to (5) must stay in the VM, VS, HM,
        ' HS, pad order that makeString writes.
        data.gridVM.breakString(gridvalues(1))
        data.gridVS.breakString(gridvalues(2))
        data.gridHM.breakString(gridvalues(3))
        data.gridHS.breakString(gridvalues(4))
        data.gridpad.breakString(gridvalues(5))
    End Sub

    ''' <summary>
    ''' Usage code tested in this class. "X" and "P" switch drawTheDataNow to grid drawing when the
    ''' grid is enabled, and "P" places bottom column labels at y = 0.
    ''' </summary>
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage

    ''' <summary>
    ''' Constant record identifier, written as field 0 by makeString.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "ProfileBaseSettings"
        End Get
    End Property

    ''' <summary>
    ''' Builds a one-line summary. For US-format sections or profiles with non-metric units it shows
    ''' the scale strings; otherwise it shows 1: ratios. For example, scales 200 and 200 with block
    ''' "TB" give "Basic Settings  Scales H=1:200  V=1:200 Title Block TB", with two spaces after
    ''' "Settings" because both pieces carry one.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim answ As String
        answ = "Basic Settings "
        ' Either plot format being "US" qualifies, but only when the default units are not
        ' "Metric"; the bracketed Or is evaluated before the And Not.
        If (zdat.plotFormatSections = "US" Or zdat.plotFormatProfiles = "US") And Not zdat.myDefaults.mUnits = "Metric" Then
            answ = answ & " Scales H " & data.cboHorScale & "  V " & data.cboVertScale & " Title Block " & data.cboTitleBlock
        Else
            answ = answ & " Scales H=1:" & data.txtIHorScale.ToString & "  V=1:" & data.txtIVerticalScale.ToString & " Title Block " & data.cboTitleBlock
        End If
        Return answ
    End Function

    ''' <summary>
    ''' The three drawing steps below are empty; all drawing by this class comes from
    ''' drawTheDataNow.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub

    ''' <summary>
    ''' Stored value only; computeRowPositions sets it equal to RowPositionBottom.
    ''' </summary>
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

    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub
    ''' <summary>
    ''' Creates the data object and fills unit-dependent defaults. Metric values are used when the
    ''' default units are "Metric"; otherwise smaller values are used, such as 1 for margins and 0.6
    ''' for band height, plus scale strings of "1/8". Both paths create plotobjects with block
    ''' updating on. Fields not set here keep whatever clsFrmProfBasicsData starts with.
    ''' </summary>
    Public Sub New()
        Dim w As clsFrmProfBasicsData
        data = New clsFrmProfBasicsData
        ' w is only a short alias for data; setting it to Nothing at the end drops the alias, not
        ' the data.
        w = data
        If zdat.myDefaults.mUnits = "Metric" Then
            w.txtDLeftMargin = 20.0#
            w.cboTitleBlock = ""
            w.txtDTopMargin = 20
            w.txtDBottomMargin = 20
            w.txtDRightMargin = 20.0#
            w.txtDColumnSpacing = 45.0#
            w.txtDRowClearance = 25.0#
            ' Both numeric scales default to 200 in either unit branch.
            w.txtIVerticalScale = 200
            w.txtIHorScale = 200
            headingWidth = 0.0#
            w.txtDDefaultBandHeight = 15.0#
            w.txtDDefaultWidth = 800.0#
            w.txtDDefaultHeight = 600.0#

            w.txtDDatumMinimumClearance = 0
            w.txtDDatumRounding = 1
            w.txtDDatumTextHeight = 2.5#
            w.txtDDatumToLengthGap = 15
            w.txtDFinalGap = 15
            w.txtDLengthGradeGap = 15
            plotobjects = New clsMyObjectCollection
            plotobjects.updateBlock = True
            w.txtDTextAboveBelowOffset = 1
            w.txtDTextStartEndOffset = 1
        Else
            w.txtDLeftMargin = 1
            w.cboTitleBlock = ""
            w.txtDTopMargin = 1
            w.txtDBottomMargin = 1
            w.txtDRightMargin = 1
            w.txtDColumnSpacing = 2
            w.txtDRowClearance = 1
            w.txtIVerticalScale = 200
            w.txtIHorScale = 200
            w.cboHorScale = "1/8"
            w.cboVertScale = "1/8"
            headingWidth = 0
            w.txtDDefaultBandHeight = 0.6
            w.txtDDefaultWidth = 32.0#
            w.txtDDefaultHeight = 24.0#
            w.txtDDatumMinimumClearance = 0
            w.txtDDatumRounding = 1
            w.txtDDatumTextHeight = 0.1
            w.txtDDatumToLengthGap = 0.6
            w.txtDFinalGap = 0.6
            w.txtDLengthGradeGap = 0.6
            plotobjects = New clsMyObjectCollection
            plotobjects.updateBlock = True
            w.txtDTextAboveBelowOffset = 0.08
            w.txtDTextStartEndOffset = 0.08
        End If
        w = Nothing
    End Sub

    ''' <summary>
    ''' The lookup and usage functions below have empty bodies, so each returns the default False
    ''' and leaves any ByRef arguments as passed.
    ''' </summary>
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean _
        Implements IMultiPlotting.addAlignmentToList
    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean _
        Implements IMultiPlotting.addLayerToList
    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean _
        Implements IMultiPlotting.addSUrfaceToList
    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean _
        Implements IMultiPlotting.alignmentUsed
    End Function

    Public Function layerUsed(surfaceName As String) As Boolean _
        Implements IMultiPlotting.layerUsed
    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean _
        Implements IMultiPlotting.surfaceUsed
    End Function

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean _
        Implements IMultiPlotting.returnMaxMinVals
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean _
        Implements IMultiPlotting.returnMaxMinValsScaled
    End Function

    ''' <summary>
    ''' Must be called before drawTheDataNow runs without local settings, since that path reads
    ''' basicSettings directly.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Maps straight onto data.txtIDrawingID, the same value drawTheDataNow puts into every XData
    ''' tag.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(Value As Integer)

            data.txtIDrawingID = Value
        End Set

    End Property

    ''' <summary>
    ''' Zeroes _bandHeight regardless of the argument, so this object reserves no band height.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'default approach
        _bandHeight = 0
        Return
    End Sub

    ''' <summary>
    ''' Empty: the heading width stays at whatever HeadingTextWidthValue last set, which is zero
    ''' after construction.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)

            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub

    ''' <summary>
    ''' Can be set directly, but setdefaultbandheight overwrites it with zero.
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
    ''' Gives a zero-height row: the top becomes the bottom, so a bottom of 120 leaves the top at
    ''' 120 too.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        topLineY = bottomLineY
    End Sub

    ''' <summary>
    ''' Returns its input unchanged, so the next position equals the one passed in and this object
    ''' takes no space.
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
    ''' Always False: these settings are not drawn as a band.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get

    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
    End Sub

    ''' <summary>
    ''' Empty; contributes no maximum y at any chainage position.
    ''' </summary>
    Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    ''' <summary>
    ''' Emits up to two plot groups into plotting, each its own clsMyObjectCollection with an XData
    ''' tag built from drivewayID and the drawing ID. The first is either the datum text or the
    ''' grid; the second is the title block when drawTitleBlock is set. With localSettings set,
    ''' placement uses its draw-text positions and sheet origin. Otherwise placement uses
    ''' basicSettings, which setCommonSettings must have supplied.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer,
                           ByVal xoffset As Double,
                           ByVal yoffset As Double,
                           plotting As List(Of clsMyObjectCollection),
                           ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim datumtext As New clsAutoCadText
        Dim decimality As Integer
        Dim displayStyle As Boolean
        Dim xdat As clsDriveXDATA
        Dim wrkJustify As String
        Dim ans As Boolean
        Dim wrkTextJust As String
        Dim ans2 As Boolean
        Dim wrkJustifyus As String
        Dim ansus As Boolean
        Dim wrkTextJustus As String
        Dim ans2us As Boolean


        ' localSettings is only set by passInSectionClasses, so its presence selects the
        ' cross-section path.
        If Not localSettings Is Nothing Then
            ' displayStyle chooses between the datum text and the grid group, so the two never
            ' appear together in one call.
            displayStyle = False
            If Me.CurrentUsage = "X" Then
                'do not draw datum and draw grid lines if specified - both next line and front end line otherwise we are creating two datums (= second ending up with trailing zeros)
                If data.chkEnableGrid = "1" Then displayStyle = True
            End If
            If Me.CurrentUsage = "P" Then
                If data.chkEnableGrid = "1" Then displayStyle = True
            End If
            ' Copied here so addHorizontalText can test for a road profile when labelling columns.
            data.plotType = globalSettings.plotType
            If displayStyle = False Then
                With datumtext
                    plotobjects = New clsMyObjectCollection
                    plotobjects.updateText = True
                    'first we "draw a datum"
                    If localSettings.datumlevelWorld < 1.0E+16 Then
                        ' Reached only when the world datum level is below 1E+16; otherwise no
                        ' datum group is added at all.
                        .textLayer = data.cboDatumTextLayer
                        .textStyle = data.cboDatumTextStyle
                        .textSize = data.txtDDatumTextHeight
                        ' Val of a blank or non-numeric decimal-places entry gives 0 places.
                        decimality = Val(data.cboDatumDecimalPlaces)
                        .text = Trim(myUtility.fPbFormat(localSettings.datumlevelWorld, 12, decimality))
                        ' The zero trim runs before the decimal trim, and both run before the
                        ' prefix and suffix are attached, so the suffix is never trimmed.
                        If data.chkDatumRemoveTrailingZero = "1" Then
                            .text = removeTrailingZero(.text)
                        End If
                        If data.chkDatumRemoveTrailingDecimal = "1" Then
                            .text = removeTrailingDecimal(.text)
                        End If
                        .text = data.txtSDatumPrefix & .text & data.txtSDatumSuffix
                        ' Underscores anywhere in the prefix, number or suffix become spaces.
                        .text = Replace(.text, "_", " ")
                        .x = localSettings.leftColumnOffset - data.txtDTextStartEndOffset
                        ' This x stays only when the justification is neither LEFT, blank nor
                        ' RIGHT; those cases replace it below with the left or right draw-text x
                        ' plus the x offset.
                        .x = localSettings.xleftDrawText.plotted - data.txtDTextStartEndOffset
                        .y = localSettings.positionOfTopLine + data.txtDTextAboveBelowOffset + data.txtdYOffset
                        wrkJustify = Trim(UCase(data.cboDatumJustify))
                        ' A blank justification counts as LEFT.
                        ans = wrkJustify = "LEFT" Or wrkJustify = ""
                        If ans = True Then
                            .x = localSettings.xleftDrawText.plotted + data.txtdXOffset
                            ' Text justification picks the horizontal mode; on this path anything
                            ' other than RIGHT gives left-aligned text.
                            wrkTextJust = UCase(data.cboTextJustification)
                            ans2 = wrkTextJust = "LEFT"
                            If ans2 = True Then
                                .horizontalMode = TextHorizontalMode.TextLeft

                            Else
                                ans2 = wrkTextJust = "RIGHT"
                                If ans2 = True Then
                                    .horizontalMode = TextHorizontalMode.TextRight

                                Else

                                    .horizontalMode = TextHorizontalMode.TextLeft
                                End If
                            End If
                        Else
                            ' Any other justification value leaves x at the value set above and
                            ' the horizontal mode unassigned.
                            ans = wrkJustify = "RIGHT"
                            If ans = True Then
                                .x = localSettings.xrightDrawText.plotted + data.txtdXOffset
                                wrkTextJust = UCase(data.cboTextJustification)
                                ans2 = wrkTextJust = "LEFT"
                                If ans2 = True Then
                                    .horizontalMode = TextHorizontalMode.TextLeft

                                Else
                                    ans2 = wrkTextJust = "RIGHT"
                                    If ans2 = True Then
                                        .horizontalMode = TextHorizontalMode.TextRight

                                    Else

                                        .horizontalMode = TextHorizontalMode.TextLeft
                                    End If
                                End If
                            End If
                        End If
                        .verticalMode = TextVerticalMode.TextBottom
                        'SORT OUT TEXT MODES
                        plotobjects.text.Add(datumtext)
                        With cornerAdjust
                            ' The group is shifted by the corner and page offsets, the caller's
                            ' offsets and the sheet origin from localSettings.
                            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft 'adds right hand edge adjust.
                            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                        End With

                        ' The datum tag ends in "DATUM|", which differs from the grid tag (leading
                        ' "G") and the title block tag (trailing "TIT").
                        xdat = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
                        plotobjects.setOutXData = xdat.makeString & "DATUM|"
                        plotting.Add(plotobjects)
                    End If

                End With
            End If
            If displayStyle Then

                'OK - now we try to replicate the gridlines. We do a similar box but we are dealing with offsets from the top
                'so we need to know the profile height. We have lowerleftways.
                plotobjects = New clsMyObjectCollection
                plotobjects.updateLines = True
                plotobjects.updateText = True
                ' The border box is drawn only when isDifferent reports that it differs from the
                ' grid box; otherwise this group gets no border outline.
                If localSettings.USBorderBox3.isDifferent(localSettings.USGridBox2) = True Then
                    localSettings.USBorderBox3.drawBox(plotobjects, data.gridHM.cboGridLineLayer)
                End If
                Dim MinorRowList As List(Of Double)
                Dim majorrowlist As List(Of Double)
                Dim majorcolumnlist As List(Of Double)
                Dim minorcolumnList As List(Of Double)
                ' Rows come from the border box's world y range and the gridVM and gridVS
                ' intervals; the two lists passed last receive the results.
                createMajorAndMinorLists(localSettings.USBorderBox3.world.lowerleftY, localSettings.USBorderBox3.world.upperRightY,
                                       data.gridVM.txtdInterval, data.gridVS.txtdInterval, MinorRowList,
                                       majorrowlist)
                Dim ytoppos As Double
                ytoppos = localSettings.positionOfTopLine
                ' Both row lists are labelled at the left and right edges against the top-line
                ' position, the first with the gridVM spec and the second with gridVS.
                addVerticalText(plotobjects, MinorRowList, data.gridVM, ytoppos)
                addVerticalText(plotobjects, majorrowlist, data.gridVS, ytoppos)
                ' The two drawHorizontalLines calls differ only in list, layer and the boolean
                ' flag. Both get the top line, datum level and vertical scale to place rows, plus
                ' the horizontal clip option and the section clip list.
                localSettings.USGridBox2.drawHorizontalLines(ytoppos, localSettings.datumlevelWorld, globalSettings.scaley, MinorRowList, data.gridVM.cboGridLineLayer,
                                                                plotobjects, data.gridpad.optHorizontalClip,
                                                                localSettings.sectionCliplist, True, globalSettings.scalex)
                localSettings.USGridBox2.drawHorizontalLines(ytoppos, localSettings.datumlevelWorld, globalSettings.scaley, majorrowlist, data.gridVS.cboGridLineLayer,
                                                                plotobjects, data.gridpad.optHorizontalClip,
                                                                localSettings.sectionCliplist, False, globalSettings.scalex)

                ' Column positions come from the border box's world x range with the gridHM and
                ' gridHS intervals.
                createMajorAndMinorLists(localSettings.USBorderBox3.world.lowerleftX, localSettings.USBorderBox3.world.upperRightX,
                                        data.gridHM.txtdInterval, data.gridHS.txtdInterval, majorcolumnlist,
                                        minorcolumnList)
                ' The grid box is given the current settings objects just before its vertical-line
                ' calls, which, unlike the horizontal ones, receive no datum or top-line
                ' arguments.
                localSettings.USGridBox2.localsettings = localSettings
                localSettings.USGridBox2.globalSettings = globalSettings
                localSettings.USGridBox2.drawVerticalLines(globalSettings.scalex, majorcolumnlist, data.gridHM.cboGridLineLayer, plotobjects, data.gridpad.optVerticalClip, localSettings.sectionCliplist, True)
                localSettings.USGridBox2.drawVerticalLines(globalSettings.scalex, minorcolumnList, data.gridHS.cboGridLineLayer, plotobjects, data.gridpad.optVerticalClip, localSettings.sectionCliplist, False)
                ' Column labels go at the top, the bottom or both, following the form basics'
                ' offset-text location.
                addHorizontalText(plotobjects, majorcolumnlist, data.gridHM, localSettings.USGridBox2.xOffsetProfileUS)
                addHorizontalText(plotobjects, minorcolumnList, data.gridHS, localSettings.USGridBox2.xOffsetProfileUS)
                With cornerAdjust
                    plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                End With
                xdat = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
                ' The grid tag is the base tag with a leading "G".
                plotobjects.setOutXData = "G" & xdat.makeString()
                plotting.Add(plotobjects)
            End If
            ' The title block is inserted at 0,0 and moved only by the sheet origin, without
            ' corner, page or caller offsets, unlike the datum and grid groups.
            If drawTitleBlock Then
                plotobjects = New clsMyObjectCollection
                plotobjects.updateBlock = True
                Dim plot As New clsAutocadBlock
                plot.x = 0
                plot.y = 0
                plot.checkForAttributes = True ' set automatically above but may be needed in legend also told me about attributes.
                plot.name = data.cboTitleBlock
                plot.blockLayer = data.cboTitleBlockLayer
                plotobjects.blocks.Add(plot)
                With cornerAdjust
                    plotobjects.xTrans = localSettings.sheetforxy.xleft
                    plotobjects.yTrans = localSettings.sheetforxy.yleft
                End With
                xdat = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
                plotobjects.setOutXData = xdat.makeString & "TIT"
                ' The title block tag is also kept in titleBlockXData after the call.
                titleBlockXData = plotobjects.setOutXData
                plotting.Add(plotobjects)
            End If

        Else
            ' Profile path: the same datum formatting as above, but taking the level from
            ' basicSettings.datumLevel and positions from the common basic class's text offsets.
            With datumtext
                plotobjects = New clsMyObjectCollection
                plotobjects.updateText = True
                'first we "draw a datum"
                If basicSettings.datumLevel < 1.0E+16 Then
                    .textLayer = data.cboDatumTextLayer
                    .textStyle = data.cboDatumTextStyle
                    .textSize = data.txtDDatumTextHeight
                    decimality = Val(data.cboDatumDecimalPlaces)
                    .text = Trim(myUtility.fPbFormat(basicSettings.datumLevel, 12, decimality))
                    If data.chkDatumRemoveTrailingZero = "1" Then
                        .text = removeTrailingZero(.text)
                    End If
                    If data.chkDatumRemoveTrailingDecimal = "1" Then
                        .text = removeTrailingDecimal(.text)
                    End If
                    .text = data.txtSDatumPrefix & .text & data.txtSDatumSuffix
                    .text = Replace(.text, "_", " ")

                    wrkJustifyus = Trim(UCase(data.cboDatumJustify))
                    ansus = wrkJustifyus = "LEFT" Or wrkJustifyus = ""

                    If ansus = True Then
                        ' Left placement sits one start/end offset left of x = 0, plus the x
                        ' offset; an offset of 1 with an x offset of 0.5 gives x = -0.5.
                        .x = -basicSettings.basicClass.data.txtDTextStartEndOffset + data.txtdXOffset
                        ' y is the top line plus the above/below offset and the y offset; a top of
                        ' 50, offset 1 and y offset 0 give 51.
                        .y = basicSettings.positionOfTopLine + basicSettings.basicClass.data.txtDTextAboveBelowOffset + data.txtdYOffset
                        wrkTextJustus = UCase(data.cboTextJustification)
                        ans2us = wrkTextJustus = "LEFT"
                        If ans2us = True Then
                            .horizontalMode = TextHorizontalMode.TextLeft

                        Else
                            ans2us = wrkTextJustus = "RIGHT"
                            If ans2us = True Then
                                .horizontalMode = TextHorizontalMode.TextRight

                            Else

                                ' Unlike the cross-section path, an unrecognised text
                                ' justification here gives right-aligned text.
                                .horizontalMode = TextHorizontalMode.TextRight
                            End If
                        End If

                    Else
                        ' Any justification other than blank, LEFT or RIGHT leaves x, y and the
                        ' horizontal mode unassigned here.
                        ansus = wrkJustifyus = "RIGHT"
                        If ansus = True Then
                            ' Right placement sits one start/end offset beyond the largest plotted
                            ' x; a maximum of 300, offset 1 and x offset 0 give 301.
                            .x = basicSettings.maximumXValuePlotted + basicSettings.basicClass.data.txtDTextStartEndOffset + data.txtdXOffset
                            .y = basicSettings.positionOfTopLine + basicSettings.basicClass.data.txtDTextAboveBelowOffset + data.txtdYOffset
                            wrkTextJustus = UCase(data.cboTextJustification)
                            ans2us = wrkTextJustus = "LEFT"
                            If ans2us = True Then
                                .horizontalMode = TextHorizontalMode.TextLeft

                            Else
                                ans2us = wrkTextJustus = "RIGHT"
                                If ans2us = True Then
                                    .horizontalMode = TextHorizontalMode.TextRight

                                Else

                                    .horizontalMode = TextHorizontalMode.TextRight
                                End If
                            End If

                        End If
                    End If
                    .verticalMode = TextVerticalMode.TextBottom
                    'SORT OUT TEXT MODES
                    plotobjects.text.Add(datumtext)
                    With cornerAdjust
                        ' No sheet origin is added on this path; the shift is the corner and page
                        ' offsets plus the caller's offsets.
                        plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset 'adds right hand edge adjust.
                        plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset
                    End With

                    xdat = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
                    ' The profile datum tag carries no "DATUM|" suffix.
                    plotobjects.setOutXData = xdat.makeString
                    plotting.Add(plotobjects)
                End If

            End With
            If drawTitleBlock Then
                plotobjects = New clsMyObjectCollection
                plotobjects.updateBlock = True
                Dim plot As New clsAutocadBlock
                plot.x = 0
                plot.y = 0
                plot.name = data.cboTitleBlock
                plot.blockLayer = data.cboTitleBlockLayer
                plot.checkForAttributes = True ' set automatically above but may be needed in legend also told me about attributes.
                plotobjects.blocks.Add(plot)
                With cornerAdjust
                    ' On the profile path the title block moves only by the page offsets.
                    plotobjects.xTrans = .xPageOffset
                    plotobjects.yTrans = .yPageOffset
                End With
                xdat = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
                plotobjects.setOutXData = xdat.makeString & "TIT"
                titleBlockXData = plotobjects.setOutXData
                plotting.Add(plotobjects)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Writes level labels for each row value at both the left and right edges of the border box,
    ''' with optional ticks. One clsTextSettings is reused for every label, so only the text and y
    ''' change inside the loops.
    ''' </summary>
    Private Sub addVerticalText(plotobjects As clsMyObjectCollection, items As List(Of Double), ByVal gridspec As clsPlotGridSpec, ByVal location As Double)
        'set the text.
        Dim ytext As Double
        Dim text As String
        Dim acadText As clsAutocadText
        Dim item As Double
        Dim decimality As Integer
        Dim tSet As New clsTextSettings
        Dim tLine As clsAutocadLine

        ' Val of a blank or non-numeric decimals entry gives 0.
        decimality = Val(gridspec.cboDecimals)
        With tSet
            .x = localSettings.USBorderBox3.plotted.lowerleftX - gridspec.txtdtextxoffset
            .textLayer = gridspec.cboTextLayer
            ' A blank layer, a text size below 0.0001 or a blank style ends the method before any
            ' label or tick is made on either side.
            If Trim(.textLayer) = "" Then Exit Sub
            .textSize = gridspec.txtdTextSize
            If .textSize < 0.0001 Then Exit Sub
            .textStyle = gridspec.cboTextStyle
            If Trim(.textStyle) = "" Then Exit Sub
            ' gridspec is a class instance passed ByVal, so this blank-to-"0" assignment also
            ' changes the caller's grid spec object.
            If Trim(gridspec.cboTextRotate) = "" Then gridspec.cboTextRotate = "0"
            ' Angles are in radians: 90, 180 and 270 degrees are 0.5, 1 and 1.5 times pi. On the
            ' left side, rotation 0 text is right-justified, so it ends at the offset point left
            ' of the border. Any other rotation string leaves the modes and angle as they were.
            Select Case gridspec.cboTextRotate
                Case "0"
                    .verticalMode = TextVerticalMode.TextBottom
                    .horizontalMode = TextHorizontalMode.TextRight
                    .textAngle = 0.0#
                Case "90"
                    .verticalMode = TextVerticalMode.TextBottom
                    .horizontalMode = TextHorizontalMode.TextCenter
                    .textAngle = 0.5 * 3.14159265358979
                Case "180"
                    .verticalMode = TextVerticalMode.TextBottom
                    .horizontalMode = TextHorizontalMode.TextLeft
                    .textAngle = 1.0# * 3.14159265358979
                Case "270"
                    .verticalMode = TextVerticalMode.TextTop
                    .horizontalMode = TextHorizontalMode.TextCenter
                    .textAngle = 1.5 * 3.14159265358979
                Case Else

            End Select

        End With

        ' plotmm receives each level with the top-line position, the datum level and the vertical
        ' scale, and its result is the y for both the label and the tick.
        For Each item In items
            ytext = plotmm(item, location, localSettings.datumlevelWorld, globalSettings.scaley)
            ' Labels show the level value itself, not the plotted y.
            text = Trim(myUtility.fPbFormat(item, 10, decimality))
            With tSet
                .text = text
                .y = ytext + gridspec.txtdtextyoffset
                .addText(plotobjects)
                ' A tick longer than 0.0001 runs outward from the left border; a border x of 100
                ' and a tick of 2 draw from (100, y) to (98, y).
                If gridspec.txtdTick > 0.0001 Then
                    tLine = New clsAutocadLine(localSettings.USBorderBox3.plotted.lowerleftX, ytext, localSettings.USBorderBox3.plotted.lowerleftX - gridspec.txtdTick, ytext, gridspec.cboTickLayer)
                    plotobjects.linesADD(tLine)
                End If
            End With

        Next


        ' The same settings object is reset for the right side. x moves to the right border plus
        ' the text x offset and the justifications flip, so rotation 0 becomes left-justified. An
        ' unmatched rotation keeps the modes left over from the first pass.
        With tSet
            If Trim(gridspec.cboTextRotate) = "" Then gridspec.cboTextRotate = "0"
            .x = localSettings.USBorderBox3.plotted.upperRightX + gridspec.txtdtextxoffset
            Select Case gridspec.cboTextRotate
                Case "0"
                    .verticalMode = TextVerticalMode.TextBottom
                    .horizontalMode = TextHorizontalMode.TextLeft
                    .textAngle = 0.0#
                Case "90"
                    .verticalMode = TextVerticalMode.TextTop
                    .horizontalMode = TextHorizontalMode.TextCenter
                    .textAngle = 0.5 * 3.14159265358979
                Case "180"
                    .verticalMode = TextVerticalMode.TextTop
                    .horizontalMode = TextHorizontalMode.TextRight
                    .textAngle = 1.0# * 3.14159265358979
                Case "270"
                    .verticalMode = TextVerticalMode.TextBottom
                    .horizontalMode = TextHorizontalMode.TextCenter
                    .textAngle = 1.5 * 3.14159265358979
                Case Else

            End Select
        End With

        For Each item In items
            ytext = plotmm(item, location, localSettings.datumlevelWorld, globalSettings.scaley)
            text = Trim(myUtility.fPbFormat(item, 10, decimality))
            With tSet
                .text = text
                .y = ytext + gridspec.txtdtextyoffset
                .addText(plotobjects)
                If gridspec.txtdTick > 0.0001 Then
                    ' Right-side ticks run outward the other way; a border x of 400 and a tick of
                    ' 2 give (400, y) to (402, y).
                    tLine = New clsAutocadLine(localSettings.USBorderBox3.plotted.upperRightX, ytext, localSettings.USBorderBox3.plotted.upperRightX + gridspec.txtdTick, ytext, gridspec.cboTickLayer)
                    plotobjects.linesADD(tLine)
                End If
            End With
        Next


    End Sub
    ''' <summary>
    ''' Chooses where column labels go from the form basics' offset-text location: "Top", "Bottom",
    ''' or both for any other value, including blank. The x offset forwarded is read again from the
    ''' grid box, which at the calls in drawTheDataNow is the same value as the argument.
    ''' </summary>
    Private Sub addHorizontalText(plotobjects As clsMyObjectCollection, items As List(Of Double), ByVal gridspec As clsPlotGridSpec, ByVal xoffset As Double)
        Select Case basicSetting.data.cboOffsetTextLocation
            Case "Top"
                addHorizontalText(plotobjects, items, gridspec, localSettings.USGridBox2.xOffsetProfileUS, "Top")
            Case "Bottom"
                addHorizontalText(plotobjects, items, gridspec, localSettings.USGridBox2.xOffsetProfileUS, "Bottom")
            Case Else
                addHorizontalText(plotobjects, items, gridspec, localSettings.USGridBox2.xOffsetProfileUS, "Top")
                addHorizontalText(plotobjects, items, gridspec, localSettings.USGridBox2.xOffsetProfileUS, "Bottom")
        End Select

    End Sub
    ''' <summary>
    ''' Labels each column value along the top or bottom edge of the border box, with optional
    ''' ticks, using one reused clsTextSettings.
    ''' </summary>
    Private Sub addHorizontalText(plotobjects As clsMyObjectCollection, items As List(Of Double), ByVal gridspec As clsPlotGridSpec, ByVal xoffset As Double, ByVal location As String)
        'set the text.
        Dim xtext As Double
        Dim text As String
        Dim acadText As clsAutocadText
        Dim item As Double
        Dim decimality As Integer
        Dim tSet As New clsTextSettings
        Dim tLine As clsAutocadLine
        Dim level As Double

        decimality = Val(gridspec.cboDecimals)
        ' For usage "P" the bottom edge is taken as y = 0; otherwise it is the border box's bottom
        ' y.
        If Me.CurrentUsage = "P" Then
            level = 0.0#

        Else
            level = localSettings.USBorderBox3.plotted.lowerleftY

        End If
        With tSet
            ' Top labels sit the text y offset above the top edge; bottom labels sit the same
            ' distance below the bottom level.
            If location = "Top" Then
                .y = localSettings.USBorderBox3.plotted.upperRightY + gridspec.txtdtextyoffset
            Else
                .y = level - gridspec.txtdtextyoffset
            End If

            .textLayer = gridspec.cboTextLayer
            ' Same early exits as addVerticalText: no layer, a size under 0.0001 or no style means
            ' no labels or ticks for this edge.
            If Trim(.textLayer) = "" Then Exit Sub
            .textSize = gridspec.txtdTextSize
            If .textSize < 0.0001 Then Exit Sub
            .textStyle = gridspec.cboTextStyle
            If Trim(.textStyle) = "" Then Exit Sub
            If Trim(gridspec.cboTextRotate) = "" Then gridspec.cboTextRotate = "0"
            ' textLocation sets both text modes from a position code. Each bottom rotation reuses
            ' the code of the top rotation 180 degrees away: top 0 and bottom 180 both use 2, and
            ' top 90 and bottom 270 both use 6. A rotation outside 0, 90, 180 and 270 sets neither
            ' the modes nor the angle.
            Select Case location
                Case "Top"
                    Select Case gridspec.cboTextRotate
                        Case "0"
                            textLocation(2, .horizontalMode, .verticalMode)
                            .textAngle = 0.0#
                        Case "90"
                            textLocation(6, .horizontalMode, .verticalMode)
                            .textAngle = 0.5 * 3.14159265358979
                        Case "180"
                            textLocation(8, .horizontalMode, .verticalMode)
                            .textAngle = 1.0# * 3.14159265358979
                        Case "270"
                            textLocation(4, .horizontalMode, .verticalMode)
                            .textAngle = 1.5 * 3.14159265358979
                    End Select
                Case Else
                    Select Case gridspec.cboTextRotate
                        Case "0"
                            textLocation(8, .horizontalMode, .verticalMode)
                            .textAngle = 0.0#
                        Case "90"
                            textLocation(4, .horizontalMode, .verticalMode)
                            .textAngle = 0.5 * 3.14159265358979
                        Case "180"
                            textLocation(2, .horizontalMode, .verticalMode)
                            .textAngle = 1.0# * 3.14159265358979
                        Case "270"
                            textLocation(6, .horizontalMode, .verticalMode)
                            .textAngle = 1.5 * 3.14159265358979
                    End Select
            End Select

        End With

        For Each item In items
            ' plotmm gets the column value with 0, the x offset and the horizontal scale, and its
            ' result is the x for both the label and the tick; y stays fixed for the edge.
            xtext = plotmm(item, 0.0#, xoffset, globalSettings.scalex)
            'bands should normally be absolute in US profiles. otherwise only used for right hand edge chainage.
            If Not data.chkOffsetsAbsolute = "1" Then
                text = Trim(myUtility.fPbFormat(item, 10, decimality))
            Else
                'text may be negative so need to make it positive.
                text = Trim(myUtility.fPbFormat(Math.Abs(item), 10, decimality))
            End If
            ' Road profiles with imperial defaults replace the number with a chainage string from
            ' makeChString, built from the signed value and the chainage annotation symbol.
            If data.plotType = plotEngineType.roadprofile Then
                If zdat.myDefaults.isImperial Then text = Trim(makeChString(item, "", "", zdat.myDefaults.txtSCHFAnnoSym, decimality, "0", "0"))

            End If
            With tSet
                .text = text
                ' Label x is the plotted position plus the text x offset; the tick uses the
                ' unshifted position.
                .x = xtext + gridspec.txtdtextxoffset
                .addText(plotobjects)
                If gridspec.txtdTick > 0.0001 Then
                    ' Ticks point outward: up from the top edge, down from the bottom level.
                    If location = "Top" Then
                        tLine = New clsAutocadLine(xtext, localSettings.USBorderBox3.plotted.upperRightY, xtext, localSettings.USBorderBox3.plotted.upperRightY + gridspec.txtdTick, gridspec.cboTickLayer)
                        plotobjects.linesADD(tLine)
                    Else
                        tLine = New clsAutocadLine(xtext, level, xtext, level - gridspec.txtdTick, gridspec.cboTickLayer)
                        plotobjects.linesADD(tLine)
                    End If
                End If
            End With

        Next



    End Sub

    ''' <summary>
    ''' Always reads 0, and any assigned value is discarded.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0.0#
        End Get
        Set(value As Double)
        End Set
    End Property

    ''' <summary>
    ''' Empty: these settings draw no mid or top band.
    ''' </summary>
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double,
                               plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double,
                               plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub


    ''' <summary>
    ''' Copies part of this object's settings into newClass.data through a reference, so the target
    ''' object itself changes and newClass must already have its data. Only the page, scale, datum,
    ''' gap, layout and text above/below and start/end offset fields listed here are copied. The
    ''' title block layer, heading, figures, side text and line values, x and y offsets, grid flags
    ''' and grid specs keep the target's own values.
    ''' </summary>
    Public Sub clone(newClass As clsfrmProfBasics)
        Dim d As clsFrmProfBasicsData = newClass.data

        d.cboTitleBlock = data.cboTitleBlock
        d.txtDBottomMargin = data.txtDBottomMargin
        d.txtDColumnSpacing = data.txtDColumnSpacing
        d.txtDLeftMargin = data.txtDLeftMargin
        d.txtDRightMargin = data.txtDRightMargin
        d.txtDRowClearance = data.txtDRowClearance
        d.txtDTopMargin = data.txtDTopMargin
        d.txtIDrawingID = data.txtIDrawingID
        d.txtIHorScale = data.txtIHorScale
        d.txtIVerticalScale = data.txtIVerticalScale
        d.cboDatumDecimalPlaces = data.cboDatumDecimalPlaces
        d.cboDatumJustify = data.cboDatumJustify
        d.cboDatumPosition = data.cboDatumPosition
        d.cboDatumTextLayer = data.cboDatumTextLayer
        d.cboDatumTextStyle = data.cboDatumTextStyle
        d.chkDatumRemoveTrailingDecimal = data.chkDatumRemoveTrailingDecimal
        d.chkDatumRemoveTrailingZero = data.chkDatumRemoveTrailingZero
        d.chkUseFixedDatum = data.chkUseFixedDatum
        d.txtDDatumMinimumClearance = data.txtDDatumMinimumClearance
        d.txtDDatumRounding = data.txtDDatumRounding
        d.txtDDatumTextHeight = data.txtDDatumTextHeight
        d.txtDFixedDatumLevel = data.txtDFixedDatumLevel
        d.txtSDatumPrefix = data.txtSDatumPrefix
        d.txtSDatumSuffix = data.txtSDatumSuffix

        d.txtDDefaultBandHeight = data.txtDDefaultBandHeight
        d.cboBasicLineWorkLayer = data.cboBasicLineWorkLayer
        d.txtDDatumToLengthGap = data.txtDDatumToLengthGap
        d.txtDDefaultHeight = data.txtDDefaultHeight
        d.txtDDefaultWidth = data.txtDDefaultWidth
        d.txtDFinalGap = data.txtDFinalGap
        d.txtDLengthGradeGap = data.txtDLengthGradeGap
        d.cboSingleRows = data.cboSingleRows
        d.chkSingleLayout = data.chkSingleLayout
        d.txtDTextAboveBelowOffset = data.txtDTextAboveBelowOffset
        d.txtDTextStartEndOffset = data.txtDTextStartEndOffset
        d.txtDDatumToGrade = data.txtDDatumToGrade
        d.txtDGradeToLength = data.txtDGradeToLength
        d = Nothing
    End Sub

    ''' <summary>
    ''' Returns 0: no vertical band text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return 0.0#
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
    ''' Stores the global, local and form basics objects. Once localSettings is set here,
    ''' drawTheDataNow takes the cross-section path, and the grid label helpers can run because they
    ''' read localSettings and globalSettings.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2,
                                     xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2,
                                    sectionlist As clsSectionsAtChainage) _
        Implements IMultiPlotting.passInSectionClasses

        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics

    End Sub


    ''' <summary>
    ''' Lists the line work, datum text and title block layers in that order. Grid line, tick and
    ''' label layers from the grid specs are not included, and blank layer names are added as they
    ''' are.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        'returns a list of all the layers items in the texts and profiles will be plotted on when plotting.
        Dim list As New List(Of String)
        list.Add(data.cboBasicLineWorkLayer)
        list.Add(data.cboDatumTextLayer)
        list.Add(data.cboTitleBlockLayer)
        Return list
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
    ''' Empty body, so it returns False and leaves miny as passed.
    ''' </summary>
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation

    ''' <summary>
    ''' Returns 0 without adding anything to thelist.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    ''' <summary>
    ''' The numbered functions below have empty bodies and each returns 0.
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

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 from its empty body.
    ''' </summary>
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

    ''' <summary>
    ''' Empty: nothing is copied to or from dataEntryObjectPassedIn; clone is this class's own copy
    ''' method.
    ''' </summary>
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    ''' <summary>
    ''' Returns Nothing, as no value is assigned.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class

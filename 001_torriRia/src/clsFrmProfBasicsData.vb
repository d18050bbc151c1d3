' Holds the settings for a profile plot's basic layout as public fields, with each field named
' after the dialog control it mirrors. Combo box and check box values are kept as strings, and
' measurements are kept as Doubles. setcombos and metricdefaults fill in default values that
' depend on whether zdat.myDefaults.mUnits is "Metric". The four clsPlotGridSpec objects hold
' separate settings for the horizontal and vertical grids, each with a major and a secondary spec.
' Option Compare Text makes each comparison against "Metric" case-insensitive, so "metric" also
' selects the metric values.
Option Compare Text

Public Class clsFrmProfBasicsData

    ''' <summary>
    ''' String fields stay Nothing until a default routine assigns them, and neither routine in this
    ''' class assigns many of them. Numeric fields start at zero, apart from the two cranking
    ''' distances that the constructor sets.
    ''' </summary>
    Public cboTitleBlock As String
    Public txtDBottomMargin As Double
    Public txtDColumnSpacing As Double
    Public txtDLeftMargin As Double
    Public txtDRightMargin As Double
    Public txtDRowClearance As Double
    Public txtDTopMargin As Double
    Public txtIDrawingID As Integer
    Public txtIHorScale As Integer
    Public txtIVerticalScale As Integer
    Public cboDatumDecimalPlaces As String
    Public cboDatumJustify As String
    Public cboDatumPosition As String
    Public cboDatumTextLayer As String
    Public cboDatumTextStyle As String
    Public chkDatumRemoveTrailingDecimal As String
    Public chkDatumRemoveTrailingZero As String
    Public chkUseFixedDatum As String
    Public txtDDatumMinimumClearance As Double
    Public txtDDatumRounding As Double
    Public txtDDatumTextHeight As Double
    Public txtDFixedDatumLevel As Double
    Public txtSDatumPrefix As String
    Public txtSDatumSuffix As String
    Public txtDDefaultBandHeight As Double
    Public cboBasicLineWorkLayer As String
    Public txtDDatumToLengthGap As Double
    Public txtDDefaultHeight As Double
    Public txtDDefaultWidth As Double
    Public txtDFinalGap As Double
    Public txtDLengthGradeGap As Double
    Public cboSingleRows As String
    Public chkSingleLayout As String
    Public cboTitleBlockLayer As String
    Public txtDTextAboveBelowOffset As Double
    Public txtDTextStartEndOffset As Double
    Public txtDDatumToGrade As Double
    Public txtDGradeToLength As Double
    Public txtdLeftText As Double
    Public txtdrighttext As Double
    Public txtdleftlines As Double
    Public txtdrightlines As Double
    Public cboOffsetTextLocation As String
    Public cboHorScale As String
    Public cboVertScale As String
    Public chkSymmetricWidth As String
    Public txtdsymmetricwidth As Double
    Public txtDCrankingDistance1 As Double
    Public txtdCrankingDistance2 As Double
    Public cboHeadingLayer As String
    Public cboHeadingTextStyle As String
    Public txtdHeadingHeight As Double
    Public cboFiguresLayer As String
    Public cboFiguresStyle As String
    Public txtdFiguresHeight As Double
    Public cboFiguresDecimal As String
    Public cboPlotLineLayerDefault As String
    Public cboTextJustification As String
    Public txtdXOffset As Double
    Public txtdYOffset As Double
    Public chkFixedRowSpacing As String
    Public chkExplodeTitle As String
    Public chkEnableGrid As String
    Public chkOmitBands As String
    Public chkOffsetsAbsolute As String
    Public txtdGapToGrid As Double
    ''' <summary>
    ''' This is the only string field given a value at declaration, so it reads as empty rather than
    ''' Nothing before any defaults are applied.
    ''' </summary>
    Public cboHorizontalGridLocation As String = ""

    Public gridHM As New clsPlotGridSpec
    Public gridHS As New clsPlotGridSpec
    Public gridVM As New clsPlotGridSpec
    Public gridVS As New clsPlotGridSpec

    Public gridpad As New clsPlotGridPadAndClip
    Public plotType As plotEngineType

    ''' <summary>
    ''' Only combo-style strings and the four grid specs get defaults here; margins, scales and
    ''' other numeric fields are left unchanged.
    ''' </summary>
    Sub setcombos()

        cboTitleBlock = ""
        cboDatumDecimalPlaces = "3"
        cboDatumJustify = "Left"
        cboDatumPosition = "Lowest Value"
        cboDatumTextLayer = "0"
        cboDatumTextStyle = "Standard"
        cboBasicLineWorkLayer = "0"
        cboSingleRows = "0"
        chkSingleLayout = "0"
        cboTitleBlockLayer = "0"
        cboOffsetTextLocation = "Bottom"

        ' gh is pointed at each grid spec in turn so the same block of assignments can be repeated
        ' for gridHM, gridHS, gridVM and gridVS.
        Dim gh As clsPlotGridSpec = gridHM
        gh.cboTextRotate = "0"
        gh.cboDecimals = "0"
        gh.cboTickLayer = "0"
        gh.cboGridLineLayer = "0"
        gh.cboTextLayer = "0"
        gh.cboTextStyle = "Standard"
        ' In metric units the major horizontal grid gets 2.5 text, a tick of 2 and an interval of
        ' 2. Its labels are moved 2 in y and -0.05 in x.
        If zdat.myDefaults.mUnits = "Metric" Then
            gh.txtdTextSize = 2.5
            gh.txtdtextyoffset = 2
            gh.txtdtextxoffset = -0.05
            gh.txtdTick = 2
            gh.txtdInterval = 2
        Else
            gh.txtdTextSize = 0.1
            gh.txtdtextyoffset = 0.11
            gh.txtdtextxoffset = -0.005
            gh.txtdTick = 0.1
            gh.txtdInterval = 5
        End If

        ' The secondary horizontal grid uses smaller values than the major one: metric text 1.5
        ' against 2.5, and tick and interval 1 against 2.
        gh = gridHS
        gh.cboTextRotate = "0"
        gh.cboDecimals = "0"
        gh.cboTickLayer = "0"
        gh.cboGridLineLayer = "0"
        gh.cboTextLayer = "0"
        gh.cboTextStyle = "Standard"
        If zdat.myDefaults.mUnits = "Metric" Then
            gh.txtdTextSize = 1.5
            gh.txtdtextyoffset = 1
            gh.txtdtextxoffset = -0.05
            gh.txtdTick = 1
            gh.txtdInterval = 1
        Else
            gh.txtdTextSize = 0.04
            gh.txtdtextyoffset = 0.06
            gh.txtdtextxoffset = -0.005
            gh.txtdTick = 0.05
            gh.txtdInterval = 1
        End If

        gh = gridVM
        gh.cboTextRotate = "0"
        gh.cboDecimals = "0"
        gh.cboTickLayer = "0"
        gh.cboGridLineLayer = "0"
        gh.cboTextLayer = "0"
        gh.cboTextStyle = "Standard"
        ' Vertical grids move their labels along x instead of y, so txtdtextyoffset is 0. Metric
        ' labels on the major grid sit 2 to the side.
        If zdat.myDefaults.mUnits = "Metric" Then
            gh.txtdTextSize = 2.5
            gh.txtdtextyoffset = 0
            gh.txtdtextxoffset = 2
            gh.txtdTick = 2
            gh.txtdInterval = 2
        Else
            gh.txtdTextSize = 0.1
            gh.txtdtextyoffset = 0
            gh.txtdtextxoffset = 0.1
            gh.txtdTick = 0.1
            gh.txtdInterval = 5
        End If

        gh = gridVS
        gh.cboTextRotate = "0"
        gh.cboDecimals = "0"
        gh.cboTickLayer = "0"
        gh.cboGridLineLayer = "0"
        gh.cboTextLayer = "0"
        gh.cboTextStyle = "Standard"
        If zdat.myDefaults.mUnits = "Metric" Then
            gh.txtdTextSize = 1.5
            gh.txtdtextyoffset = 0
            gh.txtdtextxoffset = 1
            gh.txtdTick = 1
            gh.txtdInterval = 1
        Else
            gh.txtdTextSize = 0.08
            gh.txtdtextyoffset = 0
            gh.txtdtextxoffset = 0.08
            gh.txtdTick = 0.05
            gh.txtdInterval = 1
        End If


    End Sub
    ''' <summary>
    ''' This sets the left and right offsets, the datum clearance and the datum text height for the
    ''' current units. The datum combo strings it sets match those in setcombos, so calling both
    ''' routines in either order gives the same datum values.
    ''' </summary>
    Sub metricdefaults()
        If zdat.myDefaults.mUnits = "Metric" Then
            ' Left offsets are negative and right offsets are positive, for example -15 and 15 in
            ' metric units. Imperial units use -30 and 30.
            txtdleftlines = -15
            txtdLeftText = -15
            txtdrighttext = 15
            txtdrightlines = 15
            txtDDatumMinimumClearance = 10
            cboDatumDecimalPlaces = "3"
            cboDatumJustify = "Left"
            cboDatumPosition = "Lowest Value"
            cboDatumTextLayer = "0"
            cboDatumTextStyle = "Standard"
            txtDDatumTextHeight = 2.5
            cboBasicLineWorkLayer = "0"
        Else
            txtdleftlines = -30
            txtdLeftText = -30
            txtdrighttext = 30
            txtdrightlines = 30
            txtDDatumMinimumClearance = 0.4
            cboDatumDecimalPlaces = "3"
            cboDatumJustify = "Left"
            cboDatumPosition = "Lowest Value"
            cboDatumTextLayer = "0"
            cboDatumTextStyle = "Standard"
            txtDDatumTextHeight = 0.1
            cboBasicLineWorkLayer = "0"
        End If

    End Sub
    ''' <summary>
    ''' Each cranking distance comes from zdat.myU.Value, given the pair 5 and 0.2 for the first
    ''' distance and 10 and 0.4 for the second.
    ''' </summary>
    Public Sub New()
        txtDCrankingDistance1 = zdat.myU.Value(5, 0.2)
        txtdCrankingDistance2 = zdat.myU.Value(10, 0.4)
    End Sub
End Class

Option Explicit On

'Change form code to write out and read in data
'
''' <summary>
''' Check box values are held as the text "0" or "1". Only chkActive starts as "1".
''' </summary>
Public Class clsfrmXsectplotOtherSUrface20Data

    Public chkUseAllOffsets As String = "0"
    Public chkShowXFalls As String = "0"
    Public chkTrimInternalDuplicates As String = "0"
    Public chkTrimOutsides As String = "0"
    Public cboSurfaceName As String = ""
    Public chkActive As String = "1"
    Public chkPlotFigures As String = "0"
    Public chkMasking As String = "0"

    ''' <summary>
    ''' The left width defaults to -10000 and the right to 10000, so left of centre is negative.
    ''' </summary>
    Public txtDLeftWidth As Double = -10000
    Public txtDRightWidth As Double = 10000

    Public optShowAllLevels As Integer = 1
    'Each label is styled
    'Straight levels will be lines
    'vertical codes will be labels with or without a leader

    Public cboLineLayer As String = "0"
    Public cboTextLayer As String = "0"
    Public cboTextStyle As String = "Standard"
    Public txtDTextHeight As Double = 2
    Public txtSTextPrefix As String = ""
    Public cboDecimals As String = "3"
    Public txtSTextSuffix As String = ""
    Public txtDRowHeight As Double = 0#

    Public txtSHeadingLine1 As String = "Heading"
    Public txtSHeadingLine2 As String = ""
    Public cboHeadingLayer As String = "0"
    Public cboHeadingStyle As String = "Standard"
    Public txtDHeadingHeight As Double = 2

    Public txtIDrawingID As Integer

    ''' <summary>
    ''' Fields below have no initial value: strings start as Nothing and numbers as 0.
    ''' </summary>
    Public cboXFALLLayer As String
    Public cboXFallTextStyle As String
    Public txtdXFallHeight As Double

    Public chkApplyLabelStyle As String

    Public cboLabelStyle As String
    Public cboLeftMostStyle As String
    Public cboLineOnlyStyle As String

    Public chkGradeBreak As String
    Public chkChordOffset As String
    Public chkMinDist As String
    Public chkHeightDifference As String

    Public txtdGradeBreak As Double
    Public txtdChordOffset As Double
    Public txtdMinimumDistance As Double
    Public txtdHeightDifference As Double
    Public cboProcessing As String
    Public cboCrankSettings As String
    ''' <summary>
    ''' Held as a String even though other txtd fields are Double.
    ''' </summary>
    Public txtdcrankdistance As String
    Public txtdTextDistFromCrank As Double
    Public cboAddToGroup As String
    Public optoffsetstouse As Integer

    Public chkInterpolateLevels As String
    ''' <summary>
    ''' Starts as an empty list, never Nothing.
    ''' </summary>
    Public masking As New List(Of String)

End Class

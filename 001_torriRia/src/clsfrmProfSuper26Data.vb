''' <summary>
''' Holds, as public fields, the settings for laying out profile text and headings: layers, styles,
''' heights, decimal count, prefix and suffix, left and right text placement, and two lists of level
''' entries; most fields start with defaults such as layer "0", style "Standard" and height 3.5.
''' </summary>
Public Class clsfrmProfSuper26Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String = "0"
    Public cboTextStyle As String = "Standard"
    Public txtDTextHeight As Double = 3.5
    Public txtSTextPrefix As String = ""
    Public cboDecimals As String = "3"
    ''' <summary>
    ''' Has no initial value, so unlike the prefix it starts as Nothing until assigned.
    ''' </summary>
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double = 0
    Public cboHeadingLayer As String = "0"
    Public cboHeadingStyle As String = "Standard"
    Public txtDHeadingHeight As Double = 3.5
    Public cboLineLayer As String = "0"
    Public cboTextLayerDefault As String = "0"
    Public cboTextStyleDefault As String = "Standard"
    Public txtDDefaultTextHeight As String = 2.5
    Public cboLeftLineLayer As String = "0"
    Public cboRightLineLayer As String = "0"
    Public cboTextArrangementLeft As String = "Above"
    Public cboTextArrangementRight As String = "Below"
    ''' <summary>
    ''' Both lists are created with each instance, so they start empty rather than Nothing.
    ''' </summary>
    Public chainageText As New List(Of clsFrmProfLevelsVC0)
    Public supertext As New List(Of clsFrmProfLevelsVC0)
End Class

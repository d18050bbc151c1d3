''' <summary>
''' Plain field holder. Fields prefixed txtD are declared Double and txtI Integer, and every other
''' field is String.
''' </summary>
Public Class clsfrmProfChainagesData
    Public cboDecimals As String
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDHeadingHeight As Double
    Public txtDRowHeight As Double

    Public txtDTextHeight As Double

    Public txtIDrawingID As Integer
    Public txtSHeadingLine1 As String
    Public txtSHeadingLine2 As String

    Public txtSTextPrefix As String
    Public txtSTextSuffix As String
    Public cboAddToGroup As String
    Public txtdcrankdistance As Double
    Public txtdTextDistFromCrank As Double


End Class

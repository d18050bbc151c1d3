''' <summary>
''' Holds heading texts, a drawing ID, text and heading layer, style and height, prefix, suffix,
''' decimals and row height as bare public fields with no logic; unset strings stay Nothing and
''' numbers stay zero.
''' </summary>
Public Class clsraw57Data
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

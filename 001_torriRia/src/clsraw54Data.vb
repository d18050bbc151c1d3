''' <summary>
''' Public fields for one plotting item: two heading lines, drawing ID, text and heading layers,
''' styles and heights, prefix, suffix, decimals and row height.
''' </summary>
Public Class clsraw54Data
    Public txtsHeading1, txtsHeading2 As String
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

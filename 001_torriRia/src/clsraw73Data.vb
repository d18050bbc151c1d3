''' <summary>
''' Public fields for one band's settings: two heading lines and a drawing ID, value text layer,
''' style, height, prefix, decimals, suffix and row height, and heading layer, style and height.
''' </summary>
Public Class clsraw73Data
    'Heading Block Settings
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer

    'Text settings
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

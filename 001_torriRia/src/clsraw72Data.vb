''' <summary>
''' Holds the same heading, text layer, style, height, prefix, suffix, decimals, row height and
''' drawing ID fields as the Option 71 row, with no defaults or behaviour.
''' </summary>
Public Class clsraw72Data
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

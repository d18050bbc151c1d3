''' <summary>
''' Holds one plotting option's heading, text-label and row-height settings as plain public fields,
''' with the same field names the Option 54 class reads from its data.
''' </summary>
Public Class clsraw55Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double ' store option specific row heights
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double
End Class

''' <summary>
''' Plain field container with no behaviour, holding heading lines, text and heading formatting, a
''' row height and a drawing ID for one plot option.
''' </summary>
Public Class clsraw60Data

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
    '
    ' Heading layer
    '

    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double

End Class

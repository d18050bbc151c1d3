''' <summary>
''' Plain field holder for a band row's settings: heading lines, drawing ID, label text formatting,
''' row height, and heading layer, style and height.
''' </summary>
Public Class clsraw74Data
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    'drawing id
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

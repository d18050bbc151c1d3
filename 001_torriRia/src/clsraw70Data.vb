''' <summary>
''' Holds thirteen public settings fields for headings, text and heading layers and styles, heights,
''' prefix, suffix, decimals and drawing ID; the empty constructor leaves the strings Nothing and
''' the numbers zero.
''' </summary>
Public Class clsraw70Data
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

    Public Sub New()
    End Sub
End Class

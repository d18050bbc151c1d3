''' <summary>
''' Holds a band's heading lines, drawing ID, text and heading layers, styles and heights, decimals,
''' prefix, suffix and row height, with no logic.
''' </summary>
Public Class clsraw66Data
   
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

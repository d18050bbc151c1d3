''' <summary>
''' Holds plain public settings fields for a chainage-selection band: two headings, drawing ID, text
''' layer, style, height, prefix, decimals and suffix, row height, and heading layer, style and
''' height.
''' </summary>
Public Class clsfrmProfilePlotChainageSelectionData
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer

    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String ' not yet used
    Public txtSTextSuffix As String

    Public txtDRowHeight As Double

    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double
End Class

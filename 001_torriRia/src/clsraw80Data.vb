''' <summary>
''' Holds one band's editable settings as public fields: headings, drawing ID, text layer, style,
''' height, prefix, decimals, suffix, row height and heading layer, style and height.
''' </summary>
Public Class clsraw80Data
#Region "class variables"


    Sub New()

    End Sub
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer

    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double


    'options for text
    Public txtSTextPrefix As String
    Public cboDecimals As String

    Public txtSTextSuffix As String

    Public txtDRowHeight As Double

    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double


#End Region


End Class

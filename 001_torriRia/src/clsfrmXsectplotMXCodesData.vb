''' <summary>
''' Holds text, heading and plotting settings as public fields with starting values, such as layer
''' "0", style "Standard" and height 2, and has no methods or validation of its own.
''' </summary>
Public Class clsfrmXsectplotMXCodesData
    Public cboTextLayer As String = "0"
    Public cboTextStyle As String = "Standard"
    Public txtDTextHeight As Double = 2
    Public txtSTextPrefix As String = ""
    Public txtSTextSuffix As String = ""
    Public txtDRowHeight As Double = 0
    Public txtSHeadingLine1 As String = "Heading"
    Public txtSHeadingLine2 As String = ""
    Public cboHeadingLayer As String = "0"
    Public cboHeadingStyle As String = "Standard"
    Public txtDHeadingHeight As Double = 2
    ''' <summary>
    ''' These fields have no initializer, so the numeric ones start at 0 and the String and Object
    ''' ones at Nothing.
    ''' </summary>
    Public txtIDrawingID As Integer
    Public chkApplyLabelStyle As Object
    Public optoffsetstouse As Integer
    Public cboCrankSettings As String
    Public chkInterpolateLevels As String
    Public txtdCrankDistance As Double
    Public txtscodebandidentifier As String
End Class

''' <summary>
''' Holds the values of a cross-section width plot form as public fields. Left lines, right lines,
''' left text and right text each get an option value, an alignment name and a batter offset. The
''' class also keeps alignment numbers, a drawing ID and minimum values for lines and text. The
''' empty constructor leaves numbers at zero and strings at Nothing.
''' </summary>
Public Class clsFrmXsectPlotWidths2Data
    Public optLeftLine As Integer
    Public cboLeftALignment As String
    Public txtDLeftBatterOffset As Double

    Public optRightLine As Integer
    Public cboRightAlignment As String
    Public txtDRightBatterOffset As Double

    Public optLeftText As Integer
    Public cboTextLeftAlignment As String
    Public txtDLeftTextBatterOffset As Double

    Public optRightText As Integer
    Public cboTextRightALignment As String
    Public txtDRightTextBatterOffset As Double

    Public mainAlignmentNo As Integer
    Public leftAlignmentNo As Integer
    Public rightALignmentNo As Integer

    Public leftTEXTAlignmentNo As Integer
    Public rightTEXTALignmentNo As Integer
    Public txtIDrawingID As Integer

    Public txtdminleftlines As Double
    Public txtdMinRightLines As Double

    Public txtdminlefttext As Double
    Public txtdminrighttext As Double


    Public Sub New()

    End Sub
End Class

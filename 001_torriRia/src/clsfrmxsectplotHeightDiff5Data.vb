''' <summary>
''' Plain field holder with an empty constructor, so every field starts at its type's default:
''' Nothing for the strings and the untyped chkApplyLabelStyle, and zero for the numbers. The fields
''' cover two surface selections, text and heading styling, offset flags, band height, crank
''' settings and units, with check-box states held as strings.
''' </summary>
Public Class clsfrmxsectplotHeightDiff5Data
Public Sub New()
 
End Sub
Public cboSurface1 As String
Public cboSurface2 As String
Public txtDHeight As Double
Public cboTextFont As String
Public cboTextLayer As String
'control
Public chkOffsetsFirstSurface As String
Public chkOffsets2NDSurface As String
Public chkDesignOffsets As String
Public chkAbsoluteVALUE As String
Public txtHeading1 As String
Public txtDHeadingTextHeight As Double
Public cboHeadingTextFont As String
Public cboHeadingTextLayer As String
Public optLeaders As Integer
Public cboDecimals As String
Public chkUseAllOffsets As String
'format
Public txtIDrawingID As Integer
Public txtHeading2 As String
Public txtDBandHeight As Double
Public chkApplyLabelStyle
Public optoffsetstouse As Integer
Public cboCrankSettings As String
Public chkInterpolateLevels As String
Public txtdCrankDistance As Double
Public cboUnits As String

End Class

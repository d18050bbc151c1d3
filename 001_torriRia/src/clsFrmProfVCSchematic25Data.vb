''' <summary>
''' Holds the default text, heading and line settings (layers, styles, heights, decimals, prefix and
''' suffix, row height) and the tangent and curve stacking modes, plus two lists of
''' clsFrmProfLevelsVC0 items. Every field is public, and most start with a preset value.
''' </summary>
Public Class clsFrmProfVCSchematic25Data
  Public txtsHeading1 As String
  Public txtsHeading2 As String
  Public txtIDrawingID As Integer
  Public cboTextLayer As String = "0"
  Public cboTextStyle As String = "Standard"
  Public txtDTextHeight As Double = 3.5
  Public txtSTextPrefix As String = ""
  Public cboDecimals As String = "3"
  Public txtSTextSuffix As String
  Public txtDRowHeight As Double = 0.0#
  Public cboHeadingLayer As String = "0"
  Public cboHeadingStyle As String = "Standard"
  Public txtDHeadingHeight As Double = 3.5
  Public cboLineLayer As String = "0"
  Public cboTextLayerDefault As String = "0"
  Public cboTextStyleDefault As String = "Standard"
  Public txtDDefaultTextHeight As String = 2.5
  Public cboTextStackTangent As String = "Central Above"
  Public cboTextSTackCurve As String = "Stack Central"
  Public tangenttext As New List(Of clsFrmProfLevelsVC0)
  Public curvetext As New List(Of clsFrmProfLevelsVC0)

End Class

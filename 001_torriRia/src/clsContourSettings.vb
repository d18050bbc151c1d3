''' <summary>
''' Plain holder with no initialisation. Numbers start at 0 and the font at Nothing.
''' </summary>
Public Class clsContourSettings
    Public txtLabelHeight As Double ' the label character height
    Public txtLabelScale As Double    ' the scale to draw labels at
    Public cboLabelFont As String ' the font for the labels
    Public txtLabelSpacing As Double  ' the label spacing
    Public txtMajorInt As Double    ' the major interval

End Class

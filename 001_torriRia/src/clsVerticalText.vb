''' <summary>
''' Holds text sizing values as public fields: pixel height and clearances, their scaled
''' counterparts, total height and unscaled width, with no logic of its own.
''' </summary>
Public Class clsVerticalText

    Public textHeightPixels As Double

    Public textClearanceBelow As Double

    Public textClearanceAbove As Double

    Public testText As String

    Public textheightScaled As Double

    Public textClearanceBelowScaled As Double

    Public textClearanceAboveScaled As Double

    Public textTotalHeight As Double

    Public textWidthUnscaled As Double

    Public Sub New()
    End Sub


End Class

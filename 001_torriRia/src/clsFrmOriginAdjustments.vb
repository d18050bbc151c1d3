''' <summary>
''' Holds two pairs of x/y offsets, one for a page and one for a corner.
''' </summary>
Public Class clsFrmOriginAdjustments
    Public xPageOffset As Double
    Public yPageOffset As Double
    Public xCornerOffset As Double
    Public yCornerOffset As Double

End Class

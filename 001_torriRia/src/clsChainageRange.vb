''' <summary>
''' Pair of chainages marking the start and end of a range.
''' </summary>
Public Class clsChainageRange
    Public startChainage As Double
    Public endChainage As Double

End Class

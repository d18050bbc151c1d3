''' <summary>
''' Pairs a chainage value with a text string.
''' </summary>
Public Class clsChainageAndString
    Public chainage As Double
    Public chStr As String
End Class

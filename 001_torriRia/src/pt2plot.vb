''' <summary>
''' key formats x plus 1000000 with fPbFormat, width 10, 3 decimals.
''' </summary>
Public Class pt2plot
    Public x, y As Double

    Public Overloads Function key() As String
        Return myUtility.fPbFormat(1000000 + x, 10, 3)
    End Function


End Class

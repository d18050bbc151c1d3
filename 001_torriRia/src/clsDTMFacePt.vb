''' <summary>
''' Holds a numbered 3D point; makeKey rounds x and y to 4 decimals and joins them with "=", so
''' 1.234567 and 2 give "1.2346=2". The key ignores z, so points at the same plan position share a
''' key.
''' </summary>
Public Class clsDTMFacePt
    Public number As Integer
    Public x As Double
    Public y As Double
    Public z As Double

    Public Function makeKey() As String
        Return System.Math.Round(Me.x, 4).ToString & "=" & System.Math.Round(Me.y, 4).ToString
    End Function
End Class

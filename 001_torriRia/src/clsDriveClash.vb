''' <summary>
''' Plain record of an x, y position, a chainage and an integer nearIP.
''' </summary>
Public Class clsDriveClash
    Public x, y, chainage As Double
    Public nearIP As Integer
End Class

''' <summary>
''' Plain pairing of one chainage with its level value.
''' </summary>
Public Class clsChLevel
    Public chainage As Double
    Public level As Double
End Class

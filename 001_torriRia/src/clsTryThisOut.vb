''' <summary>
''' Holds a single string field and has no behaviour.
''' </summary>
Public Class clsTryThisOut
    Public tryThis As String
End Class

''' <summary>
''' Two plain data records: a road code point with chainage, offset and level, and three network
''' index numbers.
''' </summary>
Public Class roadCodeAndOffset
    Public chainage As Double
    Public code As String
    Public offset As Double
    Public level As Double
End Class

Public Class clsOldNetworkFudge
    Public dspitNum As Integer
    Public uspitnum As Integer
    Public pipeNum As Integer


End Class

''' <summary>
''' Pairs a string key and its data with the name and ID of their source.
''' </summary>
Public Class clsKeyAndData
    Public key As String
    Public data As String
    Public sourceName As String
    Public sourceID As String
End Class

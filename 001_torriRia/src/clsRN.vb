''' <summary>
''' A plain holder that pairs a road's name and GUID with its alignment's name and GUID.
''' </summary>
Public Class clsRN
    ' class stores the roadname and corresponding alignment name for a particular road
    Public roadName As String
    Public roadGUID As String
    Public alignmentName As String
    Public alignmentGUID As String
End Class

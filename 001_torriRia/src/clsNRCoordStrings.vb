''' <summary>
''' A road's coordinate strings for the 3-D road viewer: each string is the points with one
''' template label across all sections (clsCoordsList0); clsCoordsList1 holds them all.
''' clsNRLPandLabel is the viewer path drawn for one string and its label.
''' </summary>
Public Class clsCoordsList0
    Public label As String
    Public pts As New List(Of clsNRPoint0)
End Class

Public Class clsCoordsList1
    Public list As New List(Of clsCoordsList0)
End Class

Public Class clsNRLPandLabel
    Public LP As clsMyLinearPath
    Public label As String
End Class

''' <summary>
''' One road entry for intersection lists, whose roadname and description are filled by
''' returnRoadNameList.
''' </summary>
Public Class clsRoadNameForInter
    Public roadname As String
    Public description As String
    Public alignmentNo As Integer
End Class

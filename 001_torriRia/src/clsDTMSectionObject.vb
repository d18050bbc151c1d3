''' <summary>
''' Cut points (x, y, z, triangle and side), gathered into one list per section object.
''' </summary>
Public Class clsDTMSect0
    Public x, y, z As Double
    Public triNum, sideNum As Integer
End Class
Public Class clsDTMSectionObject1
    Public cutpt As New List(Of clsDTMSect0)
End Class

''' <summary>
''' Lists the side numbers belonging to one point number; marked Serializable.
''' </summary>
<Serializable()>
Public Class clsTriangleSidesFromPoint
    Public sideList As New List(Of Integer)
    Public pointNumber As Integer
End Class

''' <summary>
''' Holds the list of roads, each a keyed group collection.
''' </summary>
Public Class clsSubgrade5
    Public allroads As New List(Of clsSubgrade4)

End Class

''' <summary>
''' Holds a public list of clsDTMBoundary0 polygons as one collection.
''' </summary>
Public Class clsDTMBOundary1

    Public boundaryCollection As New List(Of clsDTMBoundary0)

End Class

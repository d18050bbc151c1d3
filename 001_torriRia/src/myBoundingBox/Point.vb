' Holds a three-dimensional point as an x, y, z array of Singles.
Namespace myBoundingBox
    Public Class Point

        Friend coordinates As Single()
        Private Const DIMENSIONS As Integer = 3
        ' x, y, z

        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal z As Single)
            ' VB array bounds are upper indices, so DIMENSIONS minus one gives slots 0 to 2.
            coordinates = New Single((Point.DIMENSIONS) - 1) {}
            coordinates(0) = x
            coordinates(1) = y
            coordinates(2) = z
        End Sub
    End Class
End Namespace

Imports Xunit
Imports brivaRix

Public Class BrivaRixTests

    <Fact>
    Public Sub Ardsubs101_FindsTheCrossingOfTwoLines()
        Dim items(2) As IGeometricObject
        items(1) = New clsLine(New clsPointXY(0, 0), New clsPointXY(10, 10))
        items(2) = New clsLine(New clsPointXY(0, 10), New clsPointXY(10, 0))
        Dim found() As clsIntersection = Nothing
        Dim n As Long
        Dim dataError As Boolean
        ardsubs101(items, found, False, False, n, dataError)
        Assert.False(dataError)
        Assert.Equal(1L, n)
        Assert.Equal(5.0, found(1).X, 9)
        Assert.Equal(5.0, found(1).Y, 9)
    End Sub

End Class

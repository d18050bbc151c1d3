''' <summary>
''' Stores a profile of chain/level points and scores it against measured data. objective sums, over
''' 1-based arrays, the absolute difference between each measured level and findy at that chain.
''' passInXY likewise skips index 0 of its arrays.
''' </summary>
Public Class clsVCAnneal0
    Public chain As Double
    Public level As Double
End Class
Public Class clsVCAnneal1
    Public pts As List(Of clsVCAnneal0)

    Public Sub passInXY(ByVal x As Double(), ByVal y As Double())
        pts = New List(Of clsVCAnneal0)
        Dim pt As clsVCAnneal0
        For i = 1 To UBound(x)
            pt = New clsVCAnneal0
            pt.chain = x(i)
            pt.level = y(i)
            pts.Add(pt)
        Next
    End Sub
    Public Function objective(ByVal x As Double(), ByVal y As Double()) As Double
        Dim val As Double
        Dim newy As Double

        val = 0
        For i = 1 To UBound(x)
            newy = findy(x(i))
            val = val + Math.Abs(newy - y(i))
        Next
        Return val
    End Function
    Function findy(ByVal x As Double)
        For i = 0 To pts.Count - 2
            If x >= pts(i).chain And x <= pts(i + 1).chain Then

            End If
        Next

    End Function
End Class

''' <summary>
''' Holds a 3D point and its bearing, and orders points so that sorting puts larger bearings first.
''' </summary>
Public Class clsXyzPointBear
    Implements IComparable

    Public x, y, z, bearing As Double
    ''' <summary>
    ''' Sorts by bearing, largest first. Equal bearings return 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' A Nothing argument sorts after every point.
        If obj Is Nothing Then Return -1
        Dim otherPoint As clsXyzPointBear = CType(obj, clsXyzPointBear)
        ' For example, a bearing of 90 compared with 45 returns -1, so 90 comes first.
        If bearing > otherPoint.bearing Then
            Return -1
        ElseIf bearing = otherPoint.bearing Then
            Return 0
        Else
            Return 1
        End If
    End Function
End Class

''' <summary>
''' Classifies a grid-line position as major, minor or ordinary by testing whether it lies within
''' 0.0001 of a multiple of the major interval, then of the minor interval, and orders instances by
''' position so lists of them can be sorted.
''' </summary>
Public Class clsGridLType
    Implements IComparable

    Public value As Double
    Public gType As gridLines

    ''' <summary>
    ''' Equal values return 0, and Nothing compares as greater than this
    ''' instance.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

        If obj Is Nothing Then Return -1
        Dim otherGrid As clsGridLType = CType(obj, clsGridLType)
        If Me.value < otherGrid.value Then Return -1
        If Me.value = otherGrid.value Then Return 0
        Return 1
    End Function
    Public Function ismajor(ByVal value As Double, ByVal majorinterval As Double) As Boolean
        ' Rounds to the nearest multiple of the interval; for value 25 and interval 10 that is 20
        ' (Math.Round halves to even), 5 away, so not major.
        Dim nextMajor As Double = Math.Round(value / majorinterval) * majorinterval
        If Math.Abs(nextMajor - value) < 0.0001 Then ismajor = True : Exit Function
        Return False
    End Function
    Public Sub setMajorMinor(ByVal aval As Double, ByVal majorInt As Double, ByVal minorInt As Double)
        value = aval
        If majorInt > 0.0001 Then
            If ismajor(value, majorInt) Then gType = gridLines.major1 : Exit Sub
        End If
        If minorInt > 0.0001 Then
            If ismajor(value, minorInt) Then gType = gridLines.minor2 : Exit Sub
        End If
        gType = gridLines.anyOldValue3
    End Sub
End Class

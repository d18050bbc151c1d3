''' <summary>
''' Chainage tagged with a curve id and type. CompareTo orders by chainage alone, so a list of these
''' sorts ascending by chainage. Comparing against another type makes the CType cast throw.
''' </summary>
Public Class clsChainKeeptype
    Implements IComparable
    Public chainage As Double
    Public curveID As Integer
    Public curveType As plottingCurveType
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

        Dim other As clsChainKeeptype = CType(obj, clsChainKeeptype)
        If chainage < other.chainage Then
            Return -1
        ElseIf chainage = other.chainage Then
            Return 0
        Else
            Return 1
        End If
    End Function
End Class

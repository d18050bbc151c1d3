''' <summary>
''' Holds a 3D point with its chainage and alignment number. CompareTo orders instances by chainage
''' alone, so sorting a list puts points in chainage order whatever their alignment. Comparing with
''' an object of another type fails in CType.
''' </summary>
Public Class clsIntersectionChainages
    Implements IComparable
    Public x As Double
    Public y As Double
    Public z As Double
    Public chainage As Double
    Public alignmentNum As Integer
    ''' <summary>
    ''' Orders by chainage alone. Equal chainages give 0, and Nothing sorts after
    ''' this.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1

        Dim otherdataPt As clsIntersectionChainages = CType(obj, clsIntersectionChainages)
        If Me.chainage < otherdataPt.chainage Then
            Return -1
        ElseIf Me.chainage > otherdataPt.chainage Then
            Return 1
        Else
            Return 0
        End If
    End Function

End Class

''' <summary>
''' Carries four public fields and implements IComparable so that collections of these items sort by
''' absValue alone, ignoring actualValue, stringItem and GUID.
''' </summary>
Public Class clsSortItemValueWIthName
    Implements IComparable

    Public actualValue As Double
    Public absValue As Double
    Public stringItem As String
    Public GUID As String

    ''' <summary>
    ''' Orders by absValue, smallest first. Equal values return 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' A Nothing argument places this item before it.
        If obj Is Nothing Then Return -1
        ' Throws InvalidCastException when obj is another type.
        Dim otherThing As clsSortItemValueWIthName = CType(obj, clsSortItemValueWIthName)
        If Me.absValue < otherThing.absValue Then
            Return -1
        ElseIf Me.absValue = otherThing.absValue Then
            Return 0
        Else
            ' Also reached when either absValue is NaN, because both comparisons above are then
            ' false.
            Return 1
        End If
    End Function

End Class

Public Class clsInterChAndName

    Public chainage As Double
    Public name As String


End Class


Public Class clsChAndName : Implements IComparable

    Public chain As Double
    Public name As String

    ''' <summary>
    ''' Sorts ascending by chain. Equal chains return 0. obj must be a clsChAndName.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim other As clsChAndName = obj
        If chain < other.chain Then
            Return -1    'me less than other so this comes first
        End If
        If chain = other.chain Then Return 0
        Return 1
    End Function

End Class

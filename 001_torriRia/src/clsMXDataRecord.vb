Public Class clsMXDataRecord
    Implements IComparable

    Public x As Double
    Public y As Double
    Public z As Double
    Public bearing As Double
    Public radius As Double
    Public chainage As Double
    Public grade As Double
    Public mFact As Double
    Public HCODE As String
    Public vCode As String
    Public hNum As String
    Public vNum As String

    ''' <summary>
    ''' Orders by chainage only. Equal chainages return 0.
    ''' An argument that is not a record throws on the cast.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            ' Nothing sorts after this record.
            Return -1
        Else
            Dim other As clsMXDataRecord = CType(obj, clsMXDataRecord)
            If chainage < other.chainage Then
                Return -1
            ElseIf chainage = other.chainage Then
                Return 0
            Else
                Return 1
            End If
        End If
    End Function
End Class

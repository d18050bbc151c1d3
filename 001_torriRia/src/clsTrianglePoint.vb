''' <summary>
''' Stores one vertex's coordinates with its triangle number, its position 1 to 3, its point number,
''' a neighbouring triangle, side, distance and an angle; lists of these points sort by that angle.
''' </summary>
Public Class clsTrianglePoint
    Implements IComparable


    Public x As Double

    Public y As Double

    Public z As Double
    Public triangleNumber As Integer
    Public pointNum1to3 As Integer
    Public pointNum As Integer

    Public othertriangleNum As Integer
    Public angle As Double

    Public side As Integer
    Public distance As Double
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sorts ascending by angle. Nothing sorts after any point. Equal angles return 0.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

        Dim other As clsTrianglePoint

        If (obj Is Nothing) Then Return -1
        other = CType(obj, clsTrianglePoint)
        If (angle < other.angle) Then
            Return -1
        ElseIf (angle = other.angle) Then
            Return 0
        Else
            Return 1
        End If

    End Function
    ''' <summary>
    ''' Comma-separated x, y and z with no padding, each formatted by Double.ToString under the
    ''' current culture.
    ''' </summary>
    Public Function makestring() As String
        Return x.ToString & "," & y.ToString & "," & z.ToString
    End Function


End Class

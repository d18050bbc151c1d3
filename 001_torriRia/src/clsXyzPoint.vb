' A 3D point with a triangle number that can be written to and read from comma-separated text, and
' compared by height alone so sorting orders points by z.
Option Compare Text
Public Class clsXyzPoint
    Implements IComparable

    Public x, y, z As Double
    Public triNum As Integer
    ''' <summary>
    ''' Copies into an existing target point rather than creating one, so the caller supplies a
    ''' non-Nothing instance.
    ''' </summary>
    Public Sub deepCopy(ByVal newPt As clsXyzPoint)
        newPt.x = x
        newPt.y = y
        newPt.z = z
        newPt.triNum = triNum
    End Sub
    Public Sub breakString(ByVal data As String)
        Dim myData() As String
        ' Val yields 0 for non-numeric parts, and fewer than three parts raises an index error.
        myData = Split(data, ",")
        x = Val(myData(0))
        y = Val(myData(1))
        z = Val(myData(2))
    End Sub
    Public Sub New()

    End Sub
    Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double)
        x = x1
        y = y1
        z = z1
    End Sub
    ''' <summary>
    ''' Ascending by z only. Equal heights return 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' A Nothing argument makes this point compare as smaller.
        If obj Is Nothing Then Return -1
        Dim otherPoint As clsXyzPoint = CType(obj, clsXyzPoint)
        If z < otherPoint.z Then
            Return -1
        ElseIf z = otherPoint.z Then
            Return 0
        Else
            Return 1
        End If
    End Function
    ''' <summary>
    ''' The output uses the invariant culture with a period decimal point, which Val in breakString
    ''' reads back in x, y, z order.
    ''' </summary>
    Public Function makestring() As String
        Dim txt As New System.Text.StringBuilder
        appendItem(txt, x.ToString("G17", System.Globalization.CultureInfo.InvariantCulture), ",")
        appendItem(txt, y.ToString("G17", System.Globalization.CultureInfo.InvariantCulture), ",")
        txt.Append(z.ToString("G17", System.Globalization.CultureInfo.InvariantCulture))
        Return txt.ToString
    End Function
End Class

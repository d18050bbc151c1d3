' Serializable 2D point that carries a boundary flag, a triangle number, pipe bearings and an
' offset alongside x and y. Points sort by x alone. makestring writes x and y at full G17
' precision through appendItem, and breakString reads them back from the first two '|'-separated
' fields.
Option Compare Text
Imports devDept.Geometry

<Serializable()>
Public Class clsXYPoint
    Implements IComparable

    Public x, y As Double
    Public BDYFlag As bdyPtTriangleEnum
    Public triangleNumber As Integer

    Public pipeBearingMain, pipeBearingOther As Double
    Public OFFSET As Double

    Public Sub setFromaPoint(apt As clsXYPoint)
        x = apt.x
        y = apt.y
    End Sub

    ''' <summary>
    ''' Copies only X and Y, so the Z of the point is dropped.
    ''' </summary>
    Public Sub setFromaPoint(apt As Point3D)
        x = apt.X
        y = apt.Y
    End Sub
    Public Sub New()

    End Sub
    Public Sub New(ByVal xx As Double, ByVal yy As Double)
        x = xx
        y = yy
    End Sub

    ''' <summary>
    ''' Orders by x only; an equal x gives 0. A Nothing argument gives -1, and
    ''' any other type fails the cast.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        If obj Is Nothing Then
            CompareTo = -1
        Else
            Dim other As clsXYPoint = CType(obj, clsXYPoint)
            If x < other.x Then
                CompareTo = -1
            ElseIf x = other.x Then
                CompareTo = 0
            Else
                CompareTo = 1
            End If
        End If
    End Function

    Public Function makestring() As String
        Dim sa As New Text.StringBuilder

        ' G17 keeps enough digits for a Double to round-trip exactly.
        Call modStandardRoutines.appendItem(sa, x.ToString("G17"))
        Call modStandardRoutines.appendItem(sa, y.ToString("G17"))
        makestring = sa.ToString

    End Function
    Public Sub breakString(ByVal data As String)

        Dim sa() As String
        ' If there are fewer than two fields, indexing sa(1) fails.
        sa = Split(data, "|")
        x = myUVal(sa(0))
        y = myUVal(sa(1))

    End Sub
    Public Function makeformatString() As String
        Dim sa As New Text.StringBuilder
        Call modStandardRoutines.appendItem(sa, Trim(myUtility.fPbFormat(x, 20, 3)))
        Call modStandardRoutines.appendItem(sa, " ")

        Call modStandardRoutines.appendItem(sa, Trim(myUtility.fPbFormat(y, 20, 3)))

        makeformatString = sa.ToString
    End Function
End Class

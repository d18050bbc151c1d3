''' <summary>
''' Two-dimensional point transforms kept in 1-based arrays, so row and column 0 are never read.
''' clsMatrixOLD rotates then translates a point in place. clsTranslate, clsScale and clsRotate each
''' build one 3x3 factor whose multiply writes a·b into the caller's array, and clsMatrix holds a
''' combined result and maps points through it.
''' </summary>
Public Class clsMatrixOLD

    ''' <summary>
    ''' Row-vector layout: rows 1 and 2 hold the rotation and row 3 the translation. It starts as
    ''' the identity with no offset.
    ''' </summary>
    Private matrix(3, 2) As Double
    Private _rotate As Double

    Public Property rotation As Double
        Get
            Return _rotate
        End Get
        Set(value As Double)
            ' Only the four rotation cells change, so a translation set earlier survives. Through
            ' multiplyBy, rotation π/2 sends (1, 0) to (0, -1).
            _rotate = value
            Dim c As Double = Math.Cos(value)
            Dim s As Double = Math.Sin(value)
            matrix(1, 1) = c
            matrix(1, 2) = -s
            matrix(2, 1) = s
            matrix(2, 2) = c
        End Set
    End Property

    Private _xTr As Double
    Public Property xTranslate As Double
        Get
            Return _xTr
        End Get
        Set(value As Double)
            _xTr = value
            matrix(3, 1) = value
        End Set
    End Property
    Private _yTr As Double
    Public Property yTranslate As Double
        Get
            Return _yTr
        End Get
        Set(value As Double)
            _yTr = value
            matrix(3, 2) = value
        End Set
    End Property

    ''' <summary>
    ''' Both results are computed before either argument is overwritten, because the new y needs the
    ''' old x.
    ''' </summary>
    Public Sub multiplyBy(ByRef x As Double, ByRef y As Double)
        Dim temp1 As Double = matrix(1, 1) * x + matrix(2, 1) * y + matrix(3, 1)
        Dim temp2 As Double = matrix(1, 2) * x + matrix(2, 2) * y + matrix(3, 2)
        x = temp1
        y = temp2
    End Sub

    Public Sub New()

        matrix(1, 1) = 1.0#
        matrix(2, 2) = 1.0#
    End Sub

End Class

Public Class clsTranslate

    Public a(,) As Double

    ''' <summary>
    ''' c is re-created, so any array passed in is replaced. The product is a·b, not b·a, and the
    ''' right-hand factor acts on a point first.
    ''' </summary>
    Public Sub multiply(b(,) As Double, ByRef c(,) As Double)
        'multiplies currently defined matrix (a) by matrix b
        ReDim c(3, 3)
        Dim temp As Double
        For i As Integer = 1 To 3
            For j As Integer = 1 To 3
                temp = 0
                For k As Integer = 1 To 3
                    temp = temp + a(i, k) * b(k, j)
                Next
                c(i, j) = temp
            Next
        Next
    End Sub

    ''' <summary>
    ''' Identity with -tx and -ty in the last column, so points are shifted back: with tx 10 and ty
    ''' 5, returnPt maps (12, 7) to (2, 2).
    ''' </summary>
    Public Sub New(tx As Double, ty As Double)
        ReDim a(3, 3)
        For i As Integer = 1 To 3
            a(i, i) = 1.0#
        Next
        a(1, 3) = -tx
        a(2, 3) = -ty
    End Sub

End Class
Public Class clsScale

    Public a(,) As Double

    Public Sub multiply(b(,) As Double, ByRef c(,) As Double)
        'multiplies currently defined matrix (a) by matrix b
        ReDim c(3, 3)
        Dim temp As Double
        For i As Integer = 1 To 3
            For j As Integer = 1 To 3
                temp = 0
                For k As Integer = 1 To 3
                    temp = temp + a(i, k) * b(k, j)
                Next
                c(i, j) = temp
            Next
        Next
    End Sub

    Public Sub New(sx As Double, sy As Double)
        ReDim a(3, 3)
        a(1, 1) = sx
        a(2, 2) = sy
        a(3, 3) = 1.0#
    End Sub

End Class
Public Class clsRotate

    Public a(,) As Double

    Public Sub multiply(b(,) As Double, ByRef c(,) As Double)
        'multiplies currently defined matrix (a) by matrix b
        ReDim c(3, 3)
        Dim temp As Double
        For i As Integer = 1 To 3
            For j As Integer = 1 To 3
                temp = 0
                For k As Integer = 1 To 3
                    temp = temp + a(i, k) * b(k, j)
                Next
                c(i, j) = temp
            Next
        Next
    End Sub

    ''' <summary>
    ''' With points as columns this gives x' = cos·x + sin·y and y' = -sin·x + cos·y, so rot π/2
    ''' takes (1, 0) to (0, -1).
    ''' </summary>
    Public Sub New(rot As Double)
        ReDim a(3, 3)
        Dim cos, sin As Double
        cos = Math.Cos(rot)
        sin = Math.Sin(rot)
        a(1, 1) = cos
        a(2, 2) = cos
        a(1, 2) = sin
        a(2, 1) = -sin
        a(3, 3) = 1.0#
    End Sub

End Class
Public Class clsMatrix
    ''' <summary>
    ''' Starts all zero, not the identity, so returnPt maps every point to (0, 0) until a is filled,
    ''' for example as the c argument of a factor's multiply.
    ''' </summary>
    Public a(3, 3) As Double
    Public Sub multiply(b(,) As Double, ByRef c(,) As Double)
        'multiplies currently defined matrix (a) by matrix b
        ReDim c(3, 3)
        Dim temp As Double
        For i As Integer = 1 To 3
            For j As Integer = 1 To 3
                temp = 0
                For k As Integer = 1 To 3
                    temp = temp + a(i, k) * b(k, j)
                Next
                c(i, j) = temp
            Next
        Next
    End Sub

    ''' <summary>
    ''' Applies rows 1 and 2 to the column (x1, y1, 1); row 3 is not used.
    ''' </summary>
    Public Function returnPt(x1 As Double, y1 As Double) As clsXYPoint
        Dim pt As New clsXYPoint
        pt.x = a(1, 1) * x1 + y1 * a(1, 2) + a(1, 3)
        pt.y = a(2, 1) * x1 + y1 * a(2, 2) + a(2, 3)
        Return pt
    End Function
End Class

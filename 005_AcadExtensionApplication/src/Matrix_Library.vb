''' <summary>
''' Matrix sums for the least-squares transformation in Mod_transformation. Matrices are
''' zero-based Double(rows, columns); a vector is a zero-based Double().
''' </summary>
Module Matrix_Library

    Public Function Transpose(a(,) As Double) As Double(,)
        Dim t(a.GetUpperBound(1), a.GetUpperBound(0)) As Double
        For i As Integer = 0 To a.GetUpperBound(0)
            For j As Integer = 0 To a.GetUpperBound(1)
                t(j, i) = a(i, j)
            Next
        Next
        Return t
    End Function

    ''' <summary>
    ''' a times b; the columns of a must match the rows of b.
    ''' </summary>
    Public Function Multiply(a(,) As Double, b(,) As Double) As Double(,)
        Dim c(a.GetUpperBound(0), b.GetUpperBound(1)) As Double
        For i As Integer = 0 To a.GetUpperBound(0)
            For j As Integer = 0 To b.GetUpperBound(1)
                For k As Integer = 0 To a.GetUpperBound(1)
                    c(i, j) += a(i, k) * b(k, j)
                Next
            Next
        Next
        Return c
    End Function

    ''' <summary>
    ''' Matrix a times the column vector v.
    ''' </summary>
    Public Function Multiply_single(a(,) As Double, v() As Double) As Double()
        Dim c(a.GetUpperBound(0)) As Double
        For i As Integer = 0 To a.GetUpperBound(0)
            For k As Integer = 0 To a.GetUpperBound(1)
                c(i) += a(i, k) * v(k)
            Next
        Next
        Return c
    End Function

    ''' <summary>
    ''' Inverse of a square matrix by Gauss-Jordan elimination, taking the largest pivot of each
    ''' column. A singular matrix gives infinite or NaN entries.
    ''' </summary>
    Public Function Inv(a(,) As Double) As Double(,)
        Dim n As Integer = a.GetUpperBound(0)
        Dim m(n, 2 * n + 1) As Double
        For i As Integer = 0 To n
            For j As Integer = 0 To n
                m(i, j) = a(i, j)
            Next
            m(i, n + 1 + i) = 1
        Next
        For col As Integer = 0 To n
            Dim p As Integer = col
            For r As Integer = col + 1 To n
                If Math.Abs(m(r, col)) > Math.Abs(m(p, col)) Then p = r
            Next
            For j As Integer = 0 To 2 * n + 1
                Dim swap As Double = m(col, j)
                m(col, j) = m(p, j)
                m(p, j) = swap
            Next
            Dim pivot As Double = m(col, col)
            For j As Integer = 0 To 2 * n + 1
                m(col, j) /= pivot
            Next
            For r As Integer = 0 To n
                If r <> col Then
                    Dim f As Double = m(r, col)
                    For j As Integer = 0 To 2 * n + 1
                        m(r, j) -= f * m(col, j)
                    Next
                End If
            Next
        Next
        Dim result(n, n) As Double
        For i As Integer = 0 To n
            For j As Integer = 0 To n
                result(i, j) = m(i, n + 1 + j)
            Next
        Next
        Return result
    End Function

End Module

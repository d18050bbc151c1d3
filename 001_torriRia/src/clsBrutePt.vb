' Holds a point tied to a triangle, two point indices and an adjacent triangle, with coordinates
' and a distance; MAKESTRING writes it as one fixed-width row and CompareTo sorts by distance.
Imports System.Text

Public Class clsBrutePt
    Implements IComparable

    Public triNum As Integer
    Public pt1 As Integer
    Public pt2 As Integer
    Public x As Double
    Public y As Double
    Public z As Double
    Public adjacentTri As Integer
    Public DIST As Double
    '-----------------------------------------------------------------------------------
    Public Function MAKESTRING() As String
        Dim s As New StringBuilder
        s.Append(triNum.ToString.PadLeft(12))
        s.Append(pt1.ToString.PadLeft(12))
        s.Append(pt2.ToString.PadLeft(12))
        s.Append(adjacentTri.ToString.PadLeft(12))
        s.Append(myUtility.fPbFormat(DIST, 10, 4))
        s.Append(myUtility.fPbFormat(x, 12, 4))
        s.Append(myUtility.fPbFormat(y, 12, 4))
        s.Append(myUtility.fPbFormat(z, 12, 4))
        Return s.ToString
    End Function
    '-----------------------------------------------------------------------------------

    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' A Nothing argument returns -1, placing this point before it.
        If obj Is Nothing Then Return -1

        Dim Other As clsBrutePt = CType(obj, clsBrutePt)
        ' Only DIST is compared, so points at equal distance rank as equal.
        Return Me.DIST.CompareTo(Other.DIST)
    End Function
End Class

''' <summary>
''' Represents one national-chainage control point: an x,y position, its national chainage, and an
''' alignment chainage that other code computes and stores here. makeString writes
''' "x|y|natChainage", with x and y in invariant-culture form; breakString reads that form, and
''' breakStringComma reads the comma-separated form of the same three fields. Under error
''' resumption, missing trailing fields keep their previous values. Sorting compares only
''' AlignmentChainage, and Nothing sorts after any point.
''' </summary>
Public Class clsNationalCh0 : Implements IComparable
    Public x As Double
    Public y As Double
    Public natChainage As Double
    Public AlignmentChainage As Double

    Public Function makeString()
        Return x.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & y.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & natChainage
    End Function

    Public Sub breakString(data As String)
        Dim dd As String() = Split(data, "|", , vbTextCompare)
        On Error Resume Next
        x = Val(dd(0))
        y = Val(dd(1))
        natChainage = dd(2)
    End Sub

    Public Sub breakStringComma(data As String)
        Dim dd As String() = Split(data, ",", , vbTextCompare)
        On Error Resume Next
        x = Val(dd(0))
        y = Val(dd(1))
        natChainage = dd(2)
    End Sub

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim theOtherObject As clsNationalCh0 = CType(obj, clsNationalCh0)
        ' Equal chainages return 0.
        If Me.AlignmentChainage < theOtherObject.AlignmentChainage Then
            Return -1
        ElseIf Me.AlignmentChainage = theOtherObject.AlignmentChainage Then
            Return 0
        Else

            Return 1

        End If
    End Function

End Class

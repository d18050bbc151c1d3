' Packs one stringer record into a pipe-delimited line tagged STRINGER-CSD and reads such a line
' back into the public fields. makeString writes the fields in a fixed order and breakString reads
' them by position, so the two must change together. Doubles are written with G17 so they survive
' the round trip.
Option Compare Text
Option Explicit On

Imports System.Text
Public Class clsCommonForStringer
    Public analysisID1 As Integer
    Public analysisID2 As Integer
    Public alignmentName As String
    Public surfaceName As String
    Public x As Double
    Public y As Double
    Public z As Double
    Public chainage As Double
    Public offset As Double

    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("STRINGER-CSD")
        sb.Append("|")
        sb.Append(Me.analysisID1)
        sb.Append("|")
        sb.Append(Me.analysisID2)
        sb.Append("|")
        sb.Append(Me.alignmentName)
        sb.Append("|")
        sb.Append(Me.surfaceName)
        sb.Append("|")
        sb.Append(Me.x.ToString("G17"))
        sb.Append("|")
        sb.Append(Me.y.ToString("G17"))
        sb.Append("|")
        sb.Append(Me.z.ToString("G17"))
        sb.Append("|")
        sb.Append(Me.chainage.ToString("G17"))
        sb.Append("|")
        sb.Append(Me.offset.ToString("G17"))
        sb.Append("|")
        ' The trailing pipe makes Split return an eleventh, empty element, which breakString
        ' ignores.
        Return sb.ToString
    End Function


    Public Sub breakString(data As String)
        Dim explosion() As String = Split(data, "|")
        ' A line whose first field is not STRINGER-CSD leaves every field unchanged. A tagged line
        ' with fewer than ten fields throws IndexOutOfRangeException.
        If explosion(0) = "STRINGER-CSD" Then
            'good data.
            Me.analysisID1 = Val(explosion(1))
            Me.analysisID2 = Val(explosion(2))
            Me.alignmentName = explosion(3)
            Me.surfaceName = explosion(4)
            Me.x = myUVal(explosion(5))
            Me.y = myUVal(explosion(6))
            Me.z = myUVal(explosion(7))
            Me.chainage = myUVal(explosion(8))
            Me.offset = myUVal(explosion(9))
        End If

    End Sub
    Public Function myUVal(data As String) As Double
        Dim temp As Double
        Try
            ' Val reads only a period as the decimal point, so "1,5" becomes "1.5" and then 1.5;
            ' without the swap Val would stop at the comma and return 1.
            data = Replace(data, ",", ".")
            temp = Val(data)
        Catch ex As Exception
            temp = 0
        End Try
        myUVal = temp

    End Function
End Class

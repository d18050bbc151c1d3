' Packs one stringer record into a pipe-separated line and reads such a line back into the same
' fields.
Option Compare Text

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

    ''' <summary>
    ''' The result is the tag STRINGER-LANTERIX, then nine fields, each followed by a pipe, as in
    ''' STRINGER-LANTERIX|1|2|A|S|10|20|0|5|1.5|. The g17 format keeps enough digits for the doubles
    ''' to read back unchanged.
    ''' </summary>
    Public Function makeString() As String
        Dim format As String = "g17"
        Dim totString As New Text.StringBuilder

        totString.Append("STRINGER-LANTERIX")
        totString.Append("|")
        totString.Append(analysisID1)
        totString.Append("|")
        totString.Append(analysisID2)
        totString.Append("|")
        totString.Append(alignmentName)
        totString.Append("|")
        totString.Append(surfaceName)
        totString.Append("|")
        totString.Append(x.ToString(format))
        totString.Append("|")
        totString.Append(y.ToString(format))
        totString.Append("|")
        totString.Append(z.ToString(format))
        totString.Append("|")
        totString.Append(chainage.ToString(format))
        totString.Append("|")
        totString.Append(offset.ToString(format))
        totString.Append("|")

        Return totString.ToString
    End Function

    Public Sub breakString(data As String)
        ' Index 0 holds the tag and is not checked, and a line with fewer than ten parts makes the
        ' later lookups fail.
        Dim elem() As String = Split(data, "|")

        analysisID1 = CInt(Val(elem(1)))
        analysisID2 = CInt(Val(elem(2)))
        alignmentName = elem(3)
        surfaceName = elem(4)
        x = myUVal(elem(5))
        y = myUVal(elem(6))
        z = myUVal(elem(7))
        chainage = myUVal(elem(8))
        offset = myUVal(elem(9))


    End Sub

    Public Function myUVal(data As String) As Double
        Try
            ' Doubles written under a comma-decimal culture look like 1234,5. Val reads only dots,
            ' so this turns the value into 1234.5 instead of stopping at 1234.
            data = Replace(data, ",", ".")
            Return Val(data)
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class

' Converts between a delimited string and a string array, returning results through ByRef
' parameters, with an offset so the array's leading slots stay unused.
Option Compare Text

Public Class clsDataArrayToString

    Public Sub turnStringToArray(ByRef aString As String, ByRef separator As String, ByRef startPos As Integer, ByRef data() As String)
        ReDim data(0)
        Dim dataString() As String = Split(aString, separator)
        If UBound(dataString) < 0 Then Exit Sub
        ' Slots below startPos are left as Nothing; e.g. "a,b" with startPos 1 gives Nothing, "a",
        ' "b".
        ReDim data(UBound(dataString) + startPos)
        For i = 0 To UBound(dataString)
            data(i + startPos) = dataString(i)
        Next i

    End Sub
    Public Sub turnArrayToString(ByRef data() As String, ByRef separator As String, ByRef lowerLimit As Integer, ByRef aString As String)
        aString = ""
        On Error Resume Next
        ' An unset array makes UBound fail, leaving an empty result; e.g. {"x","y","z"} from 1
        ' with "," gives "y,z".
        Dim dummy As Integer = UBound(data)
        If Err.Number <> 0 Then Exit Sub
        On Error GoTo 0
        If lowerLimit > UBound(data) Then Exit Sub

        aString = ""
        For i = lowerLimit To UBound(data)
            If i = UBound(data) Then
                aString = aString & data(i)
            Else
                aString = aString & data(i) & separator
            End If
        Next i
    End Sub

End Class

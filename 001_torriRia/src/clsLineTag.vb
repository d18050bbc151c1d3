' Holds a line tag number, written as "L," followed by the number.
Option Compare Text
Public Class clsLineTag

    Public tagNumber As Integer

    Public Function makeARDString() As String
        Dim temp As String
        temp = "L,"
        temp = temp & Trim(Str(tagNumber))
        Return temp
    End Function

    ''' <summary>
    ''' Reads the field after the first comma; text without a comma throws.
    ''' </summary>
    Public Sub breakString(ByRef param As String)

        Dim words() As String
        words = Split(param, ",")
        tagNumber = CInt(Val(words(1)))

    End Sub

End Class

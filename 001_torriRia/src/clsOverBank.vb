' Holds left, right and middle Manning values at one chainage, along with left and right alignment
' names and an active flag. It converts them to and from a comma-separated record tagged
' "Manning".
Option Compare Text


Public Class clsOverBank
    Public chainage As Double
    Public leftALign As String
    Public rightALign As String
    Public leftManning As Double
    Public rightManning As Double
    Public middleManning As Double
    Public active As String

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Str writes a period decimal point whatever the culture, which matches Val in breakString.
    ''' Trim removes the leading space that Str gives positive numbers.
    ''' </summary>
    Public Function makeString() As String
        Dim temp As String
        temp = "Manning,"
        temp = temp & Trim(Str(chainage)) & ","
        temp = temp & Trim(Str(leftManning)) & ","
        temp = temp & Trim(Str(rightManning)) & ","
        temp = temp & Trim(Str(middleManning)) & ","
        temp = temp & Trim(leftALign) & ","
        temp = temp & Trim(rightALign) & ","
        temp = temp & Trim(active) & ","
        Return temp
    End Function

    ''' <summary>
    ''' Fields 1 to 7 are read in the order makeString writes them; On Error Resume Next leaves any
    ''' field missing from a short record at its previous value.
    ''' </summary>
    Public Sub breakString(ByRef Tstr As String)
        Dim TstrArray = Split(Tstr, ",")
        On Error Resume Next
        chainage = Val(TstrArray(1))
        leftManning = Val(TstrArray(2))
        rightManning = Val(TstrArray(3))
        middleManning = Val(TstrArray(4))
        leftALign = Trim(TstrArray(5))
        rightALign = Trim(TstrArray(6))
        active = Trim(TstrArray(7))

    End Sub

End Class

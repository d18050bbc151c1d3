' Holds one layout point: its ID, chainage, elevation, three texts and style. It builds a record
' with appendItem and reads one back by splitting on "|".
Option Compare Text
Option Strict On
Public Class clsLayoutPoints0
    Public ID As Integer
    Public chainage As Double
    Public elevation As Double
    Public text1, text2, text3, style As String

    Public Function makestring() As String
        Dim Psb As New Text.StringBuilder
        Call appendItem(Psb, CStr(ID))
        ' "G17" keeps enough digits for the doubles to read back unchanged.
        Call appendItem(Psb, chainage.ToString("G17"))
        Call appendItem(Psb, elevation.ToString("G17"))
        Call appendItem(Psb, text1)
        Call appendItem(Psb, text2)
        Call appendItem(Psb, text3)
        Call appendItem(Psb, style)
        Return Psb.ToString
    End Function
    ''' <summary>
    ''' Expects at least seven fields in makestring's order; fewer fields throw an index error.
    ''' </summary>
    Public Sub breakString(ByVal data As String)

        Dim words() As String = Split(data, "|")

        ID = CInt(Val(words(0)))
        chainage = myUVal(words(1))
        elevation = myUVal(words(2))
        text1 = words(3)
        text2 = words(4)
        text3 = words(5)
        style = words(6)

    End Sub

End Class

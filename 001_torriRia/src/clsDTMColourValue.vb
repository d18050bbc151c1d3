' Pairs a numeric value with an RGB colour and converts it to and from "value|red|green|blue"
' text; for example, 2.5 with pure red gives "2.5|255|0|0".
Option Compare Text

Public Class clsDTMColourValue
    Public value As Double
    Public colour As myColourRec

    Public Function makeString() As String
        Return Me.value.ToString & "|" & Me.stringColours(Me.colour)
    End Function

    Public Sub breakString(ByVal data As String)
        ' Missing or bad fields are passed over, so a short string keeps the earlier values; Val
        ' turns non-numeric text into 0.
        On Error Resume Next
        Dim strarray() As String
        strarray = Split(data, "|")
        Me.value = Val(strarray(0))
        ' The colour fields start at array index 1, right after the value.
        Call breakColours(Me.colour, 1, strarray)
    End Sub

    ''' <summary>
    ''' Defaults to value 0 and white with transparent 255; transparent is not written by
    ''' makeString.
    ''' </summary>
    Sub New()
        Me.value = 0
        Me.colour.red = 255
        Me.colour.blue = 255
        Me.colour.green = 255
        Me.colour.transparent = 255
    End Sub

    Private Function stringColours(ByVal colour As myColourRec) As String
        Return colour.red.ToString & "|" & colour.green.ToString & "|" & colour.blue.ToString
    End Function
End Class

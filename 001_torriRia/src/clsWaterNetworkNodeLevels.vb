' Holds a node's ground elevation, -999 until set, and writes it as a "<LEVELS>" record whose
' second field breakstring reads back.
Option Compare Text

Public Class clsWaterNetworkNodeLevels
    Public elevationz As Double

    Function makestring() As String

        Dim stringbuilder As New Text.StringBuilder
        appendItem(stringbuilder, "<LEVELS>")
        appendItem(stringbuilder, Me.elevationz.ToString("G17"))
        Return stringbuilder.ToString

    End Function
    Sub breakstring(ByVal data As String)

        Dim amount() As String = Split(data, "|")
        Me.elevationz = myUVal(amount(1))

    End Sub
    Sub New()
        MyBase.New()
        Me.elevationz = -999
    End Sub

End Class

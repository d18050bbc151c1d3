' Holds a pit's rotation and type; makestring writes a "<STRUCTURE>" record with the rotation in
' G17 form, and breakString reads the rotation back from the second field split on "|".
Option Compare Text

Public Class clsWaterNetworkPit
    Public rotation As Double
    Public pitType As clsWaterNetworkPitType

    Public oldNumber As Integer

    Sub New()
        MyBase.New()

    End Sub
    Function makestring() As String

        Dim stringbuilder As New Text.StringBuilder
        appendItem(stringbuilder, "<STRUCTURE>")
        appendItem(stringbuilder, Me.rotation.ToString("G17"))
        Return stringbuilder.ToString

    End Function
    Sub breakString(ByVal data As String)

        Dim amount() As String = Split(data, "|")
        Me.rotation = myUVal(amount(1))

    End Sub

End Class

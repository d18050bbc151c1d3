' Splits one comma-separated string into avar when constructed, keeping empty fields.
Option Compare Text

Public Class clsVarData
    Public avar() As String
    Public Sub New(data As String)
        avar = Split(data, ",")
    End Sub
End Class

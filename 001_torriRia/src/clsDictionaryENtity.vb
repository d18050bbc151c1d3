' Holds an entity type and a 64-bit handle, written as "type^handle" and read back by splitting on
' "^". A non-numeric handle makes breakstring throw.
Option Compare Text

Public Class clsDictionaryENtity
    Public etype As String
    Public handle As Int64

    Public Function makestring() As String
        Dim item As New Text.StringBuilder
        item.Append(etype)
        item.Append("^")
        item.Append(handle)
        Return item.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim item() As String
        item = Split(data, "^")
        etype = item(0)
        handle = item(1)

    End Sub
End Class

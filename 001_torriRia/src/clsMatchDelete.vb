' Holds field-name and value pairs and tests a dictionary entry against them. matches compares the
' key-list text at each pair's fieldNo with its value and fails on the first difference, so an
' empty pair list always matches. Option Compare Text makes that comparison ignore case.
Option Compare Text
Public Class clsMatchDelete0

    Public fieldName As String
    Public fieldNo As Integer
    Public value As String

    Public Sub New(fname As String, aval As String)
        fieldName = fname
        value = aval
    End Sub

End Class

Public Class clsMatchDelete1

    Public deletes As List(Of clsMatchDelete0)

    Public Sub New()
        deletes = New List(Of clsMatchDelete0)
    End Sub
    Public Sub addDeletes(delitem As clsMatchDelete0)
        deletes.Add(delitem)
    End Sub

    Public Sub findNames()
        Dim dict As New clsDictionaryDraw(modEnums.DictionaryDraw.distPoints)
        For Each item In deletes
            dict.findDelete(item)
        Next
    End Sub
    Public Function matches(dict As clsDictionaryDraw) As Boolean
        For Each item In deletes
            If dict.keyList.Item(item.fieldNo).text <> item.value Then
                Return False
            End If
        Next
        Return True
    End Function
End Class

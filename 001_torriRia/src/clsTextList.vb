' Collects strings in order and joins them into one comma-separated string.
Imports System.Text

Public Class clsTextList
    Public text As New List(Of String)

    Public Sub append(ByVal oneItem As String)
        text.Add(oneItem)
    End Sub
    ''' <summary>
    ''' Every item is followed by a comma, the last included, so "a" and "b" give "a,b,".
    ''' </summary>
    Public Function returnCSV() As String
        Dim t As New StringBuilder
        For Each it In Me.text
            t.Append(it)
            t.Append(",")
        Next
        Return t.ToString
    End Function

End Class

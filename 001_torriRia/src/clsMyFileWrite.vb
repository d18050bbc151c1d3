' Collects lines in memory through printline1, then writeFile writes them all at once, replacing
' any existing file.
Imports System.IO
Public Class clsMyFileWrite
    Public data As List(Of String)
    Sub New()
        data = New List(Of String)
    End Sub
    Public Sub writeFile(fName As String)
        System.IO.File.WriteAllLines(fName, data.ToArray)
    End Sub
    Public Sub printline1(tstr As String)
        data.Add(tstr)
    End Sub
End Class

' Pairs a folder to scan with the names chosen in it. nameisinthelist treats a first entry of "*"
' as matching any name, and an empty list matches nothing.
Option Compare Text
Option Explicit On

Public Class clsscanlistAndNames
    Public scanfolder As String
    Public listofnames As List(Of String)

    Public Sub New()
        Me.listofnames = New List(Of String)
    End Sub

    Public Function nameisinthelist(name As String) As Boolean
        If Me.listofnames.Count = 0 Then Return False

        If Me.listofnames(0) = "*" Then Return True

        ' Option Compare Text makes this comparison case-insensitive, so "Road1" matches "ROAD1".
        If Me.listofnames.Exists(Function(n) n = name) Then Return True

        Return False
    End Function
End Class

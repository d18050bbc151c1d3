' One tree entry made of tag, name and checked flag. makeString writes it as a pipe-separated line
' and breakString reads that line back. node links the entry to its tree node.
Option Compare Text
Imports System.Windows.Forms

Public Class clsCheckOutInItem0
    Public tag As String
    Public name As String
    Public chkCheckedFlag As String
    Public node As TreeNode
    Public Function makeString() As String
        Dim output As String
        output = tag & "|" & name & "|" & chkCheckedFlag
        Return output

    End Function
    Public Sub breakString(data As String)
        Dim bits() As String
        bits = Split(data, "|")
        name = ""
        chkCheckedFlag = "0"
        ' A line with too few fields keeps the name and flag defaults set above instead of
        ' throwing.
        Try
            tag = bits(0)
            name = bits(1)
            chkCheckedFlag = bits(2)
        Catch ex As Exception

        End Try
    End Sub
End Class

' Holds a table style, two column widths and an analysis type, saved to and restored from a
' pipe-delimited string in that field order.
Option Compare Text
Public Class clsDTMTablesSettings
    Public style As String
    Public col1Width As String
    Public col2width As String
    Public analysisType As String

    Public Function makeSTring() As String
        Return style & "|" & col1Width & "|" & col2width & "|" & analysisType
    End Function
    Public Sub breakString(data As String)
        Dim bits() As String = Split(data, "|")
        ' Fields missing from a short string are skipped and keep their previous values.
        On Error Resume Next
        style = bits(0)
        col1Width = bits(1)
        col2width = bits(2)
        analysisType = bits(3)
    End Sub
End Class

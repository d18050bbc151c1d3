' Reads a report column description file, one comma-separated column number, short name and
' heading per line, skipping blank and # lines. clsRepDesc1 builds its list through
' clsRepDesc0.breakstring. rewritefile then puts a header row made by addHeadingStuff above the
' target file's own lines.
Option Compare Text

Public Class clsRepDesc0
    Public columnNum As Integer
    Public shortName As String
    Public heading As String

    Sub breakstring(ByVal data As String)

        Dim d() As String

        d = Split(data, ",")
        ' A line with fewer than three fields leaves the missing ones at their defaults, so
        ' "4,len" gives column 4 and no heading.
        On Error Resume Next
        columnNum = Val(d(0))
        shortName = d(1)
        heading = d(2)

    End Sub

End Class

Public Class clsRepDesc1
    Public repdesc As List(Of clsRepDesc0)

    Sub New(ByVal filename As String)
        repdesc = New List(Of clsRepDesc0)
        If Not PBFileExists(filename) Then Exit Sub

        Dim a() As String
        Dim n As clsRepDesc0
        Dim t As String
        a = System.IO.File.ReadAllLines(filename)

        For Each itm In a
            t = Trim(itm)
            If t = "" Then Continue For
            If Mid(t, 1, 1) = "#" Then Continue For
            n = New clsRepDesc0
            n.breakstring(t)

            repdesc.Add(n)
        Next
    End Sub
    Sub rewritefile(ByVal filename As String)
        Dim a() As String
        Dim newone As List(Of String)
        a = System.IO.File.ReadAllLines(filename)
        newone = New List(Of String)
        addHeadingStuff(newone)
        newone.AddRange(a)
        System.IO.File.WriteAllLines(filename, newone.ToArray)
        displayFile(filename)
    End Sub
    Sub addHeadingStuff(ByVal output As List(Of String))
        Dim sb As System.Text.StringBuilder
        sb = New System.Text.StringBuilder
        For Each itm In repdesc
            sb.Append(itm.heading)
            sb.Append(",")
        Next
        output.Add(sb.ToString)
    End Sub
End Class

Option Compare Text
''' <summary>
''' One output column. lookupcolumnNo is -1 for the &lt;CH&gt; and &lt;CN&gt; entries, and for a
''' star entry it is the Val of its first field, or 2 when that field is blank.
''' </summary>
Public Class clsCombineReports0
    Public command As String
    Public heading As String
    Public lookupcolumnNo As Integer
    Public flags As String
    Public storeastext As Boolean
End Class

Public Class clsCombineReports1
    Public combineList As List(Of clsCombineReports0)
    Public Sub New(filename As String, reportheads As clsRepDesc1)
        combineList = New List(Of clsCombineReports0)
        readInCombineData(filename, reportheads)

    End Sub

    ''' <summary>
    ''' ReadAllLines throws if the file is missing. Each line is trimmed, and blank lines and lines
    ''' starting with # are skipped.
    ''' </summary>
    Public Sub readInCombineData(filename As String, reportheads As clsRepDesc1)
        ' this reads into memory the contents of the file

        Dim mlines() As String
        mlines = System.IO.File.ReadAllLines(filename)

        Dim cr As Integer = -1
        Dim command As String
        Dim c As clsCombineReports0
        Dim parts() As String
        For Each l As String In mlines
            ' remove the first and last space and tabs from the input data
            command = Trim(l)

            If command = "" Then
                ' do nothing
            ElseIf Mid(command, 1, 1) = "#" Then
                ' do nothing; this is a comment
            Else
                '   may have a title as well; so split to that and text
                '   #   #Title  heading #comment
                parts = Split(command, "#")
                ' Everything after the first # is dropped, so a heading cannot contain #.
                command = parts(0)

                ' The tag is matched anywhere in the line, ignoring case, and is tested before
                ' <CN> and *, so a line holding both tags is taken as <CH>. The heading is the
                ' second comma field as written, spaces included.
                If InStr(command, "<CH>", CompareMethod.Text) > 0 Then
                    parts = Split(command, ",")
                    c = New clsCombineReports0
                    c.lookupcolumnNo = -1
                    c.storeastext = True
                    c.command = "<CH>"
                    If UBound(parts) < 1 Then
                        c.heading = "Chainage"
                    Else
                        c.heading = parts(1)
                    End If
                    combineList.Add(c)
                    ' take the value of the chainage
                ElseIf InStr(command, "<CN>", CompareMethod.Text) > 0 Then
                    parts = Split(command, ",")
                    c = New clsCombineReports0
                    c.lookupcolumnNo = -1
                    c.storeastext = True
                    c.command = "<CN>"
                    If UBound(parts) < 1 Then
                        c.heading = "Point"
                    Else
                        c.heading = parts(1)
                    End If
                    combineList.Add(c)
                ElseIf Mid(command, 1, 1) = "*" Then
                    ' star entry should be analysed
                    ' if the first entry is a number, its the columnnumber
                    '   otherwise it is a tag name, and should be analysed
                    '   if no number and no tag name, column 2 (the first data column)
                    '   is being used and the name of that column is used as the heading
                    command = Replace(command, "*", "")
                    parts = Split(command, ",")
                    c = New clsCombineReports0
                    c.lookupcolumnNo = Val(parts(0))
                    If Trim(parts(0)) = "" Then c.lookupcolumnNo = 2
                    If UBound(parts) < 1 OrElse Trim(parts(1)) = "" Then
                        ' Column numbers are 1-based here: "*3" with no heading takes the heading
                        ' of repdesc(2).
                        c.heading = reportheads.repdesc(c.lookupcolumnNo - 1).heading
                    Else
                        c.heading = parts(1)
                    End If
                    If UBound(parts) >= 2 Then
                        c.flags = parts(2)
                    Else
                        c.flags = "V"
                    End If
                    If Trim(c.flags) = "" Then
                        c.flags = "V"
                    End If

                    ' The flag is compared untrimmed but ignoring case, so "*3,Level,t" stores
                    ' text while "*3,Level, T" does not.
                    If c.flags = "T" Then
                        c.storeastext = True
                    End If

                    combineList.Add(c)

                Else
                End If

            End If
        Next    ' next line
    End Sub
End Class

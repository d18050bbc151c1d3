' Manages named groups of codes, each code paired with a plot style, and stores them as one line
' per group between <CodeGroups> and </CodeGroups> lines in CodeGroups.txt. clsCodeAndPlotTyle
' joins one pair with the \#@ separator. clsCodeGroup0 puts a group name and its pairs behind a
' \G#@ marker and copies them to and from a DataGridView. clsCodeGroup1 keeps the groups in a
' dictionary and reads and writes the file in the data folder or the common folder.
Option Compare Text

Imports System.Windows.Forms

Imports Teigha.DatabaseServices

Public Class clsCodeAndPlotTyle
    Public code As String

    Public plotstyle As String

    Sub New()
    End Sub
    Function makestring() As String
        makestring = code & "\#@" & plotstyle
    End Function

    Sub breakstring(data As String)
        Dim aa() As String

        aa = Split(data, "\#@")
        ' If the text has no \#@ separator, reading aa(1) fails, and On Error Resume Next leaves
        ' plotstyle unchanged.
        On Error Resume Next
        code = aa(0)
        plotstyle = aa(1)

    End Sub
End Class

Public Class clsCodeGroup0


    Public codes As New List(Of clsCodeAndPlotTyle)

    Public groupName As String

    Function makestring() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, groupName)
        sb.Append("\G#@")
        For Each p In codes
            appendItem(sb, p.makestring)
        Next
        Return sb.ToString
    End Function

    Sub breakstring(data As String)
        Dim aa() As String
        Dim bb() As String
        aa = Split(data, "\G#@")
        ' Only the first |-separated field before the \G#@ marker is used as the group name.
        bb = Split(aa(0), "|")
        groupName = Trim(bb(0))

        ' Without a \G#@ marker, aa(1) does not exist and the exception is swallowed. codes then
        ' keeps the list it already held, because it is replaced only after that split succeeds.
        Try
            bb = Split(aa(1), "|")
            codes = New List(Of clsCodeAndPlotTyle)
            For Each itm In bb
                If Trim(itm) <> "" Then
                    Dim aitem As New clsCodeAndPlotTyle
                    aitem.breakstring(itm)
                    codes.Add(aitem)
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub
    Public Sub New()
    End Sub
    Sub readfromflex(flex As DataGridView)
        codes = New List(Of clsCodeAndPlotTyle)
        For Each arow As DataGridViewRow In flex.Rows
            ' Rows with a blank code cell, such as an empty new row, are skipped.
            Dim s As String = Trim(arow.Cells(0).Value)
            If s <> "" Then
                Dim c As New clsCodeAndPlotTyle
                c.code = s
                c.plotstyle = Trim(arow.Cells(1).Value)
                codes.Add(c)
            End If
        Next

    End Sub

    Public Sub writetoflex(ByVal flex As DataGridView)
        ' Starts at -1 so the first code goes to row 0; addrowtoflexIfNeeded is called with each
        ' target row index before that row is written.
        Dim Row1 As Integer = -1
        Call clearFlex(flex, False)
        For Each ac In codes
            Row1 = Row1 + 1
            addrowtoflexIfNeeded(Row1, flex)

            flex.Rows(Row1).Cells(0).Value = ac.code
            flex.Rows(Row1).Cells(1).Value = ac.plotstyle
        Next
    End Sub

End Class

Public Class clsCodeGroup1
    ''' <summary>
    ''' Keys are the trimmed, upper-cased group names, so lookups ignore case and surrounding
    ''' spaces, while each clsCodeGroup0 keeps its name as entered.
    ''' </summary>
    Public groups As New Dictionary(Of String, clsCodeGroup0)

    Public isLocal As Boolean

    Public Function filename() As String
        If isLocal Then
            filename = pbFixed(zdat.filePaths.datafolder) & "CodeGroups.txt"
        Else
            filename = pbFixed(zdat.filePaths.commonFolder) & "CodeGroups.txt"
        End If
    End Function

    Sub New(ByVal localsetting As Boolean)
        isLocal = localsetting
        Call read()
    End Sub

    Public Sub delete(item As String)
        item = Trim(UCase(item))
        If groups.ContainsKey(item) Then
            groups.Remove(item)
        End If

    End Sub
    Public Sub read()

        ' A missing local file is filled from the common one. The code switches to common
        ' settings, reloads, switches back and saves, so the local file then holds a copy of the
        ' common groups.
        If isLocal Then
            If Not PBFileExists(filename) Then
                isLocal = False
                read()
                isLocal = True
                save()
                Exit Sub
            End If
        End If

        Dim lines() As String
        groups = New Dictionary(Of String, clsCodeGroup0)
        If PBFileExists(filename) Then
            lines = IO.File.ReadAllLines(filename)
        Else
            ' If the common file is also missing, a single default group CL holding code C.L. is
            ' built. When this happens during the local copy above, that default is what gets
            ' saved locally.
            If Not isLocal Then
                Dim g As New clsCodeGroup0
                g.groupName = "CL"
                Dim cx As New clsCodeAndPlotTyle
                cx.code = "C.L."
                g.codes.Add(cx)
                groups.Add(Trim(UCase(g.groupName)), g)
                Exit Sub
            End If
        End If
        ' Only lines after a <CodeGroups> line and before a line containing </ are parsed as
        ' groups. A repeated group name makes Dictionary.Add throw.
        Dim itemready As Integer = -1
        For Each l In lines
            If InStr(l, "</") > 0 Then
                itemready = -1
            ElseIf InStr(l, "<CodeGroups>") > 0 Then
                itemready = 1
            Else
                If itemready = 1 Then
                    Dim g As New clsCodeGroup0
                    g.breakstring(l)
                    groups.Add(Trim(UCase(g.groupName)), g)
                End If
            End If
        Next


    End Sub

    Public Sub save()
        Dim xx As New List(Of String)
        xx.Add("<CodeGroups>")
        For Each p In groups
            xx.Add(p.Value.makestring)
        Next
        xx.Add("</CodeGroups>")
        IO.File.WriteAllLines(filename, xx.ToArray)
    End Sub


    ''' <summary>
    ''' Returns the existing group whose name matches without regard to case, or creates, registers
    ''' and returns a new empty group with the name as given.
    ''' </summary>
    Public Sub addItem(ByVal newitem As String,
                       ByRef groupClass As clsCodeGroup0)

        Dim tUCase As String = Trim(UCase(newitem))
        If groups.ContainsKey(tUCase) Then
            groupClass = groups(tUCase)
        Else
            Dim agrp As New clsCodeGroup0
            agrp.groupName = newitem
            groups.Add(tUCase, agrp)
            groupClass = agrp
        End If
    End Sub

    Public Function findgroup(ByVal testname As String,
                              ByRef groupClass As clsCodeGroup0) As Boolean
        testname = Trim(UCase(testname))
        If groups.ContainsKey(testname) Then
            groupClass = groups(testname)
            findgroup = True
        Else
            groupClass = Nothing
            findgroup = False
        End If
    End Function
    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each g In groups
            cbo.Items.Add(g.Value.groupName)
        Next
    End Sub
    Public Function returnList() As List(Of String)
        returnList = New List(Of String)
        For Each g In groups
            returnList.Add(g.Value.groupName)
        Next
        ' A blank entry is added after the group names so callers also get an empty choice.
        returnList.Add("")
    End Function
End Class

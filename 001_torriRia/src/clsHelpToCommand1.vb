' Loads a comma-separated command list into clsHelpToCommand0 records. It writes every non-blank
' command name to a second file as a #name line, and lets callers find a command by name.
Option Compare Text

Public Class clsHelpToCommand0
    Public helpPath As String = ""
    Public fileName As String = ""
    Public commandSubName As String = ""
    Public formsList As New List(Of String)
    Public htmFileName As String = ""

    ''' <summary>
    ''' help\road\cmd.htm, cmd.vb, DoRoad, frmA, frmB gives helpPath help\road\, htmFileName
    ''' cmd.htm, fileName cmd.vb, commandSubName DoRoad and forms frmA, frmB. Without a backslash,
    ''' the whole first field becomes htmFileName. With fewer than three fields, the exception is
    ''' swallowed and the later fields stay empty.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim s() As String
        Dim c As Integer
        s = Split(data, ",")

        helpPath = Trim(s(0))
        Try
            Dim a As Integer = InStrRev(helpPath, "\", , CompareMethod.Text)
            htmFileName = Mid(helpPath, a + 1)
            helpPath = Mid(helpPath, 1, a)

            fileName = Trim(s(1))
            commandSubName = Trim(s(2))

            For c = 3 To UBound(s)
                formsList.Add(Trim(s(c)))
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class

Public Class clsHelpToCommand1
    Private comList As New List(Of clsHelpToCommand0)

    Public Sub New()
        Dim fileName As String = "g:\docs\commandlist.txt"

        Dim s() As String = IO.File.ReadAllLines(fileName)

        For Each lin As String In s
            If Trim(lin) <> "" Then
                Dim x As New clsHelpToCommand0
                x.breakString(lin)
                comList.Add(x)
            End If
        Next

        Dim l As New List(Of String)
        For Each item In comList
            If Trim(item.commandSubName) <> "" Then
                l.Add("#" & item.commandSubName)
            End If
        Next

        IO.File.WriteAllLines("g:\docs\ListOfAllCommands.txt", l.ToArray)
    End Sub

    ''' <summary>
    ''' The lookup ignores case and returns the first match, leaving commandDetails untouched when
    ''' it returns False.
    ''' </summary>
    Public Function findCommand(ByVal commandName As String, ByRef commandDetails As clsHelpToCommand0) As Boolean
        For Each item In comList
            If commandName.ToUpper() = item.commandSubName.ToUpper() Then
                commandDetails = item
                Return True
            End If
        Next

        Return False
    End Function

End Class

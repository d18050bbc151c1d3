' Opens the compiled help file at the page mapped to a form ID by starting hh.exe with an ms-its
' path. The folder comes from a registry value, or from autocadHelpFilePath when that value is
' blank. Help.txt in that folder is read on the first runHelp and then reused.
Option Compare Text

Public Class clsHelpRun
    Private Structure helpListTYPE
        Dim formName As String
        Dim helpPage As String
    End Structure

    Private dataRead As Boolean
    Private helpList() As helpListTYPE
    Private roadHelpPath As String

    Private Sub Class_Initialize_Renamed()
        ' Slot 0 stays empty, so runHelp loops from 1 and finds nothing when no file was read.
        ReDim helpList(0)
        roadHelpPath = getHelpPath()
        roadHelpPath = pbFixed(roadHelpPath) & "ARDhelp.chm"
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Matching ignores case and the first listed entry wins. For the line frmRoad,road.htm the
    ''' command becomes hh.exe ms-its:&lt;folder&gt;ARDhelp.chm::road.htm.
    ''' </summary>
    Public Sub runHelp(ByRef formID As String)
        Dim a, ut As Integer
        If dataRead = False Then
            readHelpListing()
            ' Set even when Help.txt is missing, so a failed load is not retried.
            dataRead = True
        End If
        ut = UBound(helpList)
        For a = 1 To ut
            If UCase(formID) = UCase(helpList(a).formName) Then
                If helpList(a).helpPage <> "" Then
                    Shell("hh.exe ms-its:" & roadHelpPath & "::" & helpList(a).helpPage)
                Else
                    Shell("hh.exe ms-its:" & roadHelpPath)
                End If
                Exit Sub
            End If
        Next

        Shell("hh.exe ms-its:" & roadHelpPath)
    End Sub

    Private Sub readHelpListing()
        Dim helpListFile As String
        Dim cc As Integer
        Dim s As String
        Dim b() As String

        helpListFile = pbFixed(getHelpPath()) & "Help.txt"
        cc = 0
        With New clsMyFileRead
            If PBFileExists(helpListFile) = False Then Exit Sub
            .open(helpListFile)
            .setEof = True
            Do While Not .eof
                s = .lineInput
                s = Trim(s)
                If s <> "" Then
                    ' Only whole lines are trimmed: for frmA, page.htm the page keeps its leading
                    ' space, and fields after the second are ignored.
                    If InStr(s, ",") = 0 Then
                        cc = cc + 1
                        ReDim Preserve helpList(cc)
                        helpList(cc).formName = s
                        helpList(cc).helpPage = ""
                    Else
                        b = Split(s, ",")
                        If UBound(b) >= 1 Then
                            cc = cc + 1
                            ReDim Preserve helpList(cc)
                            helpList(cc).formName = b(0)
                            helpList(cc).helpPage = b(1)
                        End If
                    End If
                End If
            Loop
        End With
    End Sub

    Private Function getHelpPath() As String
        On Error Resume Next
        Dim pp As String
        ' An exception or a blank value both lead to autocadHelpFilePath.
        pp = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SyroTo\" & Licensing_Info.Software_Name & " " & Licensing_Info.HelpFilePath & "\", "Help", String.Empty)
        If Err.Number = 0 Then
            getHelpPath = Trim(pp)
        Else
            getHelpPath = ""
        End If

        If Trim(getHelpPath) = "" Then
            getHelpPath = autocadHelpFilePath()
        End If
    End Function

End Class

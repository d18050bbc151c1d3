' Holds three help launchers that work alike. Each finds the help folder from the registry or
' autocadHelpFilePath, and loads a form-to-page map from Help.txt there on its first runHelp. It
' then starts hh.exe at the mapped page of the help file, or at its default page. Each instance
' keeps its own map, so every class and every new instance reads Help.txt again. clsHelpSurfaces
' differs in opening the list with openNoLock, and clsHelpRunGeneral in naming the file
' ARDHelp.chm.
Option Compare Text

Public Class clsHelpAlignments
    Private Structure helpListTYPE
        Dim formName As String
        Dim helpPage As String
    End Structure

    Private dataRead As Boolean
    ''' <summary>
    ''' Entries are 1-based. Index 0 is a placeholder made in Class_Initialize_Renamed, so UBound is
    ''' 0 and runHelp's loop does not run when nothing was loaded.
    ''' </summary>
    Private helpList() As helpListTYPE
    Private roadHelpPath As String

    Private Sub Class_Initialize_Renamed()
        ReDim helpList(0)
        roadHelpPath = getHelpPath()
        ' The .chm path is fixed at construction, while the Help.txt folder is resolved again on
        ' the first runHelp.
        roadHelpPath = pbFixed(roadHelpPath) & "ARDhelp.chm"
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' formID is ByRef but only read. Both sides are upper-cased, so FRMALIGN matches a listed
    ''' frmAlign.
    ''' </summary>
    Public Sub runHelp(ByRef formID As String)
        Dim a, ut As Integer
        If dataRead = False Then
            readHelpListing()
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

        ' Reached when no entry matches, including when Help.txt was missing or empty.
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
                    ' A line without a comma, such as frmAlign, maps the form to the file's
                    ' default page.
                    If InStr(s, ",") = 0 Then
                        cc = cc + 1
                        ReDim Preserve helpList(cc)
                        helpList(cc).formName = s
                        helpList(cc).helpPage = ""
                    Else
                        b = Split(s, ",")
                        ' Splitting frmA, gives an empty second element, so the page is blank and
                        ' the default page opens. Fields beyond the second are dropped.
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
        ' Any registry exception is absorbed here and leaves Err.Number nonzero, which selects the
        ' blank result below.
        On Error Resume Next
        Dim pp As String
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

Public Class clsHelpSurfaces
    Private Structure helpListTYPE
        Dim formName As String
        Dim helpPage As String
    End Structure

    Private dataRead As Boolean
    Private helpList() As helpListTYPE
    Private roadHelpPath As String

    Private Sub Class_Initialize_Renamed()
        ReDim helpList(0)
        roadHelpPath = getHelpPath()
        roadHelpPath = pbFixed(roadHelpPath) & "ARDhelp.chm"
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' With the Help.txt line frmSurf,surf.htm, runHelp("frmsurf") passes ms-its:, the fixed
    ''' folder, ARDhelp.chm, :: and surf.htm to hh.exe.
    ''' </summary>
    Public Sub runHelp(ByRef formID As String)
        Dim a, ut As Integer
        If dataRead = False Then
            readHelpListing()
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
            ' The check comes before opening, so a missing list leaves only the placeholder slot
            ' while dataRead still becomes true.
            If PBFileExists(helpListFile) = False Then Exit Sub
            ' openNoLock replaces open here.
            .openNoLock(helpListFile)
            .setEof = True
            Do While Not .eof
                s = .lineInput
                s = Trim(s)
                If s <> "" Then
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

Public Class clsHelpRunGeneral
    Private Structure helpListTYPE
        Dim formName As String
        Dim helpPage As String
    End Structure

    Private dataRead As Boolean
    Private helpList() As helpListTYPE
    Private roadHelpPath As String

    Private Sub Class_Initialize_Renamed()
        ReDim helpList(0)
        roadHelpPath = getHelpPath()
        ' The file is named ARDHelp.chm, unlike ARDhelp.chm in the other launchers.
        roadHelpPath = pbFixed(roadHelpPath) & "ARDHelp.chm"
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub runHelp(ByRef formID As String)
        Dim a, ut As Integer
        If dataRead = False Then
            readHelpListing()
            dataRead = True
        End If
        ut = UBound(helpList)
        For a = 1 To ut
            ' Linear scan; duplicate form names resolve to the earliest line in Help.txt.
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
        Dim us, cc As Integer
        Dim s As String
        Dim b() As String

        helpListFile = pbFixed(getHelpPath()) & "Help.txt"
        cc = 0
        With New clsMyFileRead
            If PBFileExists(helpListFile) = False Then Exit Sub
            .open(helpListFile)
            .setEof = True
            ' Lines are read until eof and each is trimmed; blank lines add nothing and leave cc
            ' unchanged.
            Do While Not .eof
                s = .lineInput
                s = Trim(s)
                If s <> "" Then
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
        ' The key path joins Licensing_Info's software name and help path, and the Help value
        ' defaults to an empty string.
        pp = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SyroTo\" & Licensing_Info.Software_Name & " " & Licensing_Info.HelpFilePath & "\", "Help", String.Empty)
        If Err.Number = 0 Then
            getHelpPath = Trim(pp)
        Else
            getHelpPath = ""
        End If

        If Trim(getHelpPath) = "" Then
            ' Only a blank or failed registry result reaches autocadHelpFilePath, whose result is
            ' used as returned.
            getHelpPath = autocadHelpFilePath()
        End If
    End Function

End Class

' Runs the Stringer Connect import. A file dialog's filter index picks a survey-format converter,
' the converter writes an RW5 file, and the coordinates form then opens it. The last folder and
' filter are remembered in a text file between runs. The module also joins two picked points by
' appending a shared code to their descriptions. It keeps a per-drawing extended-data record on
' model space under "stringerprofile", holding a flag, rotation_base and a database path. Option
' Compare Text makes the = comparisons here, such as the "RW5" and "..\" checks, case-insensitive.
Option Compare Text
Imports Teigha
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Bricscad.ApplicationServices

Module modmain
    ''' <summary>
    ''' ANSI entry point of the Windows shell API, called here only by LaunchBrowser.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Public createlogfile As Boolean
    Public saveinputfile As Boolean
    Public alreadyimported As Boolean
    Public coords_saved As Boolean
    Public file_name As String
    Public temp As String
    Public surveyrec(,) As String
    Public copyofrecords(,) As String
    Public REPLACEMENTDONE As Boolean
    Public recordindex As Integer
    Public recordline As String
    Public translateoption As Short
    Public COMMANDLINE As String
    Public translatepoint1 As Integer
    Public translatepoint2 As Integer
    Public defaultdirectory As String
    Public codedafter As Boolean
    Public savextracontrol As String
    Public PAIDFOR As Boolean
    Public prismcorrection As Double
    Public currentstring As String
    Public replacementstring As String
    Public replacingcodes As Boolean
    Public datafilename As String
    Public swingangle As Double
    Public deltaeast As Double
    Public deltanorth As Double
    Public scalefactor As Double
    Structure rawrecords
        Dim o As String
        Dim a As String
        Dim b As String
        Dim c As String
        Dim d As String
        Dim e As String
        Dim f As String
    End Structure
    Structure resectpt
        Dim ptnum As String
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim xlocal As Double
        Dim ylocal As Double
        Dim rlocal As Double
        Dim HD As Double
    End Structure
    Public resection_active As Boolean = False
    Public temprecord(6) As String
    Public topofeditboxes As Short = 450
    Public leftofboxes As Short = 6
    ''' <summary>
    ''' Holds two lines: the last folder picked in the open dialog, then the dialog's filter index.
    ''' stringer_connect_start reads it and rewrites it.
    ''' </summary>
    Public savelocation As String = StringerData & "stringerconnect.txt"
    ''' <summary>
    ''' A 1-based position in the open dialog's filter list. It must stay in step with the filter
    ''' string built in stringer_connect_start and with the Select Case in selectfile_Click.
    ''' </summary>
    Private FILETYPEindex As Integer = 0
    Private Const SW_SHOW As Short = 5
    Private Const SW_SHOWDEFAULT As Short = 10
    Private Const SW_SHOWMAXIMIZED As Short = 3
    Private Const SW_SHOWMINIMIZED As Short = 2
    Private Const SW_SHOWMINNOACTIVE As Short = 7
    Private Const SW_SHOWNA As Short = 8
    Private Const SW_SHOWNOACTIVATE As Short = 4
    Private Const SW_SHOWNORMAL As Short = 1
    Public Const MAX_PATH As Short = 400
    ''' <summary>
    ''' Hands sURL to the shell with the "Open" verb, so a path or address with a registered handler
    ''' opens in its default program. State defaults to SW_SHOW.
    ''' </summary>
    Public Sub LaunchBrowser(ByRef sURL As String, Optional ByRef State As Integer = SW_SHOW)
        Dim lRet As Integer
        lRet = ShellExecute(0, "Open", sURL, 0, 0, State)
    End Sub
    ''' <summary>
    ''' POINTS and ptnumarray are reset to Nothing on each run. The filter list is built, the saved
    ''' folder and filter are restored, and the dialog runs. The settings are rewritten only after a
    ''' file is chosen, and only then does selectfile_Click convert that file.
    ''' </summary>
    Public Sub stringer_connect_start()
        get_all_blockpts()
        coordinateonly = False
        FORM_COORDS1 = New FORM_COORDINATES
        Dim filetypes As String
        Dim filehistory As String
        Dim f() As String
        ' The filter order fixes the indices tested in selectfile_Click: 1 RW5, 2 NEU, 3 FBK, 4
        ' and 5 GSI after/before, 6 SDR, 7 Sokkia RAW, 8 C&G RAW, 9 and 10 GRE after/before, 11
        ' Nikon, 12 to 14 Topcon, 15 to 18 Trimble, 19 and 20 CSV, 21 CRD, 22 Carlson RTK RW5.
        ' Inserting or moving an entry shifts every later case.
        filetypes = "rw5 fILE|*.RW5"
        filehistory = ""
        POINTS = Nothing
        ptnumarray = Nothing
        filetypes = filetypes & "|Civilcad Neutral File|*.NEU"
        filetypes = filetypes & "|Autodesk Survey Fieldbook|*.FBK"
        filetypes = filetypes & "|GSI Code After|*.GSI"
        filetypes = filetypes & "|GSI Code Before|*.GSI"
        filetypes = filetypes & "|SDR Sokkia|*.SDR"
        filetypes = filetypes & "|RAW Sokkia|*.RAW"
        filetypes = filetypes & "|RAW C&G|*.RAW"
        filetypes = filetypes & "|GRE Code After|*.GRE"
        filetypes = filetypes & "|GRE Code Before|*.GRE"
        filetypes = filetypes & "|Nikon File|*.DN;*.RAW"
        filetypes = filetypes & "|Topcon File|*.FC?"
        filetypes = filetypes & "|Topcon File|*.DAT"
        filetypes = filetypes & "|Topcon File|*.GT7"
        filetypes = filetypes & "|Trimble File|*.JOB"
        filetypes = filetypes & "|Trimble File|*.ARE"
        filetypes = filetypes & "|AGA Trimble File|*.AGA"
        filetypes = filetypes & "|DC? Trimble File|*.DC?"
        filetypes = filetypes & "|CSV PNEZC|*.CSV;*.TXT"
        filetypes = filetypes & "|CSV PENZC|*.CSV;*.TXT"
        filetypes = filetypes & "|Carlson CRD|*.CRD"
        filetypes = filetypes & "|Carlson RTK GPS RW5|*.RW5"
        FORM_COORDS1.CD_OPENFILE.Filter = filetypes
        FORM_COORDS1.CD_OPENFILE.Title = "Stringer Connect"
        FORM_COORDS1.CD_OPENFILE.FileName = ""
        savelocation = StringerData & "stringerconnect.txt"
        Try
            Dim i As Integer
            createlogfile = False
            saveinputfile = False
            Dim dot As Integer
            Dim dirname As String = ""
            Dim backslash As Integer
            alreadyimported = False
            Dim copyofrecords(1, 0) As Long
            Dim selectpath As Boolean
            ' If the settings file is missing or unreadable, the default folder and the first
            ' filter are used.
            Try
                FileOpen(1, savelocation, OpenMode.Input)
                defaultdirectory = LineInput(1)
                FILETYPEindex = Val(LineInput(1))
                FileClose(1)
            Catch
                defaultdirectory = "c:\programdata\"
                FILETYPEindex = 1
            End Try
            If defaultdirectory <> "" Then FORM_COORDS1.CD_OPENFILE.InitialDirectory = defaultdirectory
            FORM_COORDS1.CD_OPENFILE.FilterIndex = FILETYPEindex
            ' Cancelling the dialog leaves the settings file untouched and converts nothing.
            If FORM_COORDS1.CD_OPENFILE.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If FORM_COORDS1.CD_OPENFILE.FileNames.Length > 0 Then
                    FILETYPEindex = FORM_COORDS1.CD_OPENFILE.FilterIndex
                    file_name = FORM_COORDS1.CD_OPENFILE.FileName
                    ' Only the chosen file's folder is stored, so the next run opens there with
                    ' the same filter selected.
                    FileOpen(2, savelocation, OpenMode.Output)
                    PrintLine(2, System.IO.Path.GetDirectoryName(FORM_COORDS1.CD_OPENFILE.FileName))
                    PrintLine(2, CStr(FORM_COORDS1.CD_OPENFILE.FilterIndex))
                    FileClose(2)
                    selectfile_Click()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub selectfile_Click()
        Dim bRetVal As Boolean
        Dim helpind As Integer
        Dim filetocopy As String
        Dim filetocopyto As String
        Try

            FORM_COORDS1.listrecords.Refresh()
            If file_name <> "" Then
                ' A name ending in RW5 is loaded directly as type 1 whatever filter was chosen.
                ' The exception is filter 22, whose Carlson GPS RW5 files still go through their
                ' converter.
                If FILETYPEindex <> 22 Then
                    If UCase(Right(file_name, 3)) = "RW5" Then FILETYPEindex = 1
                End If
                ' Cases 1 to 18 end by showing FORM_COORDS1 modally. All of them except case 1
                ' first ask for an output RW5 name, and they skip both the conversion and the form
                ' when that dialog is cancelled. Cases 19 to 22 derive the output name themselves
                ' and do not show the form here.
                Select Case FILETYPEindex
                    Case 1

                        datafilename = file_name
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 3

                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        Call convert_FBK(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 2

                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        convert_neutral(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 12
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        converttopcon_1(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 13
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        converttopcondat(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 4, 9
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        ' This case differs from cases 5 and 10 only in this flag value and in the
                        ' Export_to_Input call gated by saveinputfile.
                        codedafter = True
                        convertleica_1(file_name, datafilename)
                        If saveinputfile = True Then Call Export_to_Input()
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 5, 10
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        codedafter = False
                        convertleica_1(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 6, 7
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        convertsdr(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 14
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        convert_topcon_gt7(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 15, 16, 17
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        convert_trimble_job(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 18
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        convertdc(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 8
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        convert_cng_raw(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 11
                        getrw5filename()
                        If datafilename = "" Then Exit Select
                        convert_nikkon_nik(file_name, datafilename)
                        Application.ShowModalDialog(FORM_COORDS1)
                    Case 19
                        ' the nez file type
                        datafilename = Mid(file_name, 1, Len(file_name) - 3) & "rw5"
                        convert_NEZ(file_name, datafilename)
                    Case 20
                        ' the NOT CODED CSV file type
                        datafilename = Mid(file_name, 1, Len(file_name) - 3) & "rw5"
                        convert_ENZ(file_name, datafilename)
                    Case 21
                        ' the Carlson CRD file type
                        datafilename = Mid(file_name, 1, Len(file_name) - 3) & "rw5"
                        convert_crd(file_name, datafilename)
                    Case 22
                        ' the Carlson RTK GPS file type
                        datafilename = Mid(file_name, 1, Len(file_name) - 4) & "gps.rw5"
                        convert_carlsonrw(file_name, datafilename)
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Suggests an output name by scanning back to the last dot and replacing the extension with
    ''' RW5, so "D:\data\job.gsi" gives "D:\data\job.RW5". A name without a dot leaves the dialog's
    ''' FileName as it was. On cancel, datafilename is set to "", which each caller in
    ''' selectfile_Click tests before converting.
    ''' </summary>
    Public Sub getrw5filename()
        Dim i As Integer
        Dim savestring As String
        savestring = ""
        FORM_COORDS1.cd_newrw5Save.InitialDirectory = file_name
        For i = Len(file_name) To 1 Step -1
            If Mid(file_name, i, 1) = "." Then
                FORM_COORDS1.cd_newrw5Save.FileName = Left(file_name, i) & "RW5"
                Exit For
            End If
        Next i
        FORM_COORDS1.cd_newrw5Save.CheckFileExists = False
        If FORM_COORDS1.cd_newrw5Save.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            datafilename = ""
            Exit Sub
        End If
        ' datafilename is upper-cased from the name the dialog returns.
        datafilename = UCase(FORM_COORDS1.cd_newrw5Save.FileName)
    End Sub
    ''' <summary>
    ''' Collects two distinct points from SELECTPT, warning and prompting again when the same number
    ''' is picked twice. It stops once the second point is stored. A code produced by scanforunique
    ''' from the first point's stripped code is appended to both raw descriptions, each is saved
    ''' with update_description_only, and then joinbycode runs.
    ''' </summary>
    Sub stringer_double_code()
        Dim p As surveypoint
        Dim pi As Integer
        Dim pts() As surveypoint
        Dim ar(,) As Integer
        Dim oldarrayexists As Boolean
        aecpoint = SELECTPT()
        If curpointnumber = 0 Then Exit Sub
        ' pi starts at -1, so the duplicate check has nothing to compare on the first pick. It
        ' always holds the highest filled index of pts.
        pi = -1
        Do While curpointnumber > 0
            oldarrayexists = False
            For q As Integer = 0 To pi
                If pts(q).Number = aecpoint.Number Then
                    MsgBox("You have already selected that point.")
                    oldarrayexists = True
                    Exit For
                End If
            Next
            If oldarrayexists = False Then
                pi = pi + 1
                ReDim Preserve pts(pi)
                pts(pi) = aecpoint
                If pi = 1 Then Exit Do
            End If
            aecpoint = SELECTPT()
        Loop
        ' If selection ended with curpointnumber 0 before two points were held, nothing is
        ' changed.
        If pi < 1 Then Exit Sub
        sub_rep_code.stripcodeonly(pts(0).Rawdescription)
        joincode = scanforunique(curcodeonly)
        pts(0).Rawdescription = pts(0).Rawdescription & " " & joincode
        Call update_description_only(pts(0))
        pts(1).Rawdescription = pts(1).Rawdescription & " " & joincode
        Call update_description_only(pts(1))
        joinbycode()
    End Sub
    ''' <summary>
    ''' Rewrites model space's extended-data record. Items 0 to 4 carry DXF group codes 1001
    ''' (application name), 1000 (string), 1070 (integer flag), 1040 (real rotation_base) and 1000
    ''' (stringerdb path). The stored values are read first, so only the flag changes: "1" turns
    ''' dumbdownsurface on, other non-empty text turns it off, and an empty argument keeps the
    ''' stored state.
    ''' </summary>
    Public Sub dynamic_storage(Optional setthevalueofdynamic As String = "")
        Dim xdatascale As Object = Nothing
        Dim xdatapath As Object = Nothing

        Dim xDataValues(4) As Short
        Dim xtypedvals(4) As Object
        xDataValues(0) = 1001
        xtypedvals(0) = "stringerprofile"
        xDataValues(1) = 1000
        xtypedvals(1) = "evretra"
        xDataValues(2) = 1070
        xtypedvals(2) = 0
        xDataValues(3) = 1040
        xtypedvals(3) = 0.0
        App.ActiveDocument.ModelSpace.GetXData("stringerprofile", xdatascale, xdatapath)
        If IsArray(xdatapath) Then
            xtypedvals(1) = xdatapath(1)
            ' The flag and rotation_base are loaded only when the record has at least four items,
            ' and the path only when it has exactly five and is non-empty. Otherwise rotation_base
            ' keeps its current module value.
            If UBound(xdatapath) > 2 Then
                xtypedvals(2) = xdatapath(2)
                If xdatapath(2) = 1 Then dumbdownsurface = True Else dumbdownsurface = False
                rotation_base = xdatapath(3)
                If UBound(xdatapath) = 4 Then
                    If Len(xdatapath(4)) > 0 Then stringerdb = xdatapath(4)
                End If
            Else
                xtypedvals(2) = 0
                dumbdownsurface = False
            End If
        Else
            ' With no record at all, the string item is written as "" and rotation_base is reset
            ' to 0.
            rotation_base = 0.0
            xtypedvals(2) = 0
            dumbdownsurface = False
            xtypedvals(1) = ""
        End If
        If Len(setthevalueofdynamic) > 0 Then
            If Val(setthevalueofdynamic) = 1 Then
                xtypedvals(2) = 1
                dumbdownsurface = True
            Else
                xtypedvals(2) = 0
                dumbdownsurface = False
            End If
        End If
        xtypedvals(3) = rotation_base
        xDataValues(4) = 1000
        ' The fifth item is always written from stringerdb, whether that value came from the
        ' record or was already held in the module.
        xtypedvals(4) = stringerdb
        App.ActiveDocument.ModelSpace.SetXData(xDataValues, xtypedvals)
    End Sub
    ''' <summary>
    ''' A non-empty argument replaces the stored path and writes the record back. With an empty
    ''' argument, a stored path starting "..\" is rebuilt from the drawing's drive, and the result
    ''' is returned if the file exists. Otherwise the default stringerdb is used, or a path from
    ''' getkeyfile if that file is also missing, and it is stored back and returned. "" is returned
    ''' if getkeyfile gives nothing.
    ''' </summary>
    Public Function get_xdata_sdb(set_the_location As String) As String
        Dim xdatascale As Object = Nothing
        Dim xdatapath As Object = Nothing
        Dim i As Integer
        getbaseinfo()
        Dim xDataValues(4) As Short
        Dim xtypedvals(4) As Object
        xDataValues(0) = 1001
        xtypedvals(0) = "stringerprofile"
        xDataValues(1) = 1000
        xtypedvals(1) = "evretra"
        xDataValues(2) = 1070
        xtypedvals(2) = 0
        xDataValues(3) = 1040
        xtypedvals(3) = 0.0
        App.ActiveDocument.ModelSpace.GetXData("stringerprofile", xdatascale, xdatapath)
        If IsArray(xdatapath) Then
            ' Stored values from index 1 onward overwrite the defaults, so items the record lacks
            ' keep the defaults set above.
            For i = 1 To UBound(xdatapath)
                xtypedvals(i) = xdatapath(i)
            Next
        End If
        If set_the_location.Length > 0 Then
            xDataValues(4) = 1000
            xtypedvals(4) = set_the_location
            App.ActiveDocument.ModelSpace.SetXData(xDataValues, xtypedvals)
        Else
            If xtypedvals(4) <> "" Then
                Dim xxx As String
                xxx = xtypedvals(4)
                ' For example, "..\survey\site.sdb" keeps "survey\site.sdb", everything after the
                ' first three characters, and prefixes what pbfixed returns for the drawing's
                ' drive.
                If Left(xxx, 3) = "..\" Then
                    Dim drive As String
                    Dim dir As String
                    Dim name As String
                    Dim drwg As String
                    drwg = App.ActiveDocument.FullName
                    Call breakFileName(drwg, drive, dir, name)
                    ' If the drawing path has no drive part, the default stringerdb is returned
                    ' without touching the record.
                    If drive = "" Then
                        get_xdata_sdb = stringerdb
                        Exit Function
                    End If
                    Dim rslt As String
                    rslt = pbfixed(drive)
                    xxx = rslt & Mid(xxx, 4) 'after 3 chars
                End If
                If FILEEXISTS(xxx) Then
                    get_xdata_sdb = xxx
                    Exit Function
                Else

                    If FILEEXISTS(stringerdb) Then
                        MsgBox(String.Concat("Reverted to Default SDB  (", stringerdb, ") as Locally Saved SDB  ", "(" & xxx, ")", "  no longer exists."))
                    Else
                        Dim rslt As String
                        rslt = getkeyfile()
                        ' An empty result from getkeyfile returns "" and leaves both stringerdb
                        ' and the record unchanged.
                        If rslt = "" Then
                            get_xdata_sdb = ""
                            Exit Function
                        End If
                        stringerdb = rslt
                    End If
                    xDataValues(4) = 1000
                    xtypedvals(4) = stringerdb
                    App.ActiveDocument.ModelSpace.SetXData(xDataValues, xtypedvals)
                    get_xdata_sdb = stringerdb
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Uses the same read-merge-write pattern as get_xdata_sdb, but the path item defaults to
    ''' MOD_MAIN.stringerdb and is replaced only by a non-empty argument. With an empty argument, an
    ''' existing record is written back as read, and a missing one is created from the defaults.
    ''' </summary>
    Public Sub set_sdb_storage(setthevalueofsdb As String)
        Dim xdatascale As Object = Nothing
        Dim xdatapath As Object = Nothing

        Dim xDataValues(4) As Short
        Dim xtypedvals(4) As Object
        Dim i As Integer
        xDataValues(0) = 1001
        xtypedvals(0) = "stringerprofile"
        xDataValues(1) = 1000
        xtypedvals(1) = "evretra"
        xDataValues(2) = 1070
        xtypedvals(2) = 0
        xDataValues(3) = 1040
        xtypedvals(3) = 0.0
        xDataValues(4) = 1000
        xtypedvals(4) = MOD_MAIN.stringerdb
        App.ActiveDocument.ModelSpace.GetXData("stringerprofile", xdatascale, xdatapath)
        If IsArray(xdatapath) Then
            For i = 1 To UBound(xdatapath)
                xtypedvals(i) = xdatapath(i)
            Next
        End If
        If Len(setthevalueofsdb) > 0 Then
            xtypedvals(4) = setthevalueofsdb

        End If
        App.ActiveDocument.ModelSpace.SetXData(xDataValues, xtypedvals)
    End Sub
End Module

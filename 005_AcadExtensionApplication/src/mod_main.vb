' Holds the shared state and commands of a survey-point add-in for BricsCAD. Settings come from
' NUMERIC.dat in StringerData, and a comma-separated key-description table (the SDB) is loaded
' into KEYRECORDS, sorted by code and written back by save_file. Setkeyrecord copies the record
' that best matches a point code into the module-level keyrecord, which insertsymbol,
' update_X_SYMBOL and the REFRESH routines then read, so Setkeyrecord must run for a point before
' its symbol is placed. Each point block links to its symbol block through STR-SYMBOL xdata
' holding the symbol handle and a rotation. Other commands export blocks or points to CSV, square
' up four-sided polylines and split stringer polylines. Option Compare Text makes string equality,
' Select Case and InStr ignore case throughout this module.
Option Compare Text
Imports Bricscad.Ribbon
Imports System.Math
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports BricscadDb
Imports BricscadApp

Imports BrxMgd
Imports TD_Mgd

Imports System.IO


Imports System.Type
Imports Bricscad.PlottingServices
Imports CSDApi

Module mod_main
    ''' <summary>
    ''' Used to turn degrees into radians in insertsymbol and to build right-angle offsets in
    ''' FIXRECTANGLE.
    ''' </summary>
    Public Const pi As Double = 3.14159265358979
    Public ACTIVECOMMAND As String = ""
    Public CSDInitialised As Boolean = False
    Public ALTERED_POINT_LIST As Dictionary(Of Long, surveypoint)
    Public reactive_paused As Boolean = False
    Public commandactive As Boolean = True
    Public point_group_array() As structure_pointgroup
    Public keyrecord2 As keyrecord_structure
    Public recordingchanges As Boolean
    Public pointstyleoverride As String = ""
    Private blockRefObj As BricscadDb.AcadBlockReference
    Public arrayofchangedblocknames As ArrayList
    Public addpointnum As Integer
    Public sequencepn As Integer
    Public LISTOFPNS() As Object
    Public listofXpns() As Object
    Public listofxhandles() As String
    Public numberofpts As Integer
    Public numberofxpts As Integer
    Public lastcode As String
    Public code As String
    Public strdb As String
    Public blockdirectory As String
    Public overwritex As Boolean
    Public curscale As Double
    Public NUMRECORDS As Integer
    Public STRINGERVERSION As String
    Public SELECTALL As Boolean = True
    Public RecordFileName As String
    ''' <summary>
    ''' Keeps the last symbol scale computed by insertsymbol between calls; a scale flag outside the
    ''' handled cases leaves it at the previous value.
    ''' </summary>
    Private CURSYMSCALE As Double
    Private symrotation As Double
    Private blockexists As Boolean
    Private symbolRefObj As BricscadDb.AcadBlockReference
    Public NAME_OF_FORM As String
    ''' <summary>
    ''' Shared scratch buffer: getbaseinfo stores split setting lines in it and replacecarlsonpoints
    ''' stores block attribute arrays in it.
    ''' </summary>
    Private VARATT As Object
    ''' <summary>
    ''' Three-slot xdata group codes and values reused by insertsymbol: 1001 holds the application
    ''' name, 1000 the symbol handle and 1040 the rotation.
    ''' </summary>
    Public xdatatype(2) As Short
    Public xdata(2) As Object
    Private insertionpnt(2) As Double
    Private xsymbolname As String = ""
    Public stringer_debugging As Boolean = False
    Public command_to_run_after_form As String = ""
    ''' <summary>
    ''' Dialog filter strings in the "label|pattern" form that file dialogs expect.
    ''' </summary>
    Public Const sdb_Filter As String = "Stringer Key DataBase|*.SDB"
    Public Const dwg_Filter As String = "Symbol Drawings|*.DWG"
    Public Const cd_filter As String = "LDD Key Description File|*.MDB"
    Public template_filenames As List(Of String)
    Public integerlength As Integer
    ''' <summary>
    ''' Read from the Tol setting and truncated toward zero, so "2.7" becomes 2.
    ''' </summary>
    Public pttolerance As Integer
    ''' <summary>
    ''' Keeps the whole FL line as read, so write_to_file can write it back unchanged.
    ''' </summary>
    Public forthlinevalue As String
    Public stringerdb As String
    ''' <summary>
    ''' Rewrites NUMERIC.dat completely on file number 2 as "key,value" lines. getbaseinfo matches
    ''' lines by key, so the order of lines does not matter to it. It keeps only the text before the
    ''' second comma, so a folder path containing a comma is cut short on reload.
    ''' </summary>
    Public Sub write_to_file()
        FileOpen(2, StringerData & "NUMERIC.dat", Microsoft.VisualBasic.OpenMode.Output)
        PrintLine(2, "Int," & Format(integerlength))
        PrintLine(2, "Max," & Format(str_maxstraight))
        PrintLine(2, "Tol," & Format(pttolerance))
        PrintLine(2, forthlinevalue)
        PrintLine(2, "Cogo," & blockdirectory)
        PrintLine(2, "Correlation," & stringerdb)
        FileClose(2)
    End Sub
    ''' <summary>
    ''' Lets the user pick any drawing in the symbol folder, stores that folder in blockdirectory
    ''' and saves the settings at once.
    ''' </summary>
    Public Sub cb_symboldir_GET()
        DATAFILES = ""
        ' Errors while setting up the dialog are skipped; errors from the dialog itself are raised
        ' again.
        On Error Resume Next
        form_convert.cd_selectaccess.Title = "Symbol Location"
        form_convert.cd_selectaccess.FileName = ""
        form_convert.cd_selectaccess.InitialDirectory = DATAFILES
        form_convert.cd_selectaccess.Filter = dwg_Filter
        On Error GoTo 0
        form_convert.cd_selectaccess.ShowDialog()
        Dim i As Integer
        Dim L As String

        ' Uppercased, so the saved folder is uppercased too.
        L = UCase(form_convert.cd_selectaccess.FileName)

        ' Scans backward to the last backslash and keeps everything up to and including it, so
        ' "C:\SYM\TREE.DWG" gives "C:\SYM\". When the dialog is cancelled the name is empty, the
        ' loop does not run and the previous folder is saved again.
        For i = Len(L) To 1 Step -1
            If Mid(L, i, 1) = "\" Then
                blockdirectory = Mid(L, 1, i)
                Exit For
            End If
        Next i

        write_to_file()
    End Sub
    Public keyrecord As keyrecord_structure
    Public KEYRECORDS() As keyrecord_structure
    Public AccessFileName As String
    Public SUBFILENAME As String
    ''' <summary>
    ''' Loads the settings that write_to_file saves, filling integerlength, str_maxstraight,
    ''' pttolerance, forthlinevalue, blockdirectory and stringerdb.
    ''' </summary>
    Public Sub getbaseinfo()
        If Len(StringerData) = 0 Then getbasefolder()
        Dim s As String

        ' Closes file number 2 first in case an earlier failed call left it open; otherwise
        ' FileOpen would fail.
        FileClose(2)
        Try
            FileOpen(2, StringerData & "NUMERIC.dat", Microsoft.VisualBasic.OpenMode.Input)
            While Not (EOF(2))
                s = LineInput(2)
                VARATT = Split(s, ",")
                ' Unknown keys are ignored.
                Select Case VARATT(0)
                    Case "Int"
                        integerlength = VARATT(1)
                    Case "Max"
                        str_maxstraight = VARATT(1)
                    Case "Tol"
                        pttolerance = Fix(CSng(VARATT(1)))
                    Case "FL"
                        forthlinevalue = s
                    Case "Cogo"
                        blockdirectory = VARATT(1)
                    Case "Correlation"
                        stringerdb = VARATT(1)
                End Select
            End While
            FileClose(2)
        Catch
            FileClose(2)
            MsgBox("Problem with Numeric.DAT file")
        End Try

    End Sub
    Public group_of_points() As surveypoint
    ''' <summary>
    ''' Writes every block reference whose name starts with SRVP to a CSV file chosen by the user,
    ''' one line per block.
    ''' </summary>
    Public Sub replacecarlsonpoints()
        Dim elevation As Double = 0
        Dim ID As Integer
        Dim i As Integer
        Dim pointname As String = ""
        Dim P1(2) As Double
        Dim point As AcadBlockReference
        Dim k As Integer
        Dim pnt As Object
        Dim filterType(1) As Short
        Dim filterData(1) As Object
        Dim SelectionSet1 As BricscadApp.AcadSelectionSet

        form_convert.cd_selectaccess_save.Title = "Export Carlson Points to CSV"
        form_convert.cd_selectaccess_save.InitialDirectory = App.ActiveDocument.Path
        ' The suggested file name is the drawing name with its first ".dwg" replaced by ".csv".
        form_convert.cd_selectaccess_save.FileName = Replace(App.ActiveDocument.Name, ".dwg", ".csv", 1, 1)
        form_convert.cd_selectaccess_save.Filter = "CSV File(*.csv)|*.csv"
        form_convert.Text = "Export Carlson Points to CSV"
        form_convert.cd_selectaccess_save.ShowDialog()
        AccessFileName = form_convert.cd_selectaccess_save.FileName
        form_convert.Hide()
        ' A cancelled dialog leaves the name empty, so nothing is written.
        If AccessFileName = "" Then Exit Sub

        FileOpen(1, AccessFileName, Microsoft.VisualBasic.OpenMode.Output)

        ' Group code 0 restricts the selection to block references (INSERT); group code 2 matches
        ' block names against the wildcard.
        filterType(0) = 0
        filterData(0) = "INSERT"
        filterType(1) = 2
        filterData(1) = "SRVP*"
        SEQUENCEFROMNUM = 50000
        ' Any existing selection set named SSET is deleted so Add can create a fresh one. Resume
        ' Next stays active for the rest of the method, so errors inside the export loop are
        ' skipped.
        On Error Resume Next
        SelectionSet1 = App.ActiveDocument.SelectionSets.Item("SSET")
        If Err.Number = 0 Then
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        End If
        SelectionSet1 = App.ActiveDocument.SelectionSets.Add("SSET")

        SelectionSet1.Select(BricscadDb.AcSelect.acSelectionSetAll, , , filterType, filterData)

        For i = 0 To SelectionSet1.Count - 1
            point = SelectionSet1.Item(i)
            pnt = point.InsertionPoint
            VARATT = point.GetAttributes()
            ' Takes the point name, number and elevation from the DESC2, PT# and ELEV2 attributes.
            For k = 0 To UBound(VARATT)
                Select Case VARATT(k).TagString
                    Case "DESC2"
                        pointname = VARATT(k).textString
                    Case "PT#"
                        ID = Val(VARATT(k).textString)
                    Case "ELEV2"
                        elevation = Val(VARATT(k).textString)
                End Select
            Next k
            ' A block inserted at Z = 0 takes its elevation from the ELEV2 attribute instead.
            If pnt(2) = 0 Then pnt(2) = elevation

            ' Example: number 12 at (100.5, 200.25, 0) with ELEV2 "35.1" and DESC2 "tree" writes
            ' "12,100.50000,200.25000,35.1000,TREE".
            PrintLine(1, ID & "," & Format(pnt(0), "0.00000") & "," & Format(pnt(1), "0.00000") & "," & Format(pnt(2), "0.0000") & "," & UCase(pointname))

        Next i
        ' After the For loop ends, i equals the selection count, so the message reports how many
        ' blocks were written.
        MsgBox("Done. Exported " & i & " Points")
        FileClose(1)
    End Sub
    Public Sub radiations()
        Application.ShowModelessDialog(form_radiations)
    End Sub
    Public Sub formtransfer()
        form_menu.MultiPage1.Text = 0
        Application.ShowModelessDialog(form_menu)
    End Sub
    ''' <summary>
    ''' Sets the fixed height of each text style whose name starts with a number to that number
    ''' times the current scale. Example: style "2.5ROMANS" with curscale 0.5 gets height 1.25.
    ''' </summary>
    Public Sub resizetext()
        curscale = currentscale()

        Dim txtins As AcadTextStyles = App.ActiveDocument.TextStyles
        Dim i As Integer
        Dim j As Integer
        Dim txt As AcadTextStyle
        Dim oldtext As String
        Dim newtext As String

        ' The style collection is zero-based, hence i - 1.
        For i = 1 To txtins.Count
            txt = txtins.Item(i - 1)
            ' Seeding with "0" keeps CSng from ever receiving an empty string. A name with no
            ' leading digits yields 0, and that style is left alone.
            newtext = "0"
            ' Styles with height 0 take their height at placement time and are skipped.
            If txt.Height > 0 Then
                oldtext = txt.Name
                For j = 1 To Len(oldtext)

                    Select Case Mid(oldtext, j, 1)
                        Case "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "."
                            newtext = newtext & Mid(oldtext, j, 1)
                        Case Else
                            Exit For
                    End Select
                Next j
                If CSng(newtext) > 0 Then
                    txt.Height = curscale * CSng(newtext)
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Thin command entry points that hand over to routines or forms kept elsewhere.
    ''' </summary>
    Public Sub vba_joinall()
        join_by_code.joinall()
    End Sub

    Public Sub vba_pointedit()
        sub_edit_code.edit_code()
    End Sub
    Public Sub main_Renamed()
        Application.ShowModelessDialog(form_menu)
    End Sub
    Public Sub STRINGX()
        Dim frm As New STRINGERX
        Application.ShowModelessDialog(frm)
    End Sub
    Public Sub QUICKEDIT_multi()
        SA_POINTS.qikedit()
    End Sub
    ''' <summary>
    ''' Writes each ordinary block definition of the drawing to its own file in a folder the user
    ''' picks by choosing any file inside it.
    ''' </summary>
    Public Sub exportblocks()
        Dim Ax As Object
        Dim blk As BricscadDb.AcadBlock
        Dim insPnt(2) As Double
        insPnt(0) = 0
        insPnt(1) = 0
        insPnt(2) = 0
        Dim fname As Object
        Dim sds2 As AcadSelectionSet
        fname = App.ActiveDocument.FullName

        form_convert.cd_selectaccess.Title = "Select Storage Folder by Selecting ANY file in the folder"
        form_convert.cd_selectaccess.ShowDialog()
        AccessFileName = StrConv(form_convert.cd_selectaccess.FileName, vbUpperCase)
        form_convert.Hide()
        ' Keeps the folder part of the uppercased path up to the last backslash; the block name is
        ' appended to it for each export.
        For Ax = Len(AccessFileName) To 1 Step -1
            If Mid(AccessFileName, Ax, 1) = "\" Then
                AccessFileName = Mid(AccessFileName, 1, Ax)
                Exit For
            End If
        Next Ax

        ' Turns off file dialogs, command dialogs and confirmation prompts so the -WBLOCK answers
        ' sent below are read from the command line. The three values are restored after the loop.
        App.ActiveDocument.SetVariable("FILEDIA", 0)
        App.ActiveDocument.SetVariable("expert", 3)
        App.ActiveDocument.SetVariable("cmddia", 0)
        For Each blk In App.ActiveDocument.Blocks
            On Error Resume Next
            sds2 = App.ActiveDocument.SelectionSets.Item("SSET")
            If Err.Number = 0 Then
                App.ActiveDocument.SelectionSets.Item("SSET").Delete()
            End If
            sds2 = App.ActiveDocument.SelectionSets.Add("SSET")


            ' Skips anonymous blocks (names with "*"), blocks that depend on an xref (names with
            ' "|") and xref definitions themselves.
            If Not (InStr(blk.Name, "*") > 0) Then
                If Not (InStr(blk.Name, "|") > 0) Then
                    If blk.IsXRef = False Then
                        ' Sends the output path, then the block name, then "No" as successive
                        ' command-line responses, each ended by a carriage return.
                        App.ActiveDocument.SendCommand("-WBLOCK" & vbCr & AccessFileName & blk.Name & vbCr & blk.Name & vbCr & "No" & vbCr)
                        Debug.Print(blk.Name)
                    End If
                End If
            End If
        Next

        App.ActiveDocument.SetVariable("FILEDIA", 1)
        App.ActiveDocument.SetVariable("expert", 0)
        App.ActiveDocument.SetVariable("cmddia", 1)
    End Sub
    ''' <summary>
    ''' Writes KEYRECORDS to the SDB file as CSV. With save_local_flag set, the target moves into
    ''' the drawing's folder first; otherwise the old file is renamed to a backup before writing.
    ''' </summary>
    Public Sub save_file(save_local_flag As Boolean)
        Dim recordcount2 As Integer = 0
        Dim i As Integer
        ' Errors during the preparation are skipped, for example a failed rename.
        On Error Resume Next
        Dim Line1 As String
        Dim i1 As String = ""
        Dim gpfilename As String = ""
        Dim SDData As String
        Dim pathname As String
        Dim foldername As String
        Dim fname As String
        Dim extension As String

        If save_local_flag = True Then

            pathname = App.ActiveDocument.FullName
            breakFileName(pathname, foldername, fname, extension)
            ' An unsaved drawing has no folder; the save is refused unless SURFACENAME is set.
            If foldername = "" Then
                If SURFACENAME = "" Then
                    MsgBox("You must save the drawing before a folder can be allocated.")
                    Exit Sub
                End If
            End If

            ' Keeps the SDB file name and extension but takes the folder from the drawing's
            ' location. It then passes the relative name "..\name.ext" to get_xdata_sdb.
            SDData = pbfixed(foldername)
            breakFileName(stringerdb, foldername, fname, extension)
            stringerdb = SDData & fname & "." & extension
            gpfilename = "..\" & fname & "." & extension
            get_xdata_sdb(gpfilename)
        Else
            i1 = Replace(stringerdb, ".sdb", "_bak.sdb", 1, 1)
            Rename(stringerdb, i1)
        End If

        ' Errors from this point on are raised, so failures while writing the file reach the
        ' caller.
        On Error GoTo 0
        FileOpen(1, stringerdb, Microsoft.VisualBasic.OpenMode.Output)
        ' The header names 16 columns while each row writes 17 values, the last being layeroffset.
        ' get_kdfrecords discards this first line and reads the columns by position.
        Line1 = "Code,Descr,Pt Layer,Pt Style,Sym Name,Sym Layer,Scale flag, Scale Param, Scale Fixed,Rot Param, Rot Fix,Contourable,BreakLine, 2D Layer, 3D Layer, BL Template"

        PrintLine(1, Line1)


        For i = 0 To UBound(KEYRECORDS)
            ' Records with an empty code are not written.
            If Len(KEYRECORDS(i).code) > 0 Then

                Line1 = Trim(KEYRECORDS(i).code) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).descr) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).ptlayer) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).pointstyle) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).symname) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).symlayer) & ","
                Line1 = Line1 & Format(KEYRECORDS(i).scflag) & ","
                Line1 = Line1 & Format(KEYRECORDS(i).scparam) & ","
                ' The fixed scale always has four decimals; the other numbers use default
                ' formatting.
                Line1 = Line1 & Format(KEYRECORDS(i).scfix, "0.0000") & ","

                Line1 = Line1 & Format(KEYRECORDS(i).rotparam) & ","
                Line1 = Line1 & Format(KEYRECORDS(i).rotfix) & ","
                Line1 = Line1 & Format(KEYRECORDS(i).contour) & ","

                Line1 = Line1 & Format(KEYRECORDS(i).bline) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).layer2d) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).layer3d) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).bltemplate) & ","
                Line1 = Line1 & Trim(KEYRECORDS(i).layeroffset)
                recordcount2 = recordcount2 + 1

                PrintLine(1, Line1)

            End If
        Next i

        FileClose(1)
    End Sub
    ''' <summary>
    ''' Loads the SDB into KEYRECORDS and then refreshes the template list. When no file name is set
    ''' it asks get_xdata_sdb, and if that is still empty it calls drawingfilelist and asks once
    ''' more before giving up.
    ''' </summary>
    Public Sub get_kdfrecords()
        Dim Line1 As String
        If Len(stringerdb) = 0 Then
            stringerdb = get_xdata_sdb("")
            If Len(stringerdb) = 0 Then
                drawingfilelist()
                stringerdb = get_xdata_sdb("")
                If Len(stringerdb) = 0 Then Exit Sub
            End If
        End If

        ' A remembered path whose file has gone is replaced by asking get_xdata_sdb again.
        If FILEEXISTS(stringerdb) = False Then
            stringerdb = get_xdata_sdb("")
        End If

        If FILEEXISTS(stringerdb) = False Then Exit Sub
        Dim rowCount As Long

        FileOpen(1, stringerdb, Microsoft.VisualBasic.OpenMode.Input)
        ' Starts from an empty array with NUMRECORDS = -1, so a file with no valid rows leaves
        ' Setkeyrecord nothing to match.
        ReDim KEYRECORDS(-1)
        NUMRECORDS = -1
        Try
            ' The first line is the header and is discarded. If even it cannot be read, as with an
            ' empty file, the user picks another SDB, and that file's header is skipped too.
            Line1 = LineInput(1)

        Catch
            Err.Clear()
            FileClose(1)
            MsgBox("SDB is empty. Please Select a valid SDB")
            stringerdb = getkeyfile()
            If FILEEXISTS(stringerdb) = False Then Exit Sub
            FileOpen(1, stringerdb, Microsoft.VisualBasic.OpenMode.Input)
            If Not EOF(1) Then Line1 = LineInput(1)

        End Try

        Dim j As Object
        Dim keycode As Short = 0

        Do While Not EOF(1)
            Try
                Line1 = LineInput(1)

                keycode = 0

                j = Split(Line1, ",")

                ' A row needs at least 16 fields (indexes 0 to 15). Shorter rows are skipped
                ' without any message.
                If UBound(j) > 14 Then
                    keyrecord = New keyrecord_structure
                    With keyrecord
                        .code = Trim(j(0))
                        ' Each check adds 0 when valid and 1 when not, so keycode counts the
                        ' failed fields of the row.
                        keycode = keycode + test_entry_validity(.code, "layer")
                        .descr = Trim(j(1))
                        keycode = keycode + test_entry_validity(.descr, "text_canbeempty")
                        .ptlayer = Trim(j(2))
                        keycode = keycode + test_entry_validity(.ptlayer, "layer")
                        .pointstyle = Trim(j(3))
                        keycode = keycode + test_entry_validity(.pointstyle, "layer")
                        .symname = Trim(j(4))
                        keycode = keycode + test_entry_validity(.symname, "text_canbeempty")
                        .symlayer = Trim(j(5))

                        keycode = keycode + test_entry_validity(.symlayer, "text_canbeempty")

                        .scflag = Val(j(6))
                        keycode = keycode + test_entry_validity(j(6), "INTEGER")

                        .scparam = Val(j(7))
                        keycode = keycode + test_entry_validity(j(7), "INTEGER")
                        .scfix = Val(j(8))
                        keycode = keycode + test_entry_validity(j(8), "real")

                        .rotparam = Val(j(9))
                        keycode = keycode + test_entry_validity(j(9), "INTEGER")
                        .rotfix = Val(j(10))
                        keycode = keycode + test_entry_validity(j(10), "REAL")

                        .contour = Val(j(11))
                        keycode = keycode + test_entry_validity(j(11), "INTEGER")
                        .bline = Val(j(12))
                        keycode = keycode + test_entry_validity(j(12), "INTEGER")
                        .layer2d = Trim(j(13))
                        keycode = keycode + test_entry_validity(.layer2d, "layer")
                        .layer3d = Trim(j(14))
                        keycode = keycode + test_entry_validity(.layer3d, "layer")
                        .bltemplate = Trim(j(15))
                        keycode = keycode + test_entry_validity(.bltemplate, "text_canbeempty")
                        ' The 17th field is optional; without it the offset layer is the 2D layer
                        ' name plus "_offset", so "KERB" gives "KERB_offset".
                        If UBound(j) > 15 Then
                            .layeroffset = Trim(j(16))
                            keycode = keycode + test_entry_validity(.layeroffset, "layer")
                        Else
                            .layeroffset = .layer2d & "_offset"
                            keycode = keycode + test_entry_validity(.layeroffset, "layer")
                        End If

                        .labelname = "surveypoint"

                        ' Only rows with no failed field are appended. A row with any failure is
                        ' reported and left out.
                        If keycode = 0 Then
                            NUMRECORDS = NUMRECORDS + 1
                            ReDim Preserve KEYRECORDS(NUMRECORDS)
                            KEYRECORDS(NUMRECORDS) = keyrecord
                            ' An empty point style falls back to the "surveypoint" block.
                            If KEYRECORDS(NUMRECORDS).pointstyle = "" Then
                                KEYRECORDS(NUMRECORDS).pointstyle = "surveypoint"
                            End If
                        Else

                            MsgBox("An Entry in the SDB is Invalid : " & Chr(13) & Chr(10) & Line1 & Chr(13) & Chr(10) & "It has been ommitted from the table.")


                        End If

                    End With
                End If
            Catch
            End Try

        Loop

        FileClose(1)
        ' Sorting by code, ignoring case, puts a code before every longer code that starts with
        ' it. Setkeyrecord relies on this to end on the longest matching prefix.
        Array.Sort(KEYRECORDS, New Points_CompareCodes)

        GETTEMFILENAMES()

    End Sub
    ''' <summary>
    ''' Fills template_filenames with the uppercased base names of the .TEM files in the TEMPLATES
    ''' folder under StringerData, sorted.
    ''' </summary>
    Public Sub GETTEMFILENAMES()
        Dim tempnam As Object
        Dim i As Short
        Dim folderobj As Object
        Dim Folder As Object
        Dim folderFiles As Object

        ' templatedirectory only gets a default here; the files listed always come from
        ' StringerData & "TEMPLATES".
        If templatedirectory = "" Then templatedirectory = StringerData & "templates\"
        template_filenames = New List(Of String)

        ' Late-bound FileSystemObject; GetFOLDER throws when the folder is missing. That case
        ' shows a message and leaves the freshly created list empty.
        folderobj = CreateObject("Scripting.FileSystemObject")

        Try
            folderFiles = folderobj.GetFOLDER(StringerData & "TEMPLATES")
        Catch
            MsgBox("The Template Folder can not be Found : " & Chr(13) & Chr(10) & StringerData & "TEMPLATES")
            Exit Sub
        End Try


        Folder = folderFiles.Files
        i = -1
        For Each folderitem In Folder

            tempnam = UCase(folderitem.Name)

            ' Example: "Kerb.tem" becomes "KERB" in the list.
            If Right(tempnam, 4) = ".TEM" Then
                i = i + 1
                template_filenames.Add(Left(tempnam, Len(tempnam) - 4))
            End If
        Next
        template_filenames.Sort()
    End Sub
    ''' <summary>
    ''' Returns 0 when the value is acceptable for the given kind and 1 when it is not, so callers
    ''' can add the results. Case labels match regardless of case, so "layer" selects "LAYER" and
    ''' "real" selects "REAL". An unknown kind always counts as a failure.
    ''' </summary>
    Public Function test_entry_validity(inputvalue As Object, typeofentry As String) As Short
        Dim keycode As Short
        Select Case typeofentry

            Case "LAYER"
                Try

                    ' The Teigha validator throws for a name it rejects; the catch turns that into
                    ' a failure.
                    Teigha.DatabaseServices.SymbolUtilityServices.ValidateSymbolName(inputvalue, False)
                    keycode = 0
                Catch
                    keycode = 1
                End Try

            Case "text_canbeempty"
                If inputvalue = "" Then
                    keycode = 0
                ElseIf inputvalue = "<none>" Then
                    keycode = 0
                Else
                    Try
                        Teigha.DatabaseServices.SymbolUtilityServices.ValidateSymbolName(inputvalue, False)
                        keycode = 0
                    Catch
                        keycode = 1
                    End Try

                End If

            Case "INTEGER"
                ' An integer must be numeric with no decimal point: "3" passes, while "3.0" and ""
                ' fail.
                If IsNumeric(inputvalue) Then
                    If InStr(inputvalue, ".") > 0 Then
                        keycode = 1
                    Else
                        keycode = 0
                    End If
                Else
                    keycode = 1
                End If

            Case "REAL"
                ' Any numeric text passes, for example "1.5" or "-2".
                If IsNumeric(inputvalue) Then


                    keycode = 0
                Else
                    keycode = 1
                End If

            Case Else
                keycode = 1
        End Select
        test_entry_validity = keycode
    End Function
    ''' <summary>
    ''' Shows an open dialog for SDB files and returns the chosen path in upper case.
    ''' </summary>
    Public Function getkeyfile() As String
        Dim filename As String
        ' With no current SDB the dialog starts in the CORRELATION folder under StringerData;
        ' otherwise it starts at the current file.
        If Len(stringerdb) = 0 Then
            filename = StringerData & "CORRELATION\"
        Else
            filename = stringerdb
        End If



        Dim strValue As String
        Dim defaultValue As String
        Dim strResult As String
        Dim dialogresult2 As DialogResult
        Dim frm As New Form_keydescrip_form
        frm.cd_SELECTSDBOpen.InitialDirectory = filename
        ' The file name is cleared first, so a cancelled dialog returns an empty string through
        ' the final assignment.
        frm.cd_SELECTSDBOpen.FileName = ""
        frm.cd_SELECTSDBOpen.Filter = sdb_Filter
        dialogresult2 = frm.cd_SELECTSDBOpen.ShowDialog()
        If dialogresult2 = DialogResult.OK Then

        Else
            getkeyfile = ""
        End If
        getkeyfile = UCase(frm.cd_SELECTSDBOpen.FileName)
        frm.Close()
    End Function
    ''' <summary>
    ''' Re-evaluates each point against the key table: it removes its symbol, looks up the key
    ''' record from the description and swaps the point block when the style differs. It then
    ''' updates attributes and the layer and reloads the point list at the end. With completerefresh
    ''' False it works only on the points already in pointsarray.
    ''' </summary>
    Public Sub REFRESH_POINTS(Optional completerefresh As Boolean = True)
        Dim rowarray As Object
        Dim i As Object
        Dim actual_desc As String
        Dim attributestring As String
        Dim pc As Integer
        Dim j As Long

        Try
            ' A missing or empty point collection ends the refresh at once.
            If all_pointsarray Is Nothing = True Then Exit Sub
            If all_pointsarray.Count = 0 Then Exit Sub
        Catch
            Exit Sub
        End Try
        Try
            curscale = currentscale()
            pc = all_pointsarray.Count - 1
        Catch ex As Exception

            Debug.Print(ex.ToString)

        End Try
        attributestring = "0.000"
        If completerefresh = True Then
            ' A complete refresh rebuilds pointsarray from every point in all_pointsarray.
            pointsarray = New ArrayList
            For Each aecpoint In all_pointsarray.Values.ToList

                pointsarray.Add(aecpoint)

            Next
        End If

        Try
            For j = 0 To pointsarray.Count - 1

                point = pointsarray(j)
                ' DELETE_X_SYMBOL keeps the old rotation in the point's xdata before the key
                ' record is looked up again.
                DELETE_X_SYMBOL(point)
                ' Defaults to three decimals unless the block has a num_decimals attribute.
                point.num_decimals = 3
                rowarray = point.blockref.GetAttributes

                For i = 0 To UBound(rowarray)
                    Select Case rowarray(i).TagString

                        Case "Description"
                            actual_desc = Trim(UCase(rowarray(i).textString))
                            checkifstring(actual_desc)
                            ' Setkeyrecord works on curcodeonly after checkifstring has processed
                            ' the description, and it sets the global keyrecord used below.
                            Setkeyrecord(curcodeonly)
                        Case "num_decimals"
                            point.num_decimals = rowarray(i).textstring
                    End Select
                Next

                ' When the key's point style differs from the current block name, the block is
                ' deleted and re-added with the new style. The decimals are then read from the new
                ' block's attributes.
                If keyrecord.pointstyle <> point.blockref.Name Then
                    point.blockref.Delete()


                    point.pointstyleblock = keyrecord.pointstyle
                    stringer_addpoint(point)

                    rowarray = point.blockref.GetAttributes
                    For i = 0 To UBound(rowarray)
                        Select Case rowarray(i).TagString

                            Case "num_decimals"

                                point.num_decimals = rowarray(i).textstring

                        End Select
                    Next

                End If
                Select Case point.num_decimals
                    Case 0
                        attributestring = "0"
                    Case 1 To 5
                        attributestring = "0." & Left("0000000", point.num_decimals)
                    Case Else
                        attributestring = "0.000"
                End Select


                update_attributes(point, False)

                checkifstring(actual_desc)
                ' The point layer is created with color 7 when needed, and the block is moved onto
                ' it.
                CreateLayer(keyrecord.ptlayer, 7)
                point.blockref.Layer = keyrecord.ptlayer

            Next
        Catch ex As Exception
            Debug.Print(Err.Description)
        End Try

        get_all_blockpts()
    End Sub
    ''' <summary>
    ''' Reloads all points, sets each point block's X, Y and Z scale to the current drawing scale,
    ''' and replaces its symbol using the point's key record.
    ''' </summary>
    Public Sub REFRESH_POINTS_scale()
        Dim rowarray As Object
        Dim i As Object
        Dim actual_desc As String
        Dim attributestring As String
        Dim pc As Integer

        get_all_blockpts()

        If all_pointsarray Is Nothing = True Then Exit Sub
        If all_pointsarray.Count = 0 Then Exit Sub
        Dim textu As Object
        Dim objl As BricscadDb.AcadEntity

        Try
            curscale = currentscale()
            pc = all_pointsarray.Count - 1
        Catch ex As Exception
            Debug.Print(ex.ToString)

        End Try
        attributestring = "0.000"

        ' Each point has its own Try, so one failing point does not stop the others.
        For Each point In all_pointsarray.Values.ToList()
            Try


                DELETE_X_SYMBOL(point)

                rowarray = point.blockref.GetAttributes

                For i = 0 To UBound(rowarray)
                    Select Case rowarray(i).TagString
                        Case "Description"
                            actual_desc = Trim(UCase(rowarray(i).textString))
                            checkifstring(actual_desc)
                            Setkeyrecord(curcodeonly)
                    End Select

                Next
                point.blockref.XScaleFactor = curscale
                point.blockref.YScaleFactor = curscale
                point.blockref.ZScaleFactor = curscale
                ' Points whose key has no symbol name keep no symbol, since the old one was
                ' deleted above.
                If Len(keyrecord.symname) > 0 Then
                    insertsymbol(keyrecord.symname, point)
                End If
            Catch
                Debug.Print(Err.Description)
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Same rescale as REFRESH_POINTS_scale, but only for the points already in pointsarray and
    ''' without reloading them. One failure stops the remaining points.
    ''' </summary>
    Public Sub REFRESH_some_POINTS_scale()
        Dim rowarray As Object
        Dim i As Object
        Dim actual_desc As String
        Dim attributestring As String
        Dim pc As Integer
        Dim j As Long

        Try
            curscale = currentscale()
            pc = all_pointsarray.Count - 1
        Catch ex As Exception

            Debug.Print(ex.ToString)

        End Try
        attributestring = "0.000"


        Try
            For j = 0 To pointsarray.Count - 1
                point = pointsarray(j)

                DELETE_X_SYMBOL(point)
                rowarray = point.blockref.GetAttributes

                For i = 0 To UBound(rowarray)
                    Select Case rowarray(i).TagString
                        Case "Description"
                            actual_desc = Trim(UCase(rowarray(i).textString))
                            checkifstring(actual_desc)
                            Setkeyrecord(curcodeonly)
                    End Select

                Next

                point.blockref.XScaleFactor = curscale
                point.blockref.YScaleFactor = curscale
                point.blockref.ZScaleFactor = curscale
                If Len(keyrecord.symname) > 0 Then
                    insertsymbol(keyrecord.symname, point)
                End If
            Next
        Catch
            Debug.Print(Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' Moves the symbol linked to a point, and any blocks listed under STR-TREES, to the point's
    ''' easting and northing at Z 0. The point's xdata is read for the handles.
    ''' </summary>
    Public Sub update_X_SYMBOL(ByRef CURRENT_POINT As surveypoint)
        Dim relationassoc As Object
        Dim relationassoc2 As Object
        Dim reldata(2) As Double
        reldata(0) = CURRENT_POINT.Easting
        reldata(1) = CURRENT_POINT.Northing
        reldata(2) = 0

        Dim symbol_handle As String
        Dim aecsymblkref As AcadBlockReference

        Try
            ' Element 1 of the STR-SYMBOL xdata is the symbol handle. With no xdata or an empty
            ' handle a new symbol is inserted, using the global keyrecord, so the caller must have
            ' set it for this point.
            CURRENT_POINT.blockref.GetXData("STR-SYMBOL", relationassoc, relationassoc2)
            If Microsoft.VisualBasic.Information.IsArray(relationassoc2) Then
                symbol_handle = relationassoc2(1)
                If symbol_handle = "" Then
                    insertsymbol(keyrecord.symname, CURRENT_POINT)
                Else
                    aecsymblkref = App.ActiveDocument.HandleToObject(symbol_handle)
                    aecsymblkref.InsertionPoint = reldata
                End If
            Else
                insertsymbol(keyrecord.symname, CURRENT_POINT)
            End If
        Catch
        End Try

        Try
            ' Every element after the application name in STR-TREES is a handle, and each of those
            ' blocks is moved to the same point.
            CURRENT_POINT.blockref.GetXData("STR-TREES", relationassoc, relationassoc2)
            If Microsoft.VisualBasic.Information.IsArray(relationassoc2) Then
                For s3 = 1 To UBound(relationassoc2)
                    symbol_handle = relationassoc2(s3)
                    aecsymblkref = App.ActiveDocument.HandleToObject(symbol_handle)
                    aecsymblkref.InsertionPoint = reldata
                Next
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Deletes the symbol block linked to a point and rewrites STR-SYMBOL with an empty handle. The
    ''' rotation is kept so a later insertsymbol can reuse it.
    ''' </summary>
    Public Sub DELETE_X_SYMBOL(CURRENT_POINT As surveypoint)
        Dim relationassoc As Object
        Dim relationassoc2 As Object
        Dim symbol_handle As String
        Dim symbolrotation As Double
        Try
            ' A point without readable xdata is left untouched.
            CURRENT_POINT.blockref.GetXData("STR-SYMBOL", relationassoc, relationassoc2)
        Catch
            Exit Sub
        End Try
        If Microsoft.VisualBasic.Information.IsArray(relationassoc2) Then
            Dim aecsymblkref As AcadBlockReference
            ' If the handle no longer resolves, nothing is deleted and symbolrotation stays 0.
            Try
                symbol_handle = relationassoc2(1)

                aecsymblkref = App.ActiveDocument.HandleToObject(symbol_handle)
                symbolrotation = aecsymblkref.Rotation
                aecsymblkref.Delete()
            Catch
            End Try
            Dim reassoctype(2) As Short
            Dim reassocdata(2) As Object
            reassoctype(0) = 1001
            reassocdata(0) = "STR-SYMBOL"
            reassoctype(1) = 1000
            reassocdata(1) = ""
            reassoctype(2) = 1040
            ' The rotation already stored in the xdata wins; only a record without one takes the
            ' rotation of the deleted block.
            If UBound(relationassoc2) > 1 Then
                reassocdata(2) = relationassoc2(2)
            Else
                reassocdata(2) = symbolrotation
            End If
            CURRENT_POINT.blockref.SetXData(reassoctype, reassocdata)
            ' The rotation is also copied to the point so insertsymbol can pick it up.
            CURRENT_POINT.symbolrotation = reassocdata(2)

        End If
    End Sub
    ''' <summary>
    ''' Inserts the symbol block for a point using the global keyrecord. It sizes the symbol from
    ''' the scale flag and any size suffix, sets the rotation, then records the new handle and
    ''' rotation in the point's STR-SYMBOL xdata.
    ''' </summary>
    Public Sub insertsymbol(ByRef symbolname As String, ByRef CURRENTPOint As surveypoint)
        Dim i As Object


        ' An empty symbol name means the key has no symbol.
        If symbolname = "" Then
            Exit Sub
        End If

        Dim relationassoc As Object
        Dim relationassoc2 As Object

        ' A zero scale is replaced by currentscale, and by 0.2 if that is also zero.
        If curscale = 0 Then
            curscale = currentscale
            If curscale = 0 Then
                curscale = 0.2
            End If
        End If
        On Error Resume Next
        ' A symbol layer that cannot be created falls back to layer "0".
        If CreateLayer(keyrecord.symlayer, 7) = False Then keyrecord.symlayer = "0"


        ' Each pair differs by 16, and within a pair the low bits choose the factors multiplied
        ' together: 1 for the S parameter from the description, 2 for scfix, 4 for curscale.
        ' Example: flag 14 = 8 + 2 + 4 gives scfix times curscale, so scfix 2 with curscale 0.5
        ' gives 1.
        Select Case keyrecord.scflag

            Case 9, 25

                CURSYMSCALE = GETPARAM(CURRENTPOint.Rawdescription, "S")

            Case 10, 26

                CURSYMSCALE = keyrecord.scfix

            Case 11, 27

                CURSYMSCALE = GETPARAM(CURRENTPOint.Rawdescription, "S") * keyrecord.scfix

            Case 12, 28
                CURSYMSCALE = curscale

            Case 13, 29
                CURSYMSCALE = GETPARAM(CURRENTPOint.Rawdescription, "S") * curscale

            Case 14, 30
                CURSYMSCALE = keyrecord.scfix * curscale

            Case 15, 31
                CURSYMSCALE = GETPARAM(CURRENTPOint.Rawdescription, "S") * keyrecord.scfix * curscale


        End Select

        Dim xchar As String = ""
        Dim sizething() As String
        Dim xval As Double = 1
        Dim yval As Double = 1

        If CURSYMSCALE = 0 Then CURSYMSCALE = curscale
        Dim intval As Integer = 0
        ' A description containing the code followed by ".S" sets a width and height. With code
        ' "TREE", "TREE.S3x2 OAK" gives xval 3 and yval 2, and "TREE.S4" gives 4 for both. A width
        ' of 0 becomes 1.
        intval = InStr(CURRENTPOint.Rawdescription, curcodeonly & ".S")
        If intval > 0 Then
            If Len(CURRENTPOint.Rawdescription) >= intval + Len(curcodeonly & ".S") Then
                xchar = Mid(CURRENTPOint.Rawdescription, intval + Len(curcodeonly & ".S"))
                If InStr(xchar, " ") > 0 Then xchar = Mid(xchar, 1, InStr(xchar, " "))
                sizething = Split(xchar, "x")
                xval = Val(sizething(0))

                If xval = 0 Then xval = 1

                If UBound(sizething) > 0 Then
                    yval = Val(sizething(1))
                Else
                    yval = xval
                End If

            End If
        End If


        ' Both sizes are then multiplied by the symbol scale. With CURSYMSCALE 0.5, "3x2" inserts
        ' at X 1.5 and Y 1.0; Z uses the symbol scale alone.
        xval = xval * CURSYMSCALE
        yval = yval * CURSYMSCALE

        symrotation = 0

        ' A rotation kept in the xdata (element 2) becomes the point's stored rotation.
        CURRENTPOint.blockref.GetXData("STR-SYMBOL", relationassoc, relationassoc2)

        If relationassoc2 Is Nothing = True Then
        Else
            If UBound(relationassoc2) > 1 Then
                CURRENTPOint.symbolrotation = relationassoc2(2)

            End If
        End If

        ' With a rotation parameter the angle is read from the description, and the stored
        ' rotation is set to -9999 so it is not used.
        If keyrecord.rotparam > 0 Then
            symrotation = GETPARAM(CURRENTPOint.Rawdescription, "R")
            CURRENTPOint.symbolrotation = -9999
        End If

        ' A fixed rotation is added to the angle; otherwise a stored rotation above -999 is
        ' reused. Example: rotation parameter 45 in "TREE 45" plus rotfix 10 gives 55.
        If keyrecord.rotfix <> 0 Then
            symrotation = symrotation + keyrecord.rotfix
        Else
            If CURRENTPOint.symbolrotation > -999 Then
                symrotation = CURRENTPOint.symbolrotation
            End If
        End If

        ' The angle is 90 minus the value in degrees, so 0 gives 90 and 30 gives 60. The
        ' unconverted value is what goes into the STR-SYMBOL xdata below.
        Dim ROTATIONANGLE As Double = 90 - symrotation
        CURRENTPOint.symbolrotation = symrotation

        ' Converted to radians for InsertBlock; 60 degrees gives about 1.047.
        ROTATIONANGLE = ROTATIONANGLE * pi / 180
        On Error Resume Next
        blockexists = False
        ' Checks whether the symbol block is already defined in the drawing; the collection is
        ' zero-based.
        For i = 1 To App.ActiveDocument.Blocks.Count
            If App.ActiveDocument.Blocks.Item(i - 1).Name = symbolname Then
                blockexists = True
                Exit For
            End If
        Next i

        insertionpnt(0) = CURRENTPOint.Easting
        insertionpnt(1) = CURRENTPOint.Northing
        insertionpnt(2) = 0

        ' An undefined symbol is inserted from blockdirectory plus the name plus ".dwg". A failure
        ' there jumps to errup, which leaves the point's xdata untouched.
        If blockexists = False Then
            xsymbolname = blockdirectory & symbolname & ".dwg"

            Err.Clear()
            On Error GoTo errup
            symbolRefObj = App.ActiveDocument.ModelSpace.InsertBlock(insertionpnt, xsymbolname, xval, yval, CURSYMSCALE, ROTATIONANGLE)

        Else

            symbolRefObj = App.ActiveDocument.ModelSpace.InsertBlock(insertionpnt, symbolname, xval, yval, CURSYMSCALE, ROTATIONANGLE)

        End If
        ' Resume Next from above is still active in the branch for a defined block, so a failed
        ' insert there does not stop the method.
        symbolRefObj.Layer = keyrecord.symlayer

        ' DELETE_X_SYMBOL and update_X_SYMBOL read back the handle from element 1 and the rotation
        ' from element 2.
        xdatatype(0) = 1001
        xdata(0) = "STR-SYMBOL"
        xdatatype(1) = 1000
        xdata(1) = symbolRefObj.Handle
        xdatatype(2) = 1040
        xdata(2) = CURRENTPOint.symbolrotation

        CURRENTPOint.blockref.SetXData(xdatatype, xdata)

        On Error GoTo 0

        Exit Sub

errup:
        Err.Clear()
        On Error Resume Next
        ' After a failed insert from file, the kept scale goes back to the drawing scale.
        CURSYMSCALE = curscale

    End Sub

    ''' <summary>
    ''' Reads the number after the first space of the trimmed description. Example: "TREE 2.5" gives
    ''' 2.5 and "TREE 3x2" gives 3. When no number is found, "S" gives 1 and "R" gives 0, so a scale
    ''' parameter is never 0.
    ''' </summary>
    Public Function GETPARAM(ByRef CURRENTCODE As String, typeofdata As String) As Double
        Dim txt As String
        Dim sp1 As Integer
        txt = Trim(CURRENTCODE)
        sp1 = InStr(txt, " ")
        If sp1 > 0 Then
            GETPARAM = Val(Mid(txt, sp1 + 1))

        Else
            GETPARAM = 0
        End If

        If GETPARAM = 0 Then
            Select Case typeofdata
                Case "R"
                    GETPARAM = 0
                Case "S"
                    GETPARAM = 1
            End Select
        End If
    End Function


    ''' <summary>
    ''' Sets the global keyrecord to the record whose code is the longest prefix of the given code
    ''' and returns True. Because KEYRECORDS is sorted, later prefix matches are longer. Example:
    ''' with codes T, TR and TREE, "TREE5" matches all three and keeps TREE; an exact match stops
    ''' the search.
    ''' </summary>
    Public Function Setkeyrecord(ByRef codetolookfor As String) As Boolean
        Dim i As String

        Dim notfoundkey As Boolean = True

        ' A table that is not loaded or is empty is reloaded before the search.
        If KEYRECORDS Is Nothing OrElse NUMRECORDS < 0 Then
            get_xdata_sdb("")
            get_kdfrecords()
        End If
        For recordnum = 0 To NUMRECORDS
            i = UCase(KEYRECORDS(recordnum).code)
            If i = Mid(codetolookfor, 1, Len(i)) Then
                keyrecord = KEYRECORDS(recordnum)
                notfoundkey = False
                If codetolookfor = i Then Exit For
            End If
        Next recordnum
        If notfoundkey = True Then

            ' When nothing matches, the first record is copied and only the listed fields are
            ' replaced, so fields such as the scale flag and symbol layer come from that first
            ' record. The result is False.
            If NUMRECORDS >= 0 Then keyrecord = KEYRECORDS(0) Else keyrecord = New keyrecord_structure
            With keyrecord
                .contour = 0
                .symname = ""
                .ptlayer = "Unassigned"
                .pointstyle = "surveypoint"
                .layer2d = "0"
                .layer3d = "0"
                .code = codetolookfor
                .descr = codetolookfor
            End With
            Return False
        Else
            Return True
        End If


    End Function
    ''' <summary>
    ''' Reshapes a picked four-vertex polyline into a rectangle whose centre line runs between the
    ''' middles of sides q0-q3 and q1-q2. Its width is the mean of those two side lengths.
    ''' </summary>
    Public Sub FIXRECTANGLE()
        Dim ipntv As Object
        Dim i As Object
        Dim q0() As Single
        Dim q1() As Single
        Dim q2() As Single
        Dim q3() As Single
        Dim d1 As Single
        Dim d2 As Single
        Dim d3 As Single
        Dim d4 As Single
        Dim d5 As Single
        Dim z As Double
        Dim f1 As Object
        Dim f2 As Object
        Dim f3 As Object

        App.ActiveDocument.Utility.GetEntity(acadpoly, ipntv, "Select Polyline : ")

        If acadpoly Is Nothing = True Then
            Exit Sub
        End If


        i = CObj(acadpoly).coordinates

        ReDim q0(2)
        ReDim q1(2)
        ReDim q2(2)
        ReDim q3(2)

        If UCase(acadpoly.ObjectName) = "ACDBPOLYLINE" Then
            numdims = 2
            numvertices = 2
            ' The coordinate count proves four vertices: 8 values for a lightweight polyline, 12
            ' for 2D and 3D polylines. numdims is the stride between vertices.
            If UBound(i) <> 7 Then
                MsgBox("Not a 4 sided figure")
                Exit Sub
            End If
        ElseIf UCase(acadpoly.ObjectName) = "ACDB2DPOLYLINE" Then
            numdims = 3
            numvertices = 2
            If UBound(i) <> 11 Then
                MsgBox("Not a 4 sided figure")
                Exit Sub
            End If
        ElseIf UCase(acadpoly.ObjectName) = "ACDB3DPOLYLINE" Then
            numdims = 3
            numvertices = 3
            If UBound(i) <> 11 Then
                MsgBox("Not a 4 sided figure")
                Exit Sub
            End If
            q0(2) = i(2)
            q1(2) = i(5)
            q2(2) = i(8)
            q3(2) = i(11)
        End If

        q0(0) = i(0)
        q0(1) = i(1)

        q1(0) = i(numdims)

        q1(1) = i(numdims + 1)

        q2(0) = i(numdims * 2)

        q2(1) = i(numdims * 2 + 1)
        q3(0) = i(numdims * 3)

        q3(1) = i(numdims * 3 + 1)

        d1 = distance(q0, q1)

        d2 = distance(q1, q2)

        d3 = distance(q2, q3)

        d4 = distance(q3, q0)

        ' f1 and f2 are placed half a side length along sides q0-q3 and q1-q2, and z is the angle
        ' of the line joining them.
        f1 = polar(q0, ANGLEFROMXAXIS(q0, q3), d4 / 2)

        f2 = polar(q1, ANGLEFROMXAXIS(q1, q2), d2 / 2)

        z = ANGLEFROMXAXIS(f1, f2)

        ' Half the new width: sides of 4 and 6 give d5 = 2.5, so the rectangle is 5 wide.
        d5 = (d2 + d4) / 4
        f3 = polar(f1, z + (pi / 2), d5)

        ' The offset side is chosen so that the corner nearer the old q0 goes back into vertex 0,
        ' which keeps the vertex order. Only X and Y are rewritten; Z values stay.
        If distance(f3, q0) < distance(f3, q3) Then

            i(0) = f3(0)
            i(1) = f3(1)

            f3 = polar(f1, z - (pi / 2), d5)

            i(numdims * 3) = f3(0)
            i(numdims * 3 + 1) = f3(1)

            f3 = polar(f2, z + (pi / 2), d5)

            i(numdims) = f3(0)
            i(numdims + 1) = f3(1)

            f3 = polar(f2, z - (pi / 2), d5)

            i(numdims * 2) = f3(0)
            i(numdims * 2 + 1) = f3(1)

        Else

            i(numdims * 3) = f3(0)
            i(numdims * 3 + 1) = f3(1)

            f3 = polar(f1, z - (pi / 2), d5)

            i(0) = f3(0)
            i(1) = f3(1)

            f3 = polar(f2, z + (pi / 2), d5)

            i(numdims * 2) = f3(0)
            i(numdims * 2 + 1) = f3(1)

            f3 = polar(f2, z - (pi / 2), d5)

            i(numdims) = f3(0)
            i(numdims + 1) = f3(1)

        End If
        CObj(acadpoly).coordinates = i
    End Sub
    ''' <summary>
    ''' Stores the point back in all_pointsarray under its number and writes its raw description
    ''' into the Description or POINT_DESCRIPTION attribute.
    ''' </summary>
    Public Sub update_description_only(ByRef incomingsurveypoint As surveypoint)

        Dim attributearray As Object


        attributearray = incomingsurveypoint.blockref.GetAttributes
        all_pointsarray(incomingsurveypoint.Number) = incomingsurveypoint
        Dim i As Integer
        For i = 0 To UBound(attributearray)
            If attributearray(i).TagString = "Description" Or attributearray(i).TagString = "POINT_DESCRIPTION" Then
                attributearray(i).textstring = incomingsurveypoint.Rawdescription


            End If

        Next
    End Sub

    ''' <summary>
    ''' Splits a stringer polyline at the segment the user picked. Points after the pick get a new
    ''' code from scanforunique, and both codes are then joined again as separate strings.
    ''' </summary>
    Public Sub remove_polyline_segment()
        Dim objinters As Object
        Dim ipntv As Object
        Dim rowarray As Object
        Dim arraoftemp As Object
        Dim numbers As Long
        Dim stringer_text_description As String
        Dim pointexists1 As Boolean

        Dim P1(2) As Double
        Dim P2(2) As Double
        Dim p As Object

        Try
            App.ActiveDocument.Utility.GetEntity(acadpoly, ipntv, "Select Polyline : ")
        Catch
            Exit Sub
        End Try

        If acadpoly Is Nothing = True Then Exit Sub
        If UCase(acadpoly.ObjectName) = "ACDBPOLYLINE" Then
            numdims = 2
            numvertices = 2

        ElseIf UCase(acadpoly.ObjectName) = "ACDB2DPOLYLINE" Then
            numdims = 3
            numvertices = 2
        ElseIf UCase(acadpoly.ObjectName) = "ACDB3DPOLYLINE" Then
            numdims = 3
            numvertices = 3

        Else
            MsgBox("Not a Polyline")
            Exit Sub
        End If


        p = CObj(acadpoly).coordinates
        ' The polyline must carry STRINGER-PTS xdata; element 1 is the string code.
        acadpoly.GetXData("STRINGER-PTS", objinters, rowarray)

        If Microsoft.VisualBasic.Information.IsArray(objinters) = True Then
            stringer_text_description = UCase(rowarray(1))
        Else
            MsgBox("Not a Stringer Polyline")
            Exit Sub
        End If

        numbers = -1
        ReDim pline_list_of_pts(-1)
        For Each point In all_pointsarray.Values.ToList

            ' Each word of a description is cut at its first "." or "," past the first character,
            ' so "KB.1 TREE" yields "KB" and "TREE". Points with any word equal to the code are
            ' collected.
            arraoftemp = Split(point.Rawdescription, " ")
            For z = 0 To UBound(arraoftemp)
                If InStr(arraoftemp(z), ".") > 1 Then arraoftemp(z) = Mid(arraoftemp(z), 1, InStr(arraoftemp(z), ".") - 1)
                If InStr(arraoftemp(z), ",") > 1 Then arraoftemp(z) = Mid(arraoftemp(z), 1, InStr(arraoftemp(z), ",") - 1)
                If arraoftemp(z) = stringer_text_description Then


                    numbers = numbers + 1
                    ReDim Preserve pline_list_of_pts(numbers)
                    pline_list_of_pts(numbers) = point
                End If
            Next
        Next

        pointexists1 = False

        checkifstring(stringer_text_description)
        Dim badcode As String = scanforunique(stringer_text_description)
        ' At least two points are needed to form a segment.
        If UBound(pline_list_of_pts) > 0 Then

            sortlistofpoints(pline_list_of_pts)


            P1(0) = pline_list_of_pts(0).Easting

            P1(1) = pline_list_of_pts(0).Northing
            For numbers = 1 To UBound(pline_list_of_pts)

                P2(0) = pline_list_of_pts(numbers).Easting
                P2(1) = pline_list_of_pts(numbers).Northing

                ' The pick lies on segment P1-P2 when the two distances through it add up to the
                ' segment length within 0.01. Every point from the second end of that segment
                ' onward is recoded, so with points 1 to 5 and a pick between 3 and 4, points 4
                ' and 5 change.
                If Abs(distance(P1, P2) - distance(P1, ipntv) - distance(P2, ipntv)) < 0.01 Then
                    For i = numbers To UBound(pline_list_of_pts)
                        newaecpoint = pline_list_of_pts(i)
                        newaecpoint.Rawdescription = Replace(newaecpoint.Rawdescription, stringer_text_description, badcode)
                        update_description_only(newaecpoint)
                        pline_list_of_pts(i) = newaecpoint
                    Next
                    pointexists1 = True
                    Exit For
                End If
                P1(0) = pline_list_of_pts(numbers).Easting
                P1(1) = pline_list_of_pts(numbers).Northing
            Next
            If pointexists1 = True Then
                ' joinbycode reads the global joincode, so each code is set just before its call.
                joincode = stringer_text_description
                joinbycode()
                joincode = badcode
                joinbycode()
            Else
                MsgBox("Segment not found")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Orders key records by code ignoring case; used to sort KEYRECORDS after loading.
    ''' </summary>
    Class Points_CompareCodes
        Implements System.Collections.IComparer


        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare


            Dim x1 As keyrecord_structure = x

            Dim y1 As keyrecord_structure = y

            Dim ciCompare As New System.Collections.CaseInsensitiveComparer
            Compare = ciCompare.Compare(x1.code, y1.code)

        End Function

    End Class
    ''' <summary>
    ''' Fixed-size layout: a 6-character number, three doubles for east, north and level, and a
    ''' 31-character code, marshalled as fixed arrays.
    ''' </summary>
    Public Structure carlsonrecord
        <VBFixedString(6), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=6)> Public number() As Char
        Public east As Double
        Public north As Double
        Public rl As Double
        <VBFixedString(31), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=31)> Public code() As Char

    End Structure
    ''' <summary>
    ''' One SDB row. Fields follow the file's column order from code to bltemplate, then
    ''' layeroffset; labelname is not in the file and is set on load.
    ''' </summary>
    Public Structure keyrecord_structure
        Public code As String
        Public descr As String
        Public ptlayer As String
        Public symname As String
        Public symlayer As String
        Public labelname As String
        Public scflag As Short
        Public scparam As Short
        Public scfix As Single
        Public rotparam As Short
        Public rotfix As Single
        Public contour As Short
        Public bline As Short
        Public layer2d As String
        Public layeroffset As String
        Public layer3d As String
        Public bltemplate As String
        Public pointstyle As String

    End Structure



    Public Structure structure_pointgroup
        Public pointgroupname As String
        Public includeraw As String
        Public excluderaw As String
        Public include_pointnumbers As String
        Public exclude_pointnumbers As String
        Public includeElev As String
        Public excludeElev As String
        Public pointstyle As String
        Public ordernumber As Short
        Public override_style As Short
        Public contouroverride As Short
    End Structure
    ''' <summary>
    ''' Returns the point with the next existing number above current_number, up to the number of
    ''' the last entry. Example: with numbers 1, 2 and 5, asking after 2 returns 5. When no higher
    ''' number exists, the first entry is returned.
    ''' </summary>
    Public Function get_next_point(current_number As Long) As surveypoint

        Dim p1 As surveypoint = all_pointsarray.First.Value
        Dim p2 As surveypoint = all_pointsarray.Last.Value
        Dim still_seq = True
        For ii = current_number + 1 To p2.Number
            Try

                ' A lookup for a missing number throws, and the loop moves on to the next number.
                p1 = all_pointsarray(ii)
                still_seq = False
            Catch
                Continue For
            End Try
            Exit For
        Next

        Return p1
    End Function
End Module

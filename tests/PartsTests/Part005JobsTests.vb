Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports AcadExtensionApplication
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports CadApp = Bricscad.ApplicationServices.Application

' Part 005's jobs as its commands run them in the host stand-in: each test starts on an empty drawing with a
' copy of the shipped data folder loaded as Initialize loads it (NUMERIC.dat, the key file, the templates),
' answers prompts from typed lines and message boxes from a list, and checks what the job leaves behind.
' A job behind the licence check is entered where its command goes on after the check.
Public Class Part005JobsTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    Private Shared ReadOnly Data As String = CopyData()
    Private ReadOnly shown As New List(Of String)
    Private answers As New Queue(Of String)

    ''' <summary>
    ''' A copy of the shipped data folder (found above the tests or the working folder), its NUMERIC.dat
    ''' pointing at the copy's symbols and key file.
    ''' </summary>
    Private Shared Function CopyData() As String
        Dim dirs As New List(Of String)
        For Each start As String In {Path.GetDirectoryName(GetType(Part005JobsTests).Assembly.Location), Environment.GetEnvironmentVariable("PWD")}
            Dim d As DirectoryInfo = If(start Is Nothing, Nothing, New DirectoryInfo(start))
            While d IsNot Nothing
                dirs.Add(Path.Combine(d.FullName, "005_AcadExtensionApplication", "data"))
                d = d.Parent
            End While
        Next
        Dim source As String = dirs.First(Function(d) Directory.Exists(d))
        Dim target As String = Path.Combine(Path.GetTempPath(), "p005data" & Guid.NewGuid().ToString("N"))
        ' cp keeps the folder's links (the spellings of one file or folder that the code uses).
        Process.Start("cp", "-a """ & source & """ """ & target & """").WaitForExit()
        File.WriteAllLines(Path.Combine(target, "NUMERIC.dat"), {"Int,3", "Max,50", "Tol,2", "FL,0", "Cogo," & target & "/SYMBOLS/",
                                                                  "Correlation," & target & "/CORRELATION/STANDARD.SDB"})
        Return target & "/"
    End Function

    ''' <summary>An empty drawing and the data folder read as at start-up.</summary>
    Public Sub New()
        sub_registry.App = CadApp.AcadApplication
        StringerData = Data
        StringerDatalocation = Data
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            For Each id As ObjectId In ms.Cast(Of ObjectId)().ToList()
                tr.GetObject(id, OpenMode.ForWrite).Erase()
            Next
            tr.Commit()
        End Using
        Answering(Sub() registry())
        get_all_blockpts()
        Typed()
        While Editor.ReadAnswer("") IsNot Nothing ' what an earlier command queued (SendCommand)
        End While
    End Sub

    Private Shared Sub Typed(ParamArray lines() As String)
        Editor.InputReader = New StringReader(String.Join(vbLf, lines) & vbLf)
    End Sub

    ''' <summary>
    ''' Runs act, answering each message box with the next reply (its first button when none is left) and each
    ''' file dialog with the next reply as the file; any other modal window is closed unless a dialog driver is set.
    ''' What they showed is kept in shown.
    ''' </summary>
    Private Sub Answering(act As Action, ParamArray replies() As String)
        answers = New Queue(Of String)(replies)
        Dim h As EventHandler = Sub(o, a)
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                        Dim all As List(Of Control) = Controls(f)
                                        Dim text As Object = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)
                                        If text Is Nothing AndAlso Not all.Any(Function(c) c.GetType().Name = "MWFFileView") Then
                                            If CadApp.DialogDriver Is Nothing Then shown.Add(f.Name) : f.Close()
                                            Continue For
                                        End If
                                        Dim reply As String = If(answers.Count > 0, answers.Dequeue(), "")
                                        shown.Add(If(text, f.Text).ToString())
                                        If text Is Nothing Then all.OfType(Of ComboBox)().Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = reply
                                        Dim buttons = all.OfType(Of Button)()
                                        Dim b As Button = buttons.FirstOrDefault(Function(x) {reply, "Open", "Save"}.Contains(x.Text.Replace("&", "")))
                                        If b Is Nothing Then b = buttons.First()
                                        b.PerformClick()
                                    Next
                                End Sub
        ' Mono's file dialog opens on the Desktop folder and, where it is missing, stops at a message first.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        AddHandler Application.Idle, h
        Try
            act()
        Finally
            RemoveHandler Application.Idle, h
        End Try
    End Sub

    Private Shared Function Controls(c As Control) As List(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x))).ToList()
    End Function

    Private Shared Function Model() As List(Of Entity)
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Return ms.Cast(Of ObjectId)().Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), Entity)).ToList()
        End Using
    End Function

    Private Shared Function Temp(extension As String, ParamArray lines() As String) As String
        Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
        File.WriteAllLines(name, lines)
        Return name
    End Function

    ''' <summary>COORDIN after its dialog: a P,E,N,Z,D file read and made into survey points.</summary>
    Private Sub Import(ParamArray lines() As String)
        rw5filename = Temp(".csv", lines)
        read_new_file("P,E,N,Z,D", "0")
        Answering(Sub() createnewpoints(rw5filename))
    End Sub

    Private Shared Function Handle(e As Entity) As String
        Return e.Handle.ToString()
    End Function

    Private Shared ReadOnly Site() As String = {"1,1000,5000,10.1,KERB1", "2,1010,5000.5,10.15,KERB1", "3,1020,5001,10.2,KERB1",
                                               "4,1000,5005,10.3,FE1", "5,1010,5005.5,10.35,FE1", "6,1005,5010,10.5,TREE"}

    ' STRC: a neutral field file becomes the raw (RW5) records that the coordinates form reduces.
    <Fact>
    Public Sub FieldFile_NeutralFileBecomesRawRecords()
        Dim rw5 As String = Path.ChangeExtension(Temp(".neu"), ".rw5")
        MOD_REDUCE_RW5.ht = 0
        convert_neutral(Temp(".neu", "ST,STN1,1.5", "XY,ID=101,E=1000,N=5000,H=10.5"), rw5)
        Assert.Equal({"LS,HI 1.500,HR 0.000", "SP ,PN 101,E 1000.0000,N 5000.0000,EL 10.5000,--"}, File.ReadAllLines(rw5).Skip(2).ToArray())
    End Sub

    ' STRC on a small RW5 job (two control points, eight shots, point 4 shot twice): EP7 is replaced by ED7 in all
    ' codes, then the coordinates form is answered from lines as the runner answers it, and closed.
    Private Shared Sub Strc(ParamArray lines() As String)
        Strc(Nothing, lines)
    End Sub

    Private Shared Sub Strc(driver As Action(Of Form), ParamArray lines() As String)
        Dim rw5 As String = Temp(".rw5", "SP,PN100,N 5000.0000,E 1000.0000,EL 100.0000,--STN", "SP,PN101,N 5100.0000,E 1000.0000,EL 100.0000,--STN",
            "BK,OP100,BP101,BS0.00000,BC0.00000", "LS,HI 1.500,HR 1.500", "SS,OP100,FP1,AR90.00000,ZE90.00000,SD10.0000,--EP7",
            "SS,OP100,FP2,AR95.00000,ZE90.00000,SD20.0000,--EP7", "SS,OP100,FP3,AR45.00000,ZE90.00000,SD14.1421,--TREE",
            "SS,OP100,FP4,AR135.00000,ZE90.00000,SD12.0000,--FE12", "SS,OP100,FP5,AR180.00000,ZE90.00000,SD8.0000,--KERB1",
            "SS,OP100,FP6,AR200.00000,ZE90.00000,SD9.0000,--10201", "SS,OP100,FP7,AR220.00000,ZE90.00000,SD11.0000,--10201",
            "SS,OP100,FP4,AR135.00100,ZE90.00000,SD12.0010,--FE12")
        Typed({rw5, "cmd_replace", "txt_searchfor=EP7", "txt_replace=ED7", "cmd_txtrep_proceed", "cmd_automatic"}.Concat(lines).Concat({""}).ToArray())
        CadApp.DialogDriver = If(driver, AddressOf CadHost.Dialogs.Drive)
        Try
            Call New Stringer_Function_calls().STRINGER_CONNECT()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
    End Sub

    ' STRC: after a replace the undo button shows, and it gives the records their codes back.
    <Fact>
    Public Sub FieldFile_ReplaceUndone()
        Strc("CMD_UNDO_PREV")
        Assert.Equal({"EP7", "EP7"}, {surveyrec(6, 4), surveyrec(6, 5)})
    End Sub

    ' STRC: CSV on the Options page writes the coordinates of the records as they are, the replaced codes too.
    <Fact>
    Public Sub FieldFile_CsvHasTheCurrentCodes()
        Strc("Command3")
        Assert.Equal(2, File.ReadAllLines(StringerData & "stringertemp_COORDS.csv").Count(Function(l) l.EndsWith(",ED7")))
    End Sub

    ' STRC: Replace Numeric gives the codes with a number in replcodes.txt that number (FE to 5: FE12 is 00512); To
    ' Note then comments out the row selected in the grid (row 7), not the setup's control point in row 0.
    <Fact>
    Public Sub FieldFile_ReplaceNumericThenToNoteOnTheSelectedRow()
        Strc(Sub(f)
                 Dim grid = f.Controls.Find("listrecords", True).OfType(Of DataGridView)().FirstOrDefault()
                 If grid IsNot Nothing Then grid.CurrentCell = grid.Rows(7).Cells(0)
                 CadHost.Dialogs.Drive(f)
             End Sub, "ToolStripMenuItem27", "delete")
        Assert.Equal({"Note", "Coord"}, {surveyrec(0, 7), surveyrec(0, 0)})
        Assert.EndsWith(",00512", surveyrec(6, 7))
    End Sub

    ' An FC field file converted: the station and its shot come out as rw5 records.
    <Fact>
    Public Sub FieldFile_TopconBecomesRawRecords()
        Dim rw5 As String = Path.ChangeExtension(Temp(".fc"), ".rw5")
        converttopcon_1(Temp(".fc", "x_'STN1_(DESC_)1.500xxxxx", "x_+101_ c+00010000b+0900000a+0450000_*KERB_,1.600xxxxx", "x_'STN2_(DESC_)1.500xxxxx"), rw5)
        Dim lines As String() = File.ReadAllLines(rw5).Skip(2).ToArray()
        Assert.Equal({"--New Station Setup DESC", "BK ,OP STN1,BP,BS0.0,BC0.0", "LS,HI 1.500", "LS,HR 1.600", "SS,OP STN1,FP 101,AR045.0000,ZE090.0000,SD010.00000,--KERB"}, lines.Take(5).ToArray())
    End Sub

    ' A DC field file whose shot is held when a backsight record follows: the shot is written before the backsight.
    <Fact>
    Public Sub FieldFile_DcShotBeforeABacksightIsKept()
        Dim rw5 As String = Path.ChangeExtension(Temp(".dc"), ".rw5")
        convertdc(Temp(".dc", "79  " & "STN1".PadRight(16) & "101".PadRight(16) & "10.000".PadRight(16) & "90.0000".PadRight(16) & "45.0000".PadRight(16) & "KERB",
                       "E1  " & "STN1".PadRight(16) & "BS1".PadRight(13) & "0.0000".PadRight(19) & "0.0000"), rw5)
        Dim lines As String() = File.ReadAllLines(rw5).Skip(2).ToArray()
        Assert.Equal(2, lines.Length)
        Assert.StartsWith("SS,OP STN1,FP101,", lines(0))
        Assert.EndsWith(",--KERB", lines(0))
        Assert.StartsWith("BK ,OP STN1,BPBS1,", lines(1))
    End Sub

    ' An SDR field file's setup record: its elevation keeps all its digits.
    <Fact>
    Public Sub FieldFile_SdrSetupKeepsTheLastDigitOfItsElevation()
        Dim rw5 As String = Path.ChangeExtension(Temp(".sdr"), ".rw5")
        Answering(Sub() convertsdr(Temp(".sdr", "00NMSDR2  V03-05    05-Sep-80 13:48 111121", "02TP1000  5000.000  1000.000   228.989     1.550STN"), rw5))
        Assert.Equal({"--00NMSDR2  V03-05    05-Sep-80 13:48 111121", "LS,HI 1.550", "SP ,PN 1000,E 5000.0000,N 1000.0000,EL 228.9890,--STN"},
                     File.ReadAllLines(rw5).Skip(2).ToArray())
    End Sub

    ' STRC with two control points kept from a control file: both go into the reduction as control.
    <Fact>
    Public Sub FieldFile_ControlFilePointsAllKept()
        Dim a As New SA_POINTS.surveypoint With {.Number = 200, .Easting = 900, .Northing = 5000, .Rawdescription = "CP"}
        Dim b As New SA_POINTS.surveypoint With {.Number = 201, .Easting = 900, .Northing = 5100, .Rawdescription = "CP"}
        MOD_REDUCE_RW5.xcontrol_pts = {a, b}
        MOD_REDUCE_RW5.num_xctl = 1
        Try
            Strc("TabControl1=2")
        Finally
            MOD_REDUCE_RW5.num_xctl = -1
        End Try
        Assert.Equal({200L, 201L}, MOD_REDUCE_RW5.control_pts.Take(2).Select(Function(p) p.Number).ToArray())
    End Sub

    ' STRC on a job whose control point is set twice and whose last point is noted only "Replaced point ID 4": the file is
    ' read to its end, and the first setting, made a note, keeps its code.
    <Fact>
    Public Sub FieldFile_ReplacedPointWithNoCodeAndAPointSetTwice()
        Typed(Temp(".rw5", "SP,PN100,N 5000.0000,E 1000.0000,EL 100.0000,--STN", "SP,PN100,N 5000.0000,E 1000.0000,EL 100.0000,--STN2",
                   "SP,PN5,N 5000.0000,E 1000.0000,EL 10.0000,--Replaced point ID 4"), "")
        CadApp.DialogDriver = AddressOf CadHost.Dialogs.Drive
        Try
            Call New Stringer_Function_calls().STRINGER_CONNECT()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
        Assert.Equal({"Coord", "4", "10.000"}, {surveyrec(0, 2), surveyrec(1, 2), surveyrec(4, 2)})
        Assert.Equal("Coord,100,1000.000,5000.000,100.000,,STN", surveyrec(6, 0))
    End Sub

    ' A Trimble job whose shots carry negative offsets: a radial one shortens the distance, a tangential one turns
    ' the angle to the left.
    <Fact>
    Public Sub FieldFile_TrimbleNegativeOffsetsAreApplied()
        Dim rw5 As String = Path.ChangeExtension(Temp(".job"), ".rw5")
        convert_trimble_job(Temp(".job", "05101", "0790.0000", "0890.0000", "0910.000", "70 -2.000",
                                 "05102", "0790.0000", "0890.0000", "0910.000", "71 -2.000"), rw5)
        Dim shots As String() = File.ReadAllLines(rw5).Where(Function(l) l.StartsWith("SS,")).ToArray()
        Assert.Equal(2, shots.Length)
        Assert.Contains(",FP 101,AR90.0000,ZE90.00000,SD8,", shots(0))
        Assert.Contains(",FP 102,AR78.41242,ZE90.00000,SD10.198", shots(1))
    End Sub

    ' A neutral file with a decimal-degree note, then one without: the second file's angles are taken as they are.
    <Fact>
    Public Sub FieldFile_NeutralDecimalDegreesOnlyInTheirOwnFile()
        Dim rw5 As String = Path.ChangeExtension(Temp(".neu"), ".rw5")
        convert_neutral(Temp(".neu", "NO,ANG=DECDEG", "SS,ID=1,HA=90.5,VA=90,SD=10"), rw5)
        Assert.Contains(File.ReadAllLines(rw5), Function(l) l.Contains(",FP1,AR90.3000,"))
        convert_neutral(Temp(".neu", "SS,ID=2,HA=90.5,VA=90,SD=10"), rw5)
        Assert.Contains(File.ReadAllLines(rw5), Function(l) l.Contains(",FP2,AR90.5000,"))
    End Sub

    ' The CSV, CRD and Carlson converters fill the coordinates list and leave the coordinates form open.
    Private Sub Coordinates(convert As Action)
        Try
            Answering(convert)
        Finally
            Stringer_globals.FORM_COORDS1.Hide()
        End Try
    End Sub

    ' A PENZ CSV file with a header line stops at it with a message; the next file then reads.
    <Fact>
    Public Sub FieldFile_EnzAfterAFileWithAHeaderLine()
        Coordinates(Sub() convert_ENZ(Temp(".csv", "PN,EASTING,NORTHING,LEVEL,CODE", "1,1000,5000,10,KERB"), ""))
        Coordinates(Sub() convert_ENZ(Temp(".csv", "2,1010,5000,11,KERB"), ""))
        Assert.Equal({"Error with CSV file"}, shown.ToArray())
        Assert.Equal({"2"}, vectors.Select(Function(v) v.stn).ToArray())
    End Sub

    ' A PNEZ CSV file with a header line raises at it; the next file then reads.
    <Fact>
    Public Sub FieldFile_NezAfterAFileWithAHeaderLine()
        Assert.ThrowsAny(Of Exception)(Sub() Coordinates(Sub() convert_NEZ(Temp(".csv", "PN,NORTHING,EASTING,LEVEL,CODE", "1,5000,1000,10,KERB"), "")))
        Coordinates(Sub() convert_NEZ(Temp(".csv", "2,5000,1010,11,KERB"), ""))
        Assert.Equal({"2"}, vectors.Select(Function(v) v.stn).ToArray())
    End Sub

    ' A Carlson RTK file that ends on a point line with no date or time after it: that last point is kept too.
    <Fact>
    Public Sub FieldFile_CarlsonLastPointWithNoNotesKept()
        Coordinates(Sub() convert_carlsonrw(Temp(".rw5", "GPS,PN1,LA0,LN0,EL0,--KERB", "--GS,PN1,N 5000.0,E 1000.0,EL 10.0,--KERB", "--DT06-21-2003",
                                                  "--TM10:00:00", "GPS,PN2,LA0,LN0,EL0,--FE", "--GS,PN2,N 5010.0,E 1000.0,EL 11.0,--FE"), ""))
        Assert.Equal({"1", "2"}, vectors.Select(Function(v) v.stn).ToArray())
        Assert.Equal("FE", coordin_reduced_pts(1).Rawdescription)
    End Sub

    ' COORDIN: each point is a surveypoint block on its code's layer with its number, code and level.
    <Fact>
    Public Sub Import_PointsFileMakesSurveyPointsOnTheirCodeLayers()
        Import(Site)
        Dim pts = Model().OfType(Of BlockReference)().ToList()
        Assert.Equal(6, pts.Count)
        Assert.Equal({"KERB_PT", "KERB_PT", "KERB_PT", "FE_PT", "FE_PT", "TREES_PT"}, pts.Select(Function(p) p.Layer).ToArray())
        Assert.Equal(10.15, all_pointsarray(2).True_elevation)
        Assert.Equal("FE1", all_pointsarray(4).Rawdescription)
    End Sub

    ' str_create_point picks points with level and code; RENUM_PTS_BY_ADD then shifts the numbers of a selection.
    <Fact>
    Public Sub Points_PickedThenRenumberedByAdding()
        Typed("1000,5000", "12.5", "NS", "1005,5000", "13", "NS", "")
        Call New Stringer_Function_calls().create_point()
        get_all_blockpts()
        Assert.Equal({1L, 2L}, all_pointsarray.Keys.OrderBy(Function(k) k).ToArray())
        Assert.Equal(13.0, all_pointsarray(2).True_elevation)
        Typed("100", "all")
        Answering(Sub() Call New Stringer_Function_calls().RENUMBER_POINTS_BY_ADD())
        get_all_blockpts()
        Assert.Equal({101L, 102L}, all_pointsarray.Keys.OrderBy(Function(k) k).ToArray())
    End Sub

    ' str_replace_acad_points: every plain drawing point becomes a survey point.
    <Fact>
    Public Sub Points_PlainPointsReplacedBySurveyPoints()
        Dim ms As Object = sub_registry.App.ActiveDocument.ModelSpace
        ms.AddPoint(New Double() {1000, 5000, 10})
        ms.AddPoint(New Double() {1010, 5000, 11})
        Answering(Sub() Call New Stringer_Function_calls().call_replace_acad_points())
        Assert.Equal({"Done. Replaced 2 points"}, shown.ToArray())
        Assert.Equal(2, Model().OfType(Of BlockReference)().Count())
        Assert.Empty(Model().OfType(Of DBPoint)())
    End Sub

    ' ccu: the codes of the selected points go to upper case.
    <Fact>
    Public Sub Codes_ChangedToUpperCase()
        Import("1,1000,5000,10,kerb1 top", "2,1010,5000,10,fe1")
        Typed("all")
        changecaseupper()
        get_all_blockpts()
        Assert.Equal({"KERB1 TOP", "FE1"}, all_pointsarray.Values.Select(Function(p) p.Rawdescription).ToArray())
    End Sub

    ' replcodes with the shipped codes file: a code is replaced and the rest of the description stays.
    <Fact>
    Public Sub Codes_ReplacedFromTheCodesFileKeepTheRestOfTheDescription()
        Import("1,1000,5000,10,FE1 TOP", "2,1010,5000,10,KERB2")
        Answering(Sub() replcodes(), Data & "replcodes.txt")
        get_all_blockpts()
        Assert.Equal({"51 TOP", "102"}, {all_pointsarray(1).Rawdescription, all_pointsarray(2).Rawdescription})
    End Sub

    ' The key file: a code with its string number finds the record of the code.
    <Fact>
    Public Sub KeyFile_CodeWithStringNumberFindsItsRecord()
        Assert.Equal("KERB12", checkifstring("KERB12"))
        Assert.True(join_by_code.isstring)
        Assert.True(Setkeyrecord(curcodeonly))
        Assert.Equal("KERB_3D", keyrecord.layer3d)
        Assert.Equal(3, keyrecord.bline)
    End Sub

    ' jac: every code's points are joined into its strings (2D, 3D with the template's offsets), trees stay points.
    <Fact>
    Public Sub Join_AllStringsByCode()
        Import(Site)
        Answering(Sub() joinall())
        Dim lines = Model().Where(Function(e) TypeOf e Is Curve).Select(Function(e) e.Layer).ToList()
        Assert.Equal({"FENCE", "KERB", "KERB_3D", "KERB_INVERT", "KERB_INVERT_3D", "KERB_TOP", "KERB_TOP_3D"}, lines.OrderBy(Function(l) l).ToArray())
        Dim kerb As Polyline3d = Model().OfType(Of Polyline3d)().First(Function(p) p.Layer = "KERB_3D")
        Assert.Equal(10.2, kerb.EndPoint.Z, 6)
    End Sub

    ' js (behind the licence check): the picked points are joined into their codes' strings.
    <Fact>
    Public Sub Join_PickedPointsJoinedByCode()
        Import(Site)
        Typed("all")
        Answering(Sub() joinsomeselect())
        Assert.Contains("KERB_3D", Model().OfType(Of Curve)().Select(Function(c) c.Layer))
    End Sub

    ' strHandlersOn joins the plug-in to the drawing's events: a point erased by the ERASE command leaves its string,
    ' which is joined again without it.
    <Fact>
    Public Sub Join_ErasedPointLeavesItsString()
        Import(Site)
        Answering(Sub() joinall())
        Stringer_Function_calls.strHandlersOn()
        Dim point As BlockReference = Model().OfType(Of BlockReference)().Single(Function(b) b.Position.X = 1020)
        Answering(Sub() CadApp.DocumentManager.MdiActiveDocument.RunCommand("ERASE", Sub() sub_registry.App.ActiveDocument.HandleToObject(Handle(point)).Delete()))
        Dim kerb As Polyline = Model().OfType(Of Polyline)().Single(Function(p) p.Layer = "KERB")
        Assert.Equal(2, kerb.NumberOfVertices)
    End Sub

    ' JAC after an earlier JAC, on points with no string code: no string is drawn.
    <Fact>
    Public Sub Join_AllWithNoStringCodeDrawsNothing()
        Import(Site)
        Answering(Sub() joinall())
        For Each e As Entity In Model()
            sub_registry.App.ActiveDocument.HandleToObject(Handle(e)).Delete()
        Next
        Import("1,1000,5000,10,TREE", "2,1010,5000.5,10,TREE", "3,1020,5001,10,TREE")
        Answering(Sub() joinall())
        Assert.Empty(Model().OfType(Of Curve)())
    End Sub

    ' str_inverse_by_number: the bearing and distance from one point to another.
    <Fact>
    Public Sub Geometry_InverseBearingAndDistance()
        Import(Site)
        Dim output As New StringWriter()
        Editor.Output = output
        Typed("1", "3", "0")
        Try
            Call New Stringer_Function_calls().sub_str_inverse()
        Finally
            Editor.Output = Console.Out
        End Try
        Assert.Contains("From 1 to 3 : 87" & ChrW(176) & "08'15""  for  20.025", output.ToString())
    End Sub

    ' str_offset_dist: distance along and offset from a base line running east.
    <Fact>
    Public Sub Geometry_OffsetFromAnEastWestBaseLine()
        Typed("0,0", "10,0", "4,3", "")
        Answering(Sub() Call New Stringer_Function_calls().sub_str_offset_dist())
        Assert.Equal({"Distance along : 4.000" & vbCrLf & "Distance Offset : -3.000"}, shown.ToArray())
    End Sub

    ' Str_transform_coordinates: control points read from a file give the shift, which moves the drawing's points
    ' in easting, northing and level.
    <Fact>
    Public Sub Geometry_TransformByControlFile()
        Import(Site)
        transformation_results.control_point_data = get_points_from_file(Temp(".csv", "1,3000,8000,60.1,CP", "3,3020,8001,60.2,CP", "6,3005,8010,60.5,CP"), "PENZD")
        transformation_results.observed_point_data = {1L, 3L, 6L}.Select(Function(n) convert_between_point_styles_observed(all_pointsarray(n))).ToList()
        Answering(Sub() performtransformation())
        transformation_parameters = transformation_results.parameter_info
        transform_drawing_points()
        Assert.Equal(3010.0, all_pointsarray(2).Easting, 4)
        Assert.Equal(8000.5, all_pointsarray(2).Northing, 4)
        Assert.Equal(60.15, all_pointsarray(2).True_elevation, 4)
    End Sub

    ' FXR: a nearly square four-sided polyline is squared up.
    <Fact>
    Public Sub LineWork_FixRectangleSquaresUpAPolyline()
        Dim pl As Object = sub_registry.App.ActiveDocument.ModelSpace.AddLightWeightPolyline(New Double() {0, 0, 10, 0.2, 10, 10, 0, 10})
        pl.Closed = True
        Typed(pl.Handle & " 5,0.1")
        Answering(Sub() Call New Stringer_Function_calls().str_FIXRECTANGLE())
        Dim p As Polyline = Model().OfType(Of Polyline)().Single()
        Dim a = p.GetPoint2dAt(1) - p.GetPoint2dAt(0), b = p.GetPoint2dAt(2) - p.GetPoint2dAt(1)
        Assert.Equal(0, a.DotProduct(b), 6)
    End Sub

    ' dynamicsurface: the dynamic surface is turned off and on, kept in the drawing's stringerprofile data.
    <Fact>
    Public Sub Terrain_DynamicSurfaceTurnedOffAndOn()
        Dim cmds As New Stringer_Function_calls()
        Answering(Sub() cmds.sub_dynamicsurface())
        Assert.True(export_to_dtm_file.dumbdownsurface)
        Answering(Sub() cmds.sub_dynamicsurface())
        Assert.False(export_to_dtm_file.dumbdownsurface)
        Assert.Equal({"Dynamic Surface is OFF", "Dynamic Surface is ON"}, shown.ToArray())
    End Sub

    ' export12d: the points go out by code as 12d strings.
    <Fact>
    Public Sub Export_PointsWrittenAs12dStringsByCode()
        Import(Site)
        Dim file12d As String = Path.ChangeExtension(Temp(".tmp"), ".12da")
        CadApp.DialogDriver = Sub(f) f.DialogResult = DialogResult.OK
        Typed("all", "all", "all", "all")
        Try
            Answering(Sub() exportto12dfile(), file12d)
        Finally
            CadApp.DialogDriver = Nothing
        End Try
        Dim text As String = File.ReadAllText(file12d)
        Assert.Contains("name ""KERB1""", text)
        Assert.Contains(" 1010.0000 5000.5000 10.1500", text)
    End Sub

    ' GSI export of a point below datum: its level is written with its sign.
    <Fact>
    Public Sub Export_GsiWritesALevelBelowDatumWithItsSign()
        AccessFileName = Temp(".gsi")
        exportgsi({New surveypoint(7, 1000, 5000, -2.5, "PIT", "", Nothing)})
        Assert.Equal("*110001+0000000000000007 71....+0000000000000PIT 81..10+0000000001000000 82..10+0000000005000000 83..10-0000000000002500 ",
                     File.ReadAllLines(AccessFileName)(0))
    End Sub

    ' PTLIST: the points list opens with the drawing's points in its grid.
    <Fact>
    Public Sub Points_ListedInThePointsListGrid()
        Import(Site)
        Answering(Sub() xrecords_class.listpointgroups())
        get_all_blockpts()
        Dim list As New FORM_POINTS_LIST()
        list.Show()
        Dim grid As DataGridView = CType(list.Controls.Find("DataGridView1", True).Single(), DataGridView)
        Dim northings As String() = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(2).Value)).ToArray()
        list.Close()
        Assert.Equal(6, northings.Length)
        Assert.Contains("5000.500", northings)
    End Sub

    ' PTLIST's Export: the northing-first CSV without numbers and the GSI format each write the drawing's points.
    <Fact>
    Public Sub Export_PointsListWritesNoNumberCsvAndGsi()
        Import(Site)
        Answering(Sub() xrecords_class.listpointgroups())
        get_all_blockpts()
        Dim csv As String = Path.ChangeExtension(Temp(".tmp"), ".csv"), gsi As String = Path.ChangeExtension(Temp(".tmp"), ".gsi")
        Dim list As New FORM_POINTS_LIST()
        list.Show()
        Dim formats As ComboBox = CType(list.Controls.Find("ComboBox_exportgroup", True)(0), ComboBox)
        Dim export As Button = CType(list.Controls.Find("Button2", True)(0), Button)
        Typed("3")
        formats.SelectedIndex = 5
        Answering(Sub() export.PerformClick(), csv)
        formats.SelectedIndex = 6
        Answering(Sub() export.PerformClick(), gsi)
        list.Close()
        Assert.Contains("5000.500,1010.000,10.150,KERB1", File.ReadAllLines(csv))
        Assert.Equal(6, File.ReadAllLines(gsi).Length)
    End Sub

    ' PTGROUPS: a point group is kept in the drawing beside the two standard ones, listed, and deleted.
    <Fact>
    Public Sub PointGroups_CreatedListedAndDeleted()
        Answering(Sub() xrecords_class.listpointgroups())
        xrecords_class.creategroup("stringer_group_3", "Kerbs", "KERB*", "", "", "", "", 1, 0, 0, "", "")
        xrecords_class.listpointgroups()
        Assert.Equal({"All Points", "Contourable", "Kerbs"}, point_group_array.Select(Function(g) g.pointgroupname).ToArray())
        xrecords_class.deletegroup("stringer_group_3")
        xrecords_class.listpointgroups()
        Assert.Equal(2, point_group_array.Length)
    End Sub

    ' legend: a table of the codes in use with their descriptions.
    <Fact>
    Public Sub Legend_ListsTheCodesInUse()
        Import(Site)
        Typed("0,0")
        Answering(Sub() legendtable(1))
        Dim table As Table = Model().OfType(Of Table)().Single()
        Assert.Equal({"BLD", "FE", "KERB", "TREE"}.Where(Function(c) c <> "BLD").ToArray(),
                     Enumerable.Range(2, table.NumRows - 2).Select(Function(r) table.TextString(r, 0)).ToArray())
        Assert.Equal("Kerb", table.TextString(3, 1))
    End Sub

    ' rts: a tree point coded with trunk, spread and height gets those symbols of treeinfo.dat, on layers named
    ' from its point layer.
    <Fact>
    Public Sub Trees_TreePointsGetTheirSymbols()
        Import("6,1005,5010,10.5,TREE 0.4 5 7")
        For Each name As String In {"TREEBASE", "TREETRUNK", "TREESPREAD", "TREE3D"}
            sub_registry.App.ActiveDocument.Blocks.Add(New Double() {0, 0, 0}, name).AddCircle(New Double() {0, 0, 0}, 1)
        Next
        Answering(Sub() replacetrees())
        Dim trees = Model().OfType(Of BlockReference)().Where(Function(b) b.Name.StartsWith("TREE")).ToDictionary(Function(b) b.Name)
        Assert.Equal({"TREE3D", "TREESPREAD", "TREETRUNK"}, trees.Keys.OrderBy(Function(k) k).ToArray())
        Assert.Equal(5.0, trees("TREESPREAD").ScaleFactors.X)
        Assert.Equal(10.5, trees("TREE3D").Position.Z)
        Assert.Equal({"TREES_SYM3D", "TREES_SYM", "TREES_SYM"}, {trees("TREE3D").Layer, trees("TREESPREAD").Layer, trees("TREETRUNK").Layer})
    End Sub

    ' A point with a symbol code keeps its symbol's rotation when the points are refreshed.
    <Fact>
    Public Sub Symbols_RotationKeptOnRefresh()
        sub_registry.App.ActiveDocument.Blocks.Add(New Double() {0, 0, 0}, "TREE").AddCircle(New Double() {0, 0, 0}, 1)
        Import("6,1005,5010,10.5,TREE")
        REFRESH_POINTS_scale()
        Dim sym As BlockReference = Assert.Single(Model().OfType(Of BlockReference)().Where(Function(b) b.Layer = "TREES_SYM"))
        Assert.Equal(Math.PI / 2, sym.Rotation, 6)
    End Sub

    ' str_brd_auto (its settings dialog closed): each segment of an old-style 2D polyline gets its bearing and distance.
    <Fact>
    Public Sub Annotation_BearingsAndDistancesOfAnOldStylePolyline()
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            Dim pl As New Polyline2d(Poly2dType.SimplePoly, New Teigha.Geometry.Point3dCollection({New Teigha.Geometry.Point3d(0, 20, 0), New Teigha.Geometry.Point3d(10, 20, 0), New Teigha.Geometry.Point3d(10, 30, 0)}), 0, False, 0, 0, Nothing)
            ms.AppendEntity(pl)
            tr.AddNewlyCreatedDBObject(pl, True)
            tr.Commit()
        End Using
        Typed("all")
        Answering(Sub() Call New Stringer_Function_calls().brd_auto())
        Assert.Equal({"90" & ChrW(176) & "00'00""", "10.00", "0" & ChrW(176) & "00'00""", "10.00"}, Model().OfType(Of DBText)().Select(Function(t) t.TextString).ToArray())
    End Sub

    ' str_swap_text: two texts trade their contents.
    <Fact>
    Public Sub Annotation_TwoTextsSwapped()
        Dim ms As Object = sub_registry.App.ActiveDocument.ModelSpace
        Dim t1 As Object = ms.AddText("10.50", New Double() {0, 0, 0}, 1), t2 As Object = ms.AddText("KERB", New Double() {0, 5, 0}, 1)
        Typed(t1.Handle, t2.Handle)
        Answering(Sub() Call New Stringer_Function_calls().swap_text())
        Assert.Equal({"KERB", "10.50"}, Model().OfType(Of DBText)().Select(Function(t) t.TextString).ToArray())
    End Sub

    ' erasebypoly: what lies inside or crosses a picked polyline is erased (points 4 and 5 by their labels),
    ' what lies clear of it stays.
    <Fact>
    Public Sub Geometry_EraseInsideAPolyline()
        Import(Site)
        Dim pl As Object = sub_registry.App.ActiveDocument.ModelSpace.AddLightWeightPolyline(New Double() {990, 4990, 1030, 4990, 1030, 5002, 990, 5002})
        pl.Closed = True
        Typed(pl.Handle & " 990,4995")
        Answering(Sub() Call New Stringer_Function_calls().sub_deletebypoly())
        get_all_blockpts()
        Assert.Equal({6L}, all_pointsarray.Keys.ToArray())
    End Sub

    ' falls: the surface's and the pipe's falls and the pipe's grade, written into eight texts.
    <Fact>
    Public Sub Annotation_FallsAndGradeOfAPipe()
        For Each t As String In {"100.00", "99.50", "", "98.50", "98.00", "", "45", ""}
            sub_registry.App.ActiveDocument.ModelSpace.AddText(t, New Double() {0, 0, 0}, 1)
        Next
        Typed("all")
        Call New Stringer_Function_calls().STRcalcfalls()
        Assert.Equal({"-0.50", "-0.50", "1:90"}, Model().OfType(Of DBText)().Select(Function(t) t.TextString).Where(Function(t, i) {2, 5, 7}.Contains(i)).ToArray())
    End Sub

    ' read12d: the points of every string come in, the last string's too, and its numbered points reach the side CSV; a "breakline line" is drawn in 2D only.
    <Fact>
    Public Sub Import_12dStringsWithBreaklineLine()
        Dim file12d As String = Path.ChangeExtension(Temp(".tmp"), ".12da")
        File.WriteAllLines(file12d, {"string super {", "name KERBA", "breakline line", "data {", "1000 5000 10", "1010 5000 11", "}", "}",
                                     "string super {", "name KERBB", "breakline point", "data {", "1000 5010 12", "1010 5010 13", "}", "point_data {", "1", "2", "}", "}", ""})
        Answering(Sub() Call New Stringer_Function_calls().sub_read12d(), file12d)
        Assert.Equal(4, Model().OfType(Of BlockReference)().Count())
        Assert.Single(Model().OfType(Of Polyline)())
        Assert.Empty(Model().OfType(Of Polyline3d)())
        Assert.Equal({"1,1000,5010,12,KERBB,", "2,1010,5010,13,KERBB,"}, File.ReadAllLines(Path.ChangeExtension(file12d, ".CSV")))
    End Sub

    ' read12d: a 3D string after a "breakline line" string is drawn in 3D.
    <Fact>
    Public Sub Import_12dStringAfterABreaklineLineIsDrawnIn3D()
        Dim file12d As String = Path.ChangeExtension(Temp(".tmp"), ".12da")
        File.WriteAllLines(file12d, {"string super {", "name KERBA", "breakline line", "data {", "1000 5000 10", "1010 5000 11", "}", "}",
                                     "string super {", "name KERBB", "data {", "1000 5010 12", "1010 5010 13", "}", "}", ""})
        Answering(Sub() Call New Stringer_Function_calls().sub_read12d(), file12d)
        Assert.Single(Model().OfType(Of Polyline3d)())
    End Sub

    ' remxd: the strings lose the plug-in's extended data.
    <Fact>
    Public Sub Blocks_StringerDataRemovedFromStrings()
        Import(Site)
        Answering(Sub() joinall())
        Assert.Equal(7, Model().OfType(Of Curve)().Count(Function(c) c.GetXDataForApplication("STRINGER-PTS") IsNot Nothing)) ' the kerb's 2D and 3D strings (face, top, invert) and the fence
        Call New Stringer_Function_calls().str_removestringerxdata()
        Assert.All(Model().OfType(Of Curve)(), Sub(c) Assert.Null(c.GetXDataForApplication("STRINGER-PTS")))
    End Sub

    ' strsts: the settings dialog writes NUMERIC.dat and they are read back.
    <Fact>
    Public Sub Settings_SavedToNumericDatAndReadBack()
        CadApp.DialogDriver = Sub(f)
                                  f.Controls.Find("TextBox1", True)(0).Text = "4"
                                  f.Controls.Find("TextBox3", True)(0).Text = "75"
                                  CType(f.Controls.Find("CommandButton2", True)(0), Button).PerformClick()
                              End Sub
        Try
            Call New Stringer_Function_calls().strsts()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
        integerlength = 0
        getbaseinfo()
        Assert.Equal(4, integerlength)
        Assert.Equal(75.0, str_maxstraight)
        Assert.Contains("Int,4", File.ReadAllLines(StringerData & "NUMERIC.dat"))
        Assert.Contains("FL,0", File.ReadAllLines(StringerData & "NUMERIC.dat"))
    End Sub

    ' A command behind the licence check stops there: the licence manager shows and nothing is joined.
    <Fact>
    Public Sub Licence_GatedCommandIsRefused()
        Import(Site)
        Answering(Sub() Call New Stringer_Function_calls().jac())
        Assert.Equal({"DORMELIA_Licence_Manager"}, shown.ToArray())
        Assert.Empty(Model().OfType(Of Curve)())
    End Sub

    ' A points-file line with too few fields, or without an easting, is passed over.
    <Fact>
    Public Sub Import_MalformedLinesArePassedOver()
        Import("1,1000,5000,10,NS", "2,1010", "3,,5000,10,NS", "4,1020,5000,11,NS")
        Assert.Equal({1L, 4L}, all_pointsarray.Keys.OrderBy(Function(k) k).ToArray())
    End Sub

    ' kdfcheck: a code missing from the key file is listed; its point still goes in, on layer 0.
    <Fact>
    Public Sub KeyFile_UnknownCodeIsListed()
        Import("1,1000,5000,10,XYZ1", "2,1010,5000,10,KERB1")
        Assert.False(Setkeyrecord("XYZ"))
        Answering(Sub() Call New Stringer_Function_calls().find_no_kdf())
        Dim listed As form_listview = Application.OpenForms.OfType(Of form_listview)().Last()
        Assert.Equal({"XYZ"}, listed.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        listed.Close()
    End Sub

    ' A data folder without NUMERIC.dat is reported and the values read before stay.
    <Fact>
    Public Sub DataFile_MissingNumericDatIsReported()
        integerlength = 3
        StringerData = Path.GetTempPath() & Guid.NewGuid().ToString("N") & "/"
        Answering(Sub() getbaseinfo())
        Assert.Equal({"Problem with Numeric.DAT file"}, shown.ToArray())
        Assert.Equal(3, integerlength)
    End Sub

    ' A style prompt with a bracketed word that is no token keeps it and fills the tokens after it.
    <Fact>
    Public Sub Points_StylePromptWithAnUnknownWordIsFilled()
        Dim style As Object = sub_registry.App.ActiveDocument.Blocks.Add(New Double() {0, 0, 0}, "surveypointPROMPT")
        style.AddAttribute(2, 0, "", New Double() {2, 2, 0}, "Point_Number", "0")
        style.AddAttribute(2, 0, "<PIT> <PN>", New Double() {2, -1, 0}, "Label", "")
        Dim block As Object = sub_registry.App.ActiveDocument.ModelSpace.InsertBlock(New Double() {1000, 5000, 0}, "surveypointPROMPT", 1, 1, 1, 0)
        block.GetAttributes()(0).TextString = "7"
        get_all_blockpts()
        Dim labelling As New Threading.Thread(Sub() update_attributes(all_pointsarray(7)))
        labelling.Start()
        Dim finished As Boolean = labelling.Join(10000)
        If Not finished Then labelling.Abort() ' a labelling that hangs is stopped before the next test
        Assert.True(finished)
        Assert.Equal("<PIT> 7", block.GetAttributes()(1).TextString)
        block.Delete()
        style.Delete()
    End Sub

    ' Resetting a styled block writes its easting and northing from where it stands.
    <Fact>
    Public Sub Points_ResetBlockWritesEastingAndNorthing()
        Dim style As Object = sub_registry.App.ActiveDocument.Blocks.Add(New Double() {0, 0, 0}, "surveypointEN")
        style.AddAttribute(2, 0, "", New Double() {2, 2, 0}, "num_decimals", "2")
        style.AddAttribute(2, 0, "", New Double() {2, -1, 0}, "easting", "")
        style.AddAttribute(2, 0, "", New Double() {2, -4, 0}, "northing", "")
        Dim block As Object = sub_registry.App.ActiveDocument.ModelSpace.InsertBlock(New Double() {1000.5, 5000.25, 0}, "surveypointEN", 1, 1, 1, 0)
        get_all_point_styles()
        reset_block(block)
        Assert.Equal({"1000.50", "5000.25"}, {block.GetAttributes()(1).TextString, block.GetAttributes()(2).TextString})
        block.Delete()
        style.Delete()
    End Sub

    ' ALLUPPER: every point's code goes to upper case on its block.
    <Fact>
    Public Sub Codes_AllChangedToUpperCase()
        Import("1,1000,5000,10,kerb1 top", "2,1010,5000,10,fe1")
        ALLUPPER()
        Assert.Equal({"KERB1 TOP", "FE1"}, all_pointsarray.Values.Select(Function(p) CStr(CType(p.blockref.GetAttributes(), Object()).First(Function(a) a.TagString = "Description").TextString)).ToArray())
    End Sub

    ' Moss Genio export: a code's points are written in point-number order, 9 before 10.
    <Fact>
    Public Sub Export_GenioWritesPointsInNumberOrder()
        Import("9,1000,5000,10,KERB1", "10,1010,5000,10,KERB1")
        Dim inp As String = Path.ChangeExtension(Temp(".tmp"), ".INP")
        Typed("N")
        Answering(Sub() xgeniomaster(), Temp(".TBO"), inp)
        Assert.Equal({"00001000", "00001010"}, File.ReadAllLines(inp).Where(Function(l) l.StartsWith("0000")).Select(Function(l) l.Substring(0, 8)).ToArray())
    End Sub

    ' A start that finds no key file, on a drawing with no point groups: the step that fails is reported.
    <Fact>
    Public Sub Start_FailedStepIsReported()
        Dim keys As keyrecord_structure() = KEYRECORDS, count As Integer = NUMRECORDS, sdb As String = stringerdb
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim nod As DBDictionary = tr.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite)
            If nod.Contains("stringer_groups") Then nod.Remove("stringer_groups")
            tr.Commit()
        End Using
        KEYRECORDS = Nothing : NUMRECORDS = -1 : stringerdb = ""
        dynamic_storage("")
        Try
            Answering(Sub() Call New eventhandlers().Initialize())
        Finally
            KEYRECORDS = keys : NUMRECORDS = count : stringerdb = sdb : StringerData = Data : StringerDatalocation = Data
            dynamic_storage("")
            xrecords_class.listpointgroups()
        End Try
        Assert.StartsWith("Object reference not set to an instance of an object", shown.Last())
    End Sub

    ' civilcadin: a point record that cannot be read stops the import with a message.
    <Fact>
    Public Sub Import_CivilcadBadRecordIsReported()
        Dim as5 As String = Temp(".AS5", "[POINTS]", "ID=1,X=1000,Y=5000,Z=10,C=NS", "T=2", "ID=2,X=10l0,Y=5000,Z=10,C=NS", "T=2", "[LINES]")
        Answering(Sub() Call New Stringer_Function_calls().sub_civilcadin(), as5)
        Assert.Equal(2, shown.Count)
        Assert.Contains("10l0", shown(1))
    End Sub

    ' str_create_point: a picked point, given the first free number, is indexed under that number alone.
    <Fact>
    Public Sub Points_PickedPointLeavesNoEntryUnderZero()
        Typed("1000,5000", "12.5", "NS", "1005,5000", "13", "NS", "")
        Call New Stringer_Function_calls().create_point()
        Assert.Equal({1L, 2L}, all_pointsarray.Keys.OrderBy(Function(k) k).ToArray())
    End Sub

    ' dup: of two near-coincident points the lower keeps both descriptions on its block, the higher is marked.
    <Fact>
    Public Sub Points_DuplicateKeepsTheMergedDescription()
        Import("1,1000,5000,10,KERB1", "2,1000.05,5000,10,FE1")
        Typed("0.1", "all")
        Answering(Sub() delduplicate())
        get_all_blockpts()
        Assert.Equal({"KERB1 FE1", "DUPLICATE 1"}, {all_pointsarray(1).Rawdescription, all_pointsarray(2).Rawdescription})
    End Sub

    ' copyblock without a layer code: the block becomes a point style written to the symbols folder, and neither
    ' the insert it was written from nor its pieces stay in the drawing.
    <Fact>
    Public Sub Blocks_ConvertedBlockLeavesNothingInTheDrawing()
        sub_registry.App.ActiveDocument.Blocks.Add(New Double() {0, 0, 0}, "CONVERTED").AddCircle(New Double() {0, 0, 0}, 1)
        Assert.Equal("surveypoint_CONVERTED", copyblock("CONVERTED", "CONVERTED"))
        File.Delete(blockdirectory & "surveypoint_CONVERTED.dwg")
        Assert.Empty(Model())
        sub_registry.App.ActiveDocument.Blocks.Item("surveypoint_CONVERTED").Delete()
    End Sub

    ' str_copyblock (after the licence check): each block is written to its own drawing in the fixed folder (here
    ' under a temporary working folder), and neither its insert nor its pieces stay in the drawing.
    <Fact>
    Public Sub Blocks_ExportedBlocksLeaveNothingInTheDrawing()
        sub_registry.App.ActiveDocument.Blocks.Add(New Double() {0, 0, 0}, "EXPORTED").AddCircle(New Double() {0, 0, 0}, 1)
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")), before As String = Environment.CurrentDirectory
        Directory.CreateDirectory(Path.Combine(folder, "c:\programdata\misatix"))
        Environment.CurrentDirectory = folder
        Try
            exportallblocks()
            Assert.Single(Directory.GetFiles(folder, "EXPORTED.dwg", SearchOption.AllDirectories))
        Finally
            Environment.CurrentDirectory = before
            Directory.Delete(folder, True)
        End Try
        Assert.Empty(Model())
        sub_registry.App.ActiveDocument.Blocks.Item("EXPORTED").Delete()
    End Sub

End Class

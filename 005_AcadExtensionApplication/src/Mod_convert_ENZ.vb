' Reads survey point files in three comma-separated text layouts and one fixed-length binary
' layout into the shared coordin_reduced_pts array and the vectors list. It then opens
' FORM_COORDS1 on its third tab with the first two tab pages hidden. Each routine resets num_ctl
' to -1 and vectors to a new list. Because num_ctl restarts, the first ReDim Preserve shrinks
' coordin_reduced_pts to one element and drops points from any earlier load. Each stored point is
' mirrored into a new vector holding its number, easting, northing and description, and Elevation
' starts equal to True_elevation. Each routine sets coordinateonly before calling
' coords_initialise.
Option Compare Text
Option Explicit On
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports CSDApi
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Module Mod_convert_ENZ
    ' convert resurvey spreadsheet coordinates
    ' header on each line
    ' PN,NORTHING,EASTING,LEVEL,description

    Public Structure keyfilerecord
        ''' <summary>
        ''' convert_crd reads this structure whole with FileGet, so field order and the
        ''' VBFixedString lengths set the byte layout: three Doubles in the first 24 bytes, then 32
        ''' bytes for code and 8 for pnstring.
        ''' </summary>
        Dim n As Double
        Dim e As Double
        Dim el As Double
        <VBFixedString(32)> Public code As String
        <VBFixedString(8)> Public pnstring As String
    End Structure

    ''' <summary>
    ''' These are scratch values shared by all four readers, and each line or record read overwrites
    ''' them.
    ''' </summary>
    Dim crdrecord As keyfilerecord
    Dim DATAARRAY() As String
    Dim STR_LINE As String = ""
    ''' <summary>
    ''' Each point gets a new vector before being added, so entries in vectors never share one
    ''' instance.
    ''' </summary>
    Dim temppt As vector

    Public Sub convert_ENZ(ByRef sdrfilename As String, ByRef rwfilename As String)
        Dim str_activity As String = ""
        ' Any error, including CLng on a non-numeric point number, jumps to FAIL, which closes
        ' file 1 and shows a message; points read before the failure stay in coordin_reduced_pts
        ' and vectors, but the form is not shown.
        On Error GoTo FAIL:

        vectors = New List(Of vector)

        num_ctl = -1
        FileOpen(1, sdrfilename, Microsoft.VisualBasic.OpenMode.Input)
        Do While Not EOF(1)
            STR_LINE = LineInput(1)
            ' Lines of five characters or fewer are skipped without being counted, and so are
            ' lines with fewer than five comma fields.
            If Len(STR_LINE) > 5 Then
                DATAARRAY = Split(STR_LINE, ",")
                If UBound(DATAARRAY) < 4 Then
                Else
                    'record number is a line
                    num_ctl = num_ctl + 1
                    ReDim Preserve coordin_reduced_pts(num_ctl)
                    With coordin_reduced_pts(num_ctl)
                        .Number = CLng(DATAARRAY(0))
                        ' Field 1 is taken as easting and field 2 as northing; Val gives 0 for
                        ' text that does not start with a number instead of raising.
                        .Easting = Val(DATAARRAY(1))
                        .Northing = Val(DATAARRAY(2))
                        .True_elevation = Val(DATAARRAY(3))
                        .Elevation = .True_elevation
                        .Rawdescription = DATAARRAY(4)
                        Dim cnt As Integer

                        ' Fields after the fifth come from a description that contained commas, so
                        ' they are joined back; e.g. 12,100.5,200.25,10,TREE,OAK gives number 12,
                        ' easting 100.5, northing 200.25, elevation 10 and description TREE,OAK.
                        For cnt = 5 To UBound(DATAARRAY)
                            .Rawdescription = .Rawdescription & "," & DATAARRAY(cnt)
                        Next
                        .origin = False

                        temppt = New vector
                        temppt.stn = .Number.ToString
                        temppt.xs = .Easting
                        temppt.ys = .Northing
                        temppt.codestring = .Rawdescription
                        vectors.Add(temppt)
                    End With
                End If
            End If
        Loop

        FileClose(1)
        coordinateonly = True
        coords_initialise()
        FORM_COORDS1.TabPage2.Hide()
        FORM_COORDS1.TabPage1.Hide()
        FORM_COORDS1.TabControl1.SelectTab(2)
        Application.ShowModelessDialog(FORM_COORDS1)
        ' Exit Sub keeps the success path from running the FAIL block.
        Exit Sub
FAIL:
        FileClose(1)
        MsgBox("Error with CSV file")
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' This is the same as convert_ENZ, except that field 1 is northing and field 2 is easting.
    ''' There is no error handler, so a bad point number raises to the caller, after the file is
    ''' closed.
    ''' </summary>
    Public Sub convert_NEZ(ByRef sdrfilename As String, ByRef rwfilename As String)
        Dim str_activity As String = ""
        vectors = New List(Of vector)
        num_ctl = -1
        FileOpen(1, sdrfilename, Microsoft.VisualBasic.OpenMode.Input)
        Try
        Do While Not EOF(1)
            STR_LINE = LineInput(1)
            If Len(STR_LINE) > 5 Then
                DATAARRAY = Split(STR_LINE, ",")
                If UBound(DATAARRAY) < 4 Then
                Else
                    'record number is a line
                    num_ctl = num_ctl + 1
                    ReDim Preserve coordin_reduced_pts(num_ctl)
                    With coordin_reduced_pts(num_ctl)
                        .Number = CLng(DATAARRAY(0))
                        .Easting = Val(DATAARRAY(2))
                        .Northing = Val(DATAARRAY(1))
                        .True_elevation = Val(DATAARRAY(3))
                        .Elevation = .True_elevation
                        .Rawdescription = DATAARRAY(4)
                        Dim cnt As Integer

                        For cnt = 5 To UBound(DATAARRAY)
                            .Rawdescription = .Rawdescription & "," & DATAARRAY(cnt)
                        Next
                        .origin = False
                        temppt = New vector
                        temppt.stn = .Number.ToString
                        temppt.xs = .Easting
                        temppt.ys = .Northing
                        temppt.codestring = .Rawdescription
                        vectors.Add(temppt)

                    End With
                End If
            End If
        Loop
        Finally
            FileClose(1)
        End Try
        coordinateonly = True
        coords_initialise()
        FORM_COORDS1.TabPage2.Hide()
        FORM_COORDS1.TabPage1.Hide()
        FORM_COORDS1.TabControl1.SelectTab(2)
        ' This reader alone also disables these two menu items before the form is shown.
        FORM_COORDS1.TraverseAdjustmentToolStripMenuItem.Enabled = False
        FORM_COORDS1.ToolStripMenuItem29.Enabled = False
        Application.ShowModelessDialog(FORM_COORDS1)

    End Sub

    Public Sub convert_crd(ByRef sdrfilename As String, ByRef rwfilename As String)
        'crd format record 
        Dim str_activity As String = ""
        vectors = New List(Of vector)
        num_ctl = -1
        ' Binary mode, with FileGet positions counted from byte 1.
        FileOpen(1, sdrfilename, Microsoft.VisualBasic.OpenMode.Binary)
        Dim cnt As Integer
        Dim ldh As Integer
        Dim rdchar As Char
        Dim crdstr As String
        ' Records start at byte 105 and repeat every 66 bytes (105, 171, 237 and so on) until the
        ' start position passes the file length.
        For cnt = 105 To LOF(1) Step 66
            ' Fills n, e, el, code and pnstring from the 64 bytes at cnt.
            FileGet(1, crdrecord, cnt)
            crdstr = ""
            ' The description is read again one character at a time from cnt+24, where code
            ' begins, up to cnt+56, stopping at the first zero byte, so NUL padding that the fixed
            ' string would keep is left out.
            For ldh = cnt + 24 To cnt + 56
                FileGet(1, rdchar, ldh)
                If Asc(rdchar) > 0 Then
                    crdstr = crdstr & rdchar
                Else
                    Exit For
                End If
            Next
            num_ctl = num_ctl + 1
            ReDim Preserve coordin_reduced_pts(num_ctl)
            coordin_reduced_pts(num_ctl).Rawdescription = crdstr
            ' Val takes the leading number from the 8-character field, so a blank field gives
            ' point number 0.
            coordin_reduced_pts(num_ctl).Number = Val(crdrecord.pnstring)
            With coordin_reduced_pts(num_ctl)
                .Easting = crdrecord.e
                .Northing = crdrecord.n
                .True_elevation = crdrecord.el
                .Elevation = .True_elevation
                .origin = False
                temppt = New vector
                temppt.stn = .Number.ToString
                temppt.xs = .Easting
                temppt.ys = .Northing
                temppt.codestring = .Rawdescription
                vectors.Add(temppt)
            End With
        Next
        FileClose(1)
        coordinateonly = True
        coords_initialise()
        FORM_COORDS1.TabPage2.Hide()
        FORM_COORDS1.TabPage1.Hide()
        FORM_COORDS1.TabControl1.SelectTab(2)
        Application.ShowModelessDialog(FORM_COORDS1)

    End Sub

    Public Sub convert_carlsonrw(ByRef sdrfilename As String, ByRef rwfilename As String)

        vectors = New List(Of vector)
        num_ctl = -1
        Dim inputstr As String = ""
        Dim rn As Double
        Dim re As Double
        Dim rz As Double
        Dim rcd As String
        Dim rnumber As Long
        FileOpen(1, sdrfilename, Microsoft.VisualBasic.OpenMode.Input)
        ' Skips header lines up to the first line starting with GPS (case ignored under Option
        ' Compare Text); the line after it holds the first point.
        Do Until Left(inputstr, 3) = "GPS"
            inputstr = LineInput(1)
        Loop

        inputstr = LineInput(1)
        DATAARRAY = Split(inputstr, ",")
        If UBound(DATAARRAY) < 4 Then
        Else
            ' Fields 1 to 4 each carry a two-character prefix that Mid(...,3) drops before Val;
            ' e.g. SP,PN12,N 100.0,E 200.0,EL10.0,--TREE gives number 12, northing 100.0, easting
            ' 200.0 and elevation 10.0.
            rn = Val(Mid(DATAARRAY(2), 3))
            re = Val(Mid(DATAARRAY(3), 3))
            rz = Val(Mid(DATAARRAY(4), 3))
            rnumber = Val(Mid(DATAARRAY(1), 3))
            ' The description is everything after the first ,-- found from position 3, which is
            ' TREE in that example; with no ,-- InStr returns 0, and the line from position 3
            ' onward is taken.
            rcd = Mid(inputstr, InStr(3, inputstr, ",--", CompareMethod.Text) + 3)
        End If

        ' continue until GPS found and then apply values to d
        On Error Resume Next
        ' From here errors are skipped, so a failed read or parse leaves the last values in place.
        ' At the end of the file the loop goes on until a read there has failed, so a point line
        ' with no lines after it is still stored.
        Do Until EOF(1) And Err.Number <> 0
            ' Reads the lines up to the next GPS line; --DT and --TM lines lose their first four
            ' characters and are appended to the description after a comma.
            Do Until Left(inputstr, 3) = "GPS" Or EOF(1)
                inputstr = LineInput(1)
                If Left(inputstr, 4) = "--DT" Then
                    rcd = rcd & "," & Mid(inputstr, 5)
                End If
                If Left(inputstr, 4) = "--TM" Then
                    rcd = rcd & "," & Mid(inputstr, 5)
                End If
            Loop
            ' The point parsed earlier is stored only now, after its trailing lines have been
            ' added to its description.
            num_ctl = num_ctl + 1
            ReDim Preserve coordin_reduced_pts(num_ctl)
            With coordin_reduced_pts(num_ctl)
                .Number = rnumber
                .Easting = re
                .Northing = rn
                .True_elevation = rz
                .Elevation = .True_elevation
                .Rawdescription = rcd
                .origin = False
                temppt = New vector
                temppt.stn = .Number.ToString
                temppt.xs = .Easting
                temppt.ys = .Northing
                temppt.codestring = .Rawdescription
                vectors.Add(temppt)

                ' inputstr still holds the GPS line, so this reads the line after it as the next
                ' point; a line with fewer than five fields leaves the previous values to be
                ' stored again.
                inputstr = LineInput(1)
                DATAARRAY = Split(inputstr, ",")
                If UBound(DATAARRAY) < 4 Then
                Else
                    rn = Val(Mid(DATAARRAY(2), 3))
                    re = Val(Mid(DATAARRAY(3), 3))
                    rz = Val(Mid(DATAARRAY(4), 3))
                    rnumber = Val(Mid(DATAARRAY(1), 3))
                    rcd = Mid(inputstr, InStr(3, inputstr, ",--", CompareMethod.Text) + 3)
                End If
            End With
        Loop

        FileClose(1)
        coordinateonly = True
        coords_initialise()
        FORM_COORDS1.TabPage2.Hide()
        FORM_COORDS1.TabPage1.Hide()
        FORM_COORDS1.TabControl1.SelectTab(2)
        Application.ShowModelessDialog(FORM_COORDS1)
    End Sub

End Module

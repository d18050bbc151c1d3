' Menu and mouse handlers for the coordinates form. Most menu items edit the shared record table
' MODMAIN.surveyrec in place and then rebuild grid rows through createlistrecord. Each row has
' seven fields, and field 0 holds the record type ("Coord", "Orient", "Shot", "HT", "PC"). The
' picture box pans, zooms and reports the nearest point by changing the shared MOD_REDUCE_RW5 view
' state (midx, midy, ratiox) before redrawing. A resection pick sequence starts from
' ToolStripMenuItem29 and is then driven by double clicks on the grid: first an Orient record,
' then Shot records from that station, with each accepted shot adding one rpt entry.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pixel positions saved by Picture1_MouseDown and compared in Picture1_MouseUp to tell a drag
    ''' from a click.
    ''' </summary>
    Dim mouseupx As Single
    Dim mouseupy As Single
    Dim mousedownx As Single
    Dim mousedowny As Single
    ''' <summary>
    ''' Step of the resection picks: 1 waits for an Orient record, and 2 or more accepts Shots.
    ''' After each accepted shot it is incremented, so the new shot goes to rpt(lookingfor - 3).
    ''' </summary>
    Dim lookingfor As Integer
    Dim hascontrol As Boolean
    ''' <summary>
    ''' Row index and station number (field 1) of the Orient record chosen as the free station.
    ''' </summary>
    Dim freestationindex As Integer
    Dim freestationnum As String
    ''' <summary>
    ''' One entry per accepted resection shot. Each entry holds the control coordinates and the
    ''' local offsets measured to that point.
    ''' </summary>
    Dim rpt() As modmain.resectpt
    Dim dosave As Object
    ''' <summary>
    ''' Set to 3 just before the code replacement runs.
    ''' </summary>
    Dim numnumerics As Integer

    ''' <summary>
    ''' Appends every line of a chosen file as new records after the current last record. The file
    ''' name is cleared before the dialog opens, so a cancelled dialog leaves it empty, FileOpen
    ''' raises an error, and control jumps to userpressedcancel.
    ''' </summary>
    Private Sub ToolStripMenuItem23_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem23.Click
        'GETS A CONTROL FILENAME AND ADDS ALL THOSE RECORDS TO EXISTING FILE AT THE END
        On Error GoTo userpressedcancel

        'GETS THE INITIAL DIRECTORY FROM MODMAIN.DATAFILENAME
        Dim initialdir As String = "C:"
        ' If the path has no backslash, the whole name is kept and the start folder stays "C:".
        controlfilename = MODMAIN.datafilename

        Dim I As Short
        ' Scans backwards for the last backslash. For example, "C:\JOBS\A.RW5" gives the folder
        ' "C:\JOBS\" and the name "A.RW5".
        For I = Len(MODMAIN.datafilename) To 1 Step -1
            If Mid((MODMAIN.datafilename), I, 1) = "\" Then
                initialdir = Mid((MODMAIN.datafilename), 1, I)
                controlfilename = Mid((MODMAIN.datafilename), I + 1)
                Exit For
            End If
        Next

        cd_selectcontrolSave.InitialDirectory = initialdir
        cd_selectcontrolSave.FileName = ""
        cd_selectcontrolSave.ShowDialog()

        Dim appendfile As String = StrConv(cd_selectcontrolSave.FileName, VbStrConv.Uppercase)

        FileOpen(1, appendfile, OpenMode.Input)

        Dim stringvar As String

        Do Until EOF(1)
            stringvar = LineInput(1)
            ' The counter moves first and the second dimension is then grown to hold it. When the
            ' counter reaches 0, nothing is reallocated, so row 0 must already exist.
            MODMAIN.recordindex += 1
            If MODMAIN.recordindex > 0 Then
                ReDim Preserve MODMAIN.surveyrec(6, MODMAIN.recordindex)
            End If
            assignrecord(stringvar)
            ' RowCount is raised before createlistrecord so the grid row for the new index exists.
            listrecords.RowCount = MODMAIN.recordindex + 1
            createlistrecord(MODMAIN.recordindex)
        Loop

        FileClose(1)
        listrecords.Rows(0).Selected = True

        Exit Sub

userpressedcancel:

        FileClose(1)
        MsgBox("Append File Cancelled")
    End Sub

    ''' <summary>
    ''' Moves every Coord record to the front of the table and keeps the original order within both
    ''' groups. There is no undo, so the user is first offered a save through export_rw5.
    ''' </summary>
    Private Sub ToolStripMenuItem24_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem24.Click
        'SORTS THE COORD FIELDS TO FRONT OF FILE
        Dim dosave As String = MsgBox("Save Current File First?" & vbLf & "(There is NO UNDO)", MsgBoxStyle.YesNo)
        If dosave = CStr(vbYes) Then
            export_rw5.mod_export_rw5(MODMAIN.datafilename, MODMAIN.surveyrec)   'THIS WRITES CURRENT FILE OUT AS EDIT FILENAMe
        End If

        Dim tmpstore(6) As String
        Dim K = 0
        Dim X = 0
        Dim KK = 0

        ' KK is the next front slot. Each Coord row is lifted out, the rows from KK up to it shift
        ' down one place, and the Coord row goes into slot KK. For example,
        ' Shot,Coord,Orient,Coord becomes Coord,Shot,Orient,Coord and then
        ' Coord,Coord,Shot,Orient.
        For K = 0 To UBound(MODMAIN.surveyrec, 2)
            Select Case MODMAIN.surveyrec(0, K)
                Case "Coord"            'FIND THE COORDINATES PULL OUT AND PUSH FORWARD
                    'PULL FROM MODMAIN
                    For X = 0 To 6
                        tmpstore(X) = MODMAIN.surveyrec(X, K)
                    Next X
                    'SLIDE DOWN FROM BEGINING
                    For I = K To KK + 1 Step -1
                        For X = 0 To 6
                            MODMAIN.surveyrec(X, I) = MODMAIN.surveyrec(X, I - 1)
                        Next X
                    Next I
                    'ADD TO FRONT
                    For X = 0 To 6
                        MODMAIN.surveyrec(X, KK) = tmpstore(X)
                    Next X
                    KK += 1
                Case Else

            End Select

        Next K

        ' Every grid row is rebuilt because the rows changed position. The named file is then
        ' passed to REDUCE_RW5.
        For X = 0 To UBound(MODMAIN.surveyrec, 2)
            createlistrecord(X)
        Next X

        listrecords.Refresh()

        'Call code to reduce file
        MOD_REDUCE_RW5.REDUCE_RW5(MODMAIN.datafilename)

    End Sub

    ''' <summary>
    ''' Gathers the distinct point numbers used by Orient records (fields 1 and 2) and Coord records
    ''' (field 1). It looks each one up in MOD_BLOCKPTS.all_pointsarray and copies the found points
    ''' into MOD_REDUCE_RW5.xcontrol_pts. The user can then have them embedded in the file.
    ''' </summary>
    Private Sub ToolStripMenuItem26_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem26.Click
        'bring in the control file items for those base stations and orientation stations
        'get the numbers for the different points
        Dim X, k As Integer
        Dim ownsrecord As Boolean = False
        Dim xctllistnum As Integer = -1

        ' The array is allocated only when the first number is added. Until then xctllistnum is
        ' -1, so the search loops run zero times and never touch it.
        Dim xctlpt() As Long

        ownsrecord = False
        xctllistnum = -1
        For k = 0 To UBound(MODMAIN.surveyrec, 2)
            Select Case MODMAIN.surveyrec(0, k)

                Case "Orient"
                    ownsrecord = False
                    For X = 0 To xctllistnum
                        ' The match uses Val, so the comparison is numeric: "12" and "12.0" count
                        ' as the same point.
                        If xctlpt(X) = Val(MODMAIN.surveyrec(1, k)) Then
                            ownsrecord = True
                            Exit For
                        End If
                    Next
                    If ownsrecord = False Then
                        xctllistnum += 1
                        ReDim Preserve xctlpt(xctllistnum)
                        xctlpt(xctllistnum) = Val(MODMAIN.surveyrec(1, k))
                    End If

                    ownsrecord = False
                    For X = 0 To xctllistnum
                        If xctlpt(X) = Val(MODMAIN.surveyrec(2, k)) Then
                            ownsrecord = True
                            Exit For
                        End If
                    Next

                    If ownsrecord = False Then
                        xctllistnum += 1
                        ReDim Preserve xctlpt(xctllistnum)
                        xctlpt(xctllistnum) = Val(MODMAIN.surveyrec(2, k))
                    End If

                Case "Coord"
                    ownsrecord = False
                    For X = 0 To xctllistnum
                        If xctlpt(X) = Val(MODMAIN.surveyrec(1, k)) Then
                            ownsrecord = True
                            Exit For
                        End If
                    Next
                    If ownsrecord = False Then
                        xctllistnum += 1
                        ReDim Preserve xctlpt(xctllistnum)
                        xctlpt(xctllistnum) = Val(MODMAIN.surveyrec(1, k))
                    End If

                Case Else

            End Select

        Next k

        ' The control list is reset only when at least one number was found.
        If xctllistnum > -1 Then
            ReDim MOD_REDUCE_RW5.xcontrol_pts(0)
            MOD_REDUCE_RW5.num_xctl = -1

            ' A failed lookup, such as an index outside all_pointsarray, leaves Err set so that
            ' point is skipped. Err.Clear at the top of each pass keeps one failure from hiding
            ' later points.
            On Error Resume Next


            For k = 0 To xctllistnum
                Err.Clear()

                SA_POINTS.aecpoint = MOD_BLOCKPTS.all_pointsarray(xctlpt(k))
                If Err.Number = 0 Then
                    MOD_REDUCE_RW5.num_xctl += 1
                    ReDim Preserve MOD_REDUCE_RW5.xcontrol_pts(MOD_REDUCE_RW5.num_xctl)
                    With MOD_REDUCE_RW5.xcontrol_pts(MOD_REDUCE_RW5.num_xctl)
                        .Number = CStr(SA_POINTS.aecpoint.Number)
                        .Easting = SA_POINTS.aecpoint.Easting
                        .Northing = SA_POINTS.aecpoint.Northing
                        .True_elevation = SA_POINTS.aecpoint.Elevation
                        ' Both elevation fields start with the looked-up elevation.
                        .Elevation = .True_elevation
                        'PROTECT FROM COLLATE PROBLEMSS
                        .Rawdescription = SA_POINTS.aecpoint.Rawdescription
                        .origin = False
                    End With
                End If
            Next k
            FileClose(1)

            'ADD RECORDS to FILE
            If MOD_REDUCE_RW5.num_xctl > -1 Then
                ' num_xctl is zero based, so the count shown is num_xctl + 1.
                Dim okresponse As Object = MsgBox(Format(MOD_REDUCE_RW5.num_xctl + 1, "####") & " Points Added" + vbCr + "Add to RW5 file?", MsgBoxStyle.YesNo)
                If okresponse = vbYes Then
                    embedxcontrol()
                End If
            Else
                MsgBox("No Corresponding Control Points Found")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Offers a save and hides the form. It then runs collateshotssub with collatecontrol cleared,
    ''' and afterwards resizes and rebuilds the whole grid from the reordered table.
    ''' </summary>
    Private Sub ToolStripMenuItem25_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem25.Click, collateshots.Click
        'COLLATES SHOTS -- Coord and Orient -- to included orientation points

        dosave = MsgBox("Save Current File First?" & vbLf & "(There is NO UNDO)", MsgBoxStyle.YesNo)
        If dosave = vbYes Then
            export_rw5.mod_export_rw5(MODMAIN.datafilename, MODMAIN.surveyrec)   'THIS WRITES CURRENT FILE OUT AS EDIT FILENAMe
        End If

        MOD_REDUCE_RW5.collatecontrol = False
        Me.Hide()
        collateshotssub()
        listrecords.RowCount = UBound(MODMAIN.surveyrec, 2) + 1
        ' MODMAIN.recordindex is used as the loop variable, so its value changes here.
        For MODMAIN.recordindex = 0 To UBound(MODMAIN.surveyrec, 2)
            createlistrecord(MODMAIN.recordindex)
        Next
    End Sub

    ''' <summary>
    ''' The replacement codes are loaded by getreplacementcodes before replacenumerics applies them.
    ''' The flag, numnumerics and recordnum are set first so both calls see them.
    ''' </summary>
    Private Sub ToolStripMenuItem27_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem27.Click, cb_replacenumcodes.Click
        'THIS CODE CONVERTS TERMS IN SHOTS TO NUMERICS OR NUMERIC WHERE POSIBLE
        MODMAIN.replacingcodes = True
        numnumerics = 3
        SA_POINTS.recordnum = 0

        getreplacementcodes()
        replacenumerics()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Starts a resection. It hides the edit frames, shows resectionbox where the edit boxes sit,
    ''' and sets lookingfor to 1 so the next grid double click must pick an Orient record.
    ''' </summary>
    Private Sub ToolStripMenuItem29_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem29.Click

        cell_text.Visible = False
        Frame_ss.Visible = False
        Frame_bs.Visible = False
        Frame_th.Visible = False
        Frame_note.Visible = False
        Frame_occpt.Visible = False
        ADDSURVEY.Visible = False
        lab_stationnum.Visible = False
        Lab_e.Visible = False
        Lab_n.Visible = False
        Lab_z.Visible = False
        Lab_sf.Visible = False
        addingnewpoint = False

        MODMAIN.resection_active = True
        resectionbox.Visible = True
        resectionbox.Top = MODMAIN.topofeditboxes
        resectionbox.Left = MODMAIN.leftofboxes
        Label4.Text = ""

        lookingfor = 1
        Label22.Text = "Select ORIENT Shot"
        MODMAIN.replacingcodes = False

    End Sub

    ''' <summary>
    ''' Tidies Shot descriptions in field 6. It handles a first word that is not all digits followed
    ''' by a short second word that is not all letters.
    ''' </summary>
    Private Sub ToolStripMenuItem30_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem30.Click
        Dim lookingstring As String = ""
        Dim alldigits As Boolean = False
        Dim allalphas As Boolean = False
        Dim I As Short
        Dim codesarray() As String
        Dim line1 As String

        For SA_POINTS.recordnum = 0 To MODMAIN.recordindex
            If MODMAIN.surveyrec(0, SA_POINTS.recordnum) = "Shot" Then
                line1 = MODMAIN.surveyrec(6, SA_POINTS.recordnum)
                codesarray = Split(line1, " ")
                ' At least two space-separated words are needed. If the first word is all digits,
                ' the line is left alone.
                If UBound(codesarray) > 0 Then
                    lookingstring = codesarray(0)
                    ' An empty word never counts as all digits or all letters.
                    alldigits = (Len(lookingstring) > 0)
                    For I = 1 To Len(lookingstring)
                        If Not Char.IsDigit(CChar(Mid(lookingstring, I, 1))) Then
                            alldigits = False
                        End If
                    Next
                    If alldigits = False Then
                        lookingstring = codesarray(1)
                        allalphas = (Len(lookingstring) > 0)
                        For I = 1 To Len(lookingstring)
                            If Not Char.IsLetter(CChar(Mid(lookingstring, I, 1))) Then
                                allalphas = False
                            End If
                        Next
                        ' For example, "CL 1 EDGE" becomes "CL1 EDGE" because "1" is not letters
                        ' and is shorter than 3 characters. A double space gives an empty second
                        ' word, so "TC  X" becomes "TC X".
                        If allalphas = False Then
                            If Len(lookingstring) < 3 Then
                                MODMAIN.surveyrec(6, SA_POINTS.recordnum) = Replace(line1, " ", "", 1, 1)
                                createlistrecord(SA_POINTS.recordnum)
                            End If
                        End If
                    End If
                End If
                ' Separately, any space before a period is removed, so "EP .5" becomes "EP.5".
                If InStr(1, MODMAIN.surveyrec(6, SA_POINTS.recordnum), " .") > 0 Then
                    MODMAIN.surveyrec(6, SA_POINTS.recordnum) = Replace(MODMAIN.surveyrec(6, SA_POINTS.recordnum), " .", ".")
                    createlistrecord(SA_POINTS.recordnum)
                End If

            End If
        Next
        listrecords.Refresh()
        SA_POINTS.recordnum = 0
    End Sub

    Private Sub Picture1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDoubleClick

        Call MOD_REDUCE_RW5.drawvectors()

    End Sub

    Private Sub Picture1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        mousedownx = e.X
        mousedowny = e.Y
    End Sub

    Private Sub Picture1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        mouseupx = e.X
        mouseupy = e.Y
        ' A movement of more than 20 pixels on either axis counts as a drag. Smaller movements are
        ' ignored.
        If Math.Abs(mouseupx - mousedownx) > 20 Or Math.Abs(mouseupy - mousedowny) > 20 Then
            'MOVE THE ITEM TO CURRENT POSITON
            If MOD_REDUCE_RW5.zoomwindowactive = True Then
                ' The zoom box is scaled up to the panel size. For example, an 800-wide panel and
                ' a box from x=100 to x=300 give resizex 4 and screenshiftx (800-400)/2 = 200,
                ' which is the pixel offset from the box centre to the panel centre.
                Dim resizex As Double = FORM_COORDS1.Picture1.Width / Math.Abs(mousedownx - mouseupx)
                Dim resizey As Double = FORM_COORDS1.Picture1.Height / Math.Abs(mousedowny - mouseupy)
                Dim screenshiftx As Double = (FORM_COORDS1.Picture1.Width - (mouseupx + mousedownx)) / 2.0
                Dim screenshifty As Double = (FORM_COORDS1.Picture1.Height - (mouseupy + mousedowny)) / 2.0
                ' The pixel offset is turned into world units through ratiox. Y is added because
                ' screen y grows downwards while northing grows upwards.
                MOD_REDUCE_RW5.midx -= screenshiftx * MOD_REDUCE_RW5.ratiox
                MOD_REDUCE_RW5.midy += screenshifty * MOD_REDUCE_RW5.ratiox
                ' Dividing by the smaller factor keeps the whole box in view. With resizex 4 and
                ' resizey 2, ratiox is halved.
                If resizex > resizey Then
                    MOD_REDUCE_RW5.ratiox /= resizey
                Else
                    MOD_REDUCE_RW5.ratiox /= resizex
                End If
                Call MOD_REDUCE_RW5.drawvectorstoscreen(screenshiftx, screenshifty)
            Else
                ' Without a zoom window, the drag offset in pixels is passed as a pan.
                Call MOD_REDUCE_RW5.drawvectorstoscreen(mouseupx - mousedownx, mouseupy - mousedowny)
            End If
        End If
    End Sub

    Private Sub Picture1_MouseWheel(sender As Object, e As MouseEventArgs) Handles Picture1.MouseWheel
        Debug.Print(e.Delta)
    End Sub

    ''' <summary>
    ''' Converts the pointer to world coordinates and shows the nearest reduced point.
    ''' </summary>
    Private Sub picture1_mousemove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove

        Try

            Dim orgx, orgy As Double
            Dim orgpointname As String
            Dim raworgx, raworgy As Double

            orgx = e.X
            orgy = e.Y
            Dim neardistance As Double = 9999999.0
            Dim dist As Double = 0.0

            Debug.Print(CStr(orgx) + "  " + CStr(orgy))
            ' Screen to world: for example, midx 1000, midscreenx 400, ratiox 0.5 and x 500 give
            ' 1000 + 100*0.5 = 1050. Y is mirrored around midscreeny.
            raworgx = (midx + (orgx - midscreenx) * ratiox)
            raworgy = (midy + (midscreeny - orgy) * ratiox)
            Debug.Print(CStr(raworgx) + "  " + CStr(raworgy))
            Debug.Print(CStr(midscreeny) + "  " + CStr(midy) + "  " + CStr(ratiox))

            Label_coords.Text = Format(raworgx, "0.0") + " , " + Format(raworgy, "0.0")

            'FIND THE CLOSEST LABEL TO MOUSEPOINTER -- DISPLAY IT
            orgpointname = ""
            ' Linear search for the least distance. On ties the earlier point is kept because the
            ' test is strict.
            For I = 0 To coordin_reduced_pts.GetLength(0) - 1
                With coordin_reduced_pts(I)
                    dist = Math.Sqrt((raworgx - .Easting) ^ 2 + (raworgy - .Northing) ^ 2)

                    If dist < neardistance Then
                        orgpointname = Format(.Number, "") + " - " + .Rawdescription
                        neardistance = dist
                        Debug.Print(orgpointname + " ---  " + coordin_reduced_pts(I).Rawdescription)
                    End If
                End With
            Next I
            Label_pointdata.Text = orgpointname
        Catch
            'DO NOTHING
        End Try

    End Sub

    ''' <summary>
    ''' Zooms only when the wheel is over TabControl1. Scrolling down multiplies ratiox (world units
    ''' per pixel) by 1.2, which zooms out. Scrolling up multiplies it by 0.8, which zooms in. One
    ''' step each way leaves 0.96 of the start value. The view is then redrawn with no shift.
    ''' </summary>
    Private Sub Form_coordinates_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            Dim ctrlParent As Control = Me.GetChildAtPoint(e.Location)
            If ctrlParent IsNot Nothing Then
                If ctrlParent.Name = "TabControl1" Then
                    If e.Delta < 0 Then
                        ratiox = 1.2 * ratiox
                    Else
                        ratiox = 0.8 * ratiox
                    End If
                    Call drawvectorstoscreen(0, 0)
                End If
                Debug.WriteLine("Over control: " + ctrlParent.Name + " wheel=" + CStr(e.Delta))
            End If
        Catch
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Handles resection picks, and only while resectionbox is showing. The selected grid row
    ''' becomes SA_POINTS.recordnum.
    ''' </summary>
    Private Sub listrecords_mousedoubleClick(eventSender As Object, eventArgs As EventArgs) Handles listrecords.MouseDoubleClick

        Dim orgx, orgy As Double
        Dim deltay, dlocal As Double
        If resectionbox.Visible = False Then
            Exit Sub
        End If
        SA_POINTS.recordnum = listrecords.CurrentRow.Index
        Select Case lookingfor

            ' The first pick must be an Orient record. Its row and station number are kept for
            ' matching later shots.
            Case 1  'FIND THE ORIENT STATION
                If MODMAIN.surveyrec(0, SA_POINTS.recordnum) = "Orient" Then
                    freestationindex = SA_POINTS.recordnum
                    Label22.Text = "Select Observations"
                    lookingfor = 2

                    Label20.Text = ""
                    lab_stationnum.Visible = True
                    freestationnum = MODMAIN.surveyrec(1, SA_POINTS.recordnum)
                    lab_stationnum.Text = freestationnum
                Else
                    MsgBox("The Record Selected was not a BASE Station")
                End If

            Case Else  '  FIND THE RECORD REFRENCING THE SELECTED BASE PLATE "SHOT"
                If MODMAIN.surveyrec(0, SA_POINTS.recordnum) = "Shot" Then
                    ' A shot is accepted only if its field 1 matches the chosen Orient record's
                    ' field 1.
                    If MODMAIN.surveyrec(1, SA_POINTS.recordnum) = MODMAIN.surveyrec(1, freestationindex) Then
                        'LOOK FOR THE COORDINATES OF THE ORIENT POINT SO WE CAN LOAD IN up to three control points
                        hascontrol = False
                        For I = UBound(MODMAIN.surveyrec, 2) To 0 Step -1
                            If MODMAIN.surveyrec(0, I) = "Coord" Then
                                If MODMAIN.surveyrec(1, I) = MODMAIN.surveyrec(2, SA_POINTS.recordnum) Then
                                    hascontrol = True
                                    Exit For
                                End If
                            End If

                        Next I
                        If hascontrol = True Then 'IF THERE IS A CONTROL PT GOOD
                            Dim II As Integer
                            lookingfor += 1
                            ' The first accepted shot makes lookingfor 3 and fills rpt(0). Each
                            ' later shot grows rpt by one.
                            ReDim Preserve rpt(lookingfor - 3)
                            ' Scans from the first record through the shot, so the last HT and PC
                            ' records before it set ht, hi and prismcorrection.
                            For II = 0 To SA_POINTS.recordnum
                                If MODMAIN.surveyrec(0, II) = "HT" Then
                                    ht = Val(MODMAIN.surveyrec(2, II))
                                    hi = Val(MODMAIN.surveyrec(1, II))
                                End If
                                If MODMAIN.surveyrec(0, II) = "PC" Then
                                    prismcorrection = Val(MODMAIN.surveyrec(1, II))
                                End If
                            Next
                            'FILL IN THE CONTROL POINT
                            rpt(lookingfor - 3).x = MODMAIN.surveyrec(2, I)
                            ' The control coordinates come from fields 2, 3 and 4 of the Coord row
                            ' at I.
                            rpt(lookingfor - 3).y = MODMAIN.surveyrec(3, I)
                            rpt(lookingfor - 3).z = MODMAIN.surveyrec(4, I)
                            'MAKE A REPLACEMENT RECORD FIT thE HT OF mainTAIN
                            FSdist = Val(MODMAIN.surveyrec(3, SA_POINTS.recordnum)) + prismcorrection
                            ' The slope distance includes the prism correction. The horizontal
                            ' angle is brought into 0 to 360, for example -30 becomes 330.
                            FSAngle = STR_DMSTODECI(Val(MODMAIN.surveyrec(4, SA_POINTS.recordnum)))
                            Do While FSAngle > 360
                                FSAngle -= 360
                            Loop
                            Do While FSAngle < 0
                                FSAngle += 360
                            Loop
                            ' The constant is pi/180, so VERTANGLE is in radians and measured from
                            ' the zenith.
                            VERTANGLE = STR_DMSTODECI(Val(MODMAIN.surveyrec(5, SA_POINTS.recordnum))) * 0.017453292519943278
                            ' Vertical angles past 180 degrees are reflected and the horizontal
                            ' angle is turned by 180. For example, V 270 and H 30 become V 90 and
                            ' H 210.
                            If VERTANGLE > 3.14159265358979 Then
                                VERTANGLE = 6.28318530717958 - VERTANGLE
                                If FSAngle > 180 Then
                                    FSAngle -= 180
                                Else
                                    FSAngle += 180
                                End If
                            End If


                            ' Horizontal distance is |sin V| times the slope, and the vertical
                            ' component is cos V times the slope. A slope of 100 at V 90 gives HD
                            ' 100 and a rise of 0.
                            dlocal = Math.Abs(Math.Sin(VERTANGLE) * FSdist)
                            deltay = Math.Cos(VERTANGLE) * FSdist

                            ' Local east is sin and local north is cos of the angle. At 90
                            ' degrees, xlocal equals dlocal and ylocal is 0.
                            FSAngle = FSAngle * 0.017453292519943278
                            rpt(lookingfor - 3).xlocal = Math.Sin(FSAngle) * dlocal
                            rpt(lookingfor - 3).ylocal = Math.Cos(FSAngle) * dlocal

                            'DOING NOTHING WITH THE CURVE DEFLECTON YET.  85 CM FOR 500 M
                            'USE EQUATION 0.85825 * ((L/1000) ^ 2)  (IN meters) L IN M

                            orgy = 0.858 * dlocal * dlocal / 12744000.0#   'CONVERT TO CM/CM FACTOR

                            'NOW WRITE DLOCAL AND THE DIFFERENCE IN HEIGHT TO RPT
                            'USE EQUATION 0.929 S ^ 2 SinZ CosZ/6370000

                            orgx = 0.929 * FSdist * FSdist * Math.Sin(VERTANGLE) * Math.Cos(VERTANGLE) / 6372000
                            ' The stored height difference is the target height minus the vertical
                            ' component minus the instrument height.
                            rpt(lookingfor - 3).rlocal = ht - deltay - hi
                            rpt(lookingfor - 3).HD = dlocal
                            Label21.Visible = True
                            Label20.Visible = True

                            ' Builds a comma-separated list of the picked point names.
                            If Len(Label20.Text) > 0 Then
                                Label20.Text = Label20.Text + ", " + MODMAIN.surveyrec(2, SA_POINTS.recordnum)
                            Else
                                Label20.Text = MODMAIN.surveyrec(2, SA_POINTS.recordnum)
                            End If

                            ' From the second accepted shot on (lookingfor 4), the cancel button
                            ' caption changes to "Process Resection".
                            If lookingfor > 3 Then
                                cb_resectioncancel.Text = "Process Resection"
                            End If


                        Else
                            MsgBox("There is co Coordinate information for this Point")
                        End If
                    Else
                        MsgBox("Shot is from a different Base Station")
                    End If
                Else
                    MsgBox("The Record Selected was not a BASE Station")
                End If

        End Select


    End Sub


End Class

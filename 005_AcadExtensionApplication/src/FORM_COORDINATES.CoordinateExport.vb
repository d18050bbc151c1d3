' Handles the coordinate output actions of the form. Saving asks for a .TXT name through a loop
' that repeats until the user picks a new file or confirms an overwrite, and export_coord then
' writes coordin_reduced_pts to that file. Printing writes the grid rows to a temporary CSV and
' opens it with the shell. The points button changes the sign of the numbers of the rows not
' marked "/", hides the form and starts the command-line point import.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form

    Public WithEvents cd_selectcontrolSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents frm_checkreplacement As System.Windows.Forms.GroupBox
    Public WithEvents TXT_EXISTINGSHOTINFO As System.Windows.Forms.TextBox
    Public WithEvents cmd_automatic As System.Windows.Forms.Button
    Public WithEvents cmd_replacecancel As System.Windows.Forms.Button
    Public WithEvents cmd_noreplace As System.Windows.Forms.Button
    Public WithEvents cmd_yesreplace As System.Windows.Forms.Button
    Public WithEvents lbl_replacementtext As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents resectionbox As System.Windows.Forms.GroupBox
    Public WithEvents cmd_acceptresection As System.Windows.Forms.Button
    Public WithEvents cb_resectioncancel As System.Windows.Forms.Button
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Lab_sf As System.Windows.Forms.Label
    Public WithEvents Lab_z As System.Windows.Forms.Label
    Public WithEvents Lab_n As System.Windows.Forms.Label
    Public WithEvents Lab_e As System.Windows.Forms.Label
    Public WithEvents lab_stationnum As System.Windows.Forms.Label
    Friend WithEvents Tickbox As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label_coords As System.Windows.Forms.Label
    Friend WithEvents Label_pointdata As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Coords_findsame As System.Windows.Forms.Button
    Friend WithEvents LeicaCodeFixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents list_error As System.Windows.Forms.DataGridView
    Friend WithEvents TraverseAdjustmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CheckBox_collate_obs As System.Windows.Forms.CheckBox

    ' PRINT COORDS
    Private Sub cmd_savecoords_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        exitingform = False
        getcoordfilename()
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves without writing anything. Leaving the loop falls through to
    ''' Coordwritefile, which exports the file, sets coords_saved and puts the file name in the form
    ''' title.
    ''' </summary>
    Private Sub getcoordfilename()
        Dim n As Short
        Dim bho As String
        Dim cc1 As String
        Dim pfn As String
        Dim filedialogreply As String
        Dim A As String

        Do
            ' With no coordinate file name yet, the default name comes from the data file.
            If Len(COORDFILENAME) = 0 Then COORDFILENAME = datafilename
            On Error GoTo Coordsavecancelled
            pfn = "C:"

            ' Scans backwards for the last backslash, so "D:\jobs\site.raw" gives the folder
            ' "D:\jobs\". With no backslash the folder stays "C:".
            For n = CShort(Len(datafilename)) To 1 Step -1
                Debug.Print(Mid(datafilename, n, 1) & " ")
                If Mid(datafilename, n, 1) = "\" Then
                    pfn = Mid(datafilename, 1, n)
                    Exit For
                End If
            Next n

            ' Replaces whatever follows the last dot with TXT, so "D:\jobs\site.raw" becomes
            ' "D:\jobs\site.TXT". A name with no dot is kept as it is.
            For n = CShort(Len(COORDFILENAME)) To 1 Step -1
                Debug.Print(Mid(datafilename, n, 1) & " ")
                If Mid(COORDFILENAME, n, 1) = "." Then
                    COORDFILENAME = Mid(COORDFILENAME, 1, n) & "TXT"
                    Exit For
                End If
            Next n

            ' Action Save File
            cd_savecoordsSave.InitialDirectory = pfn
            cd_savecoordsSave.FileName = COORDFILENAME
            cd_savecoordsSave.Filter = "TXT|*.TXT"
            If cd_savecoordsSave.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If


            COORDFILENAME = cd_savecoordsSave.FileName
            On Error GoTo Coordwriteerror
            ' Dir returns an empty string when no file matches, so a new name goes straight to the
            ' write.
            bho = Dir(COORDFILENAME)
            If bho = "" Then Exit Do
            'Confirm overwriting existing file 
            A = CStr(MsgBox(COORDFILENAME & " Exists. Are you sure you want to override it?", MsgBoxStyle.YesNo, "Existing File"))
            If A <> "6" Then
            Else
                Exit Do
            End If
        Loop

Coordwritefile:
        On Error GoTo Coordsavecancelled
        ' An error raised inside the export reports "Save Cancelled" and leaves coords_saved
        ' unchanged.
        export_coord()
        coords_saved = True
        Me.Text = "Reduced Coords : " & COORDFILENAME
        Exit Sub

Coordsavecancelled:
        MsgBox("Save Cancelled")
        Exit Sub

Coordwriteerror:
        ' An error after the dialog closes, such as one from Dir, still carries on to the write
        ' instead of stopping the save.
        Resume Coordwritefile

    End Sub

    ''' <summary>
    ''' Writes one comma-separated line for each index from 0 to num_pts inclusive: number, easting
    ''' to 8 decimals, northing and elevation to 9, then the raw description. It uses file number 4,
    ''' which is closed before returning.
    ''' </summary>
    Public Sub export_coord()
        Dim n, ct As Short
        Dim tempcofil As String

        ct = CShort(Len(COORDFILENAME))
        For n = ct To 1 Step -1
            If Mid(COORDFILENAME, n, 1) = "." Then
                tempcofil = Mid(COORDFILENAME, 1, n) & "RED"
            End If
        Next n

        FileOpen(4, COORDFILENAME, OpenMode.Output)
        For n = 0 To num_pts
            With coordin_reduced_pts(n)
                ' A point flagged as origin is written only when savextracontrol is "YES", and any
                ' other point is always written. Under Option Compare Text, "yes" also matches.
                If .origin Then
                    If savextracontrol = "YES" Then
                        PrintLine(4, .Number & "," & Format$(.Easting, "#0.00000000") & "," & Format$(.Northing, "#0.000000000") & "," & Format$(.Elevation, "#0.000000000") & "," & .Rawdescription)
                    End If

                Else
                    PrintLine(4, .Number & "," & Format$(.Easting, "#0.00000000") & "," & Format$(.Northing, "#0.000000000") & "," & Format$(.Elevation, "#0.000000000") & "," & .Rawdescription)
                End If
            End With

        Next n
        FileClose(4)

    End Sub

    Private Sub CMD_PRINT_COORDS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_PRINT_COORDS.Click

        COORDS_TO_CSV()
    End Sub

    ''' <summary>
    ''' Each row starts with column 1 and then takes column 3 onward, so columns 0 and 2 are left
    ''' out. The file in the StringerData folder is overwritten on every call.
    ''' </summary>
    Private Sub COORDS_TO_CSV()

        Dim j As Object
        Dim i As Object
        Dim fn As String
        Dim str_line As String
        fn = sub_registry.StringerData & "stringertemp_COORDS.csv"

        FileOpen(3, fn, OpenMode.Output)
        For j = 0 To list_coords.Rows.Count - 1
            str_line = list_coords.Item(1, j).Value
            For i = 3 To list_coords.Columns.Count - 1
                ' A row whose column 1 reads "Note" (in any case, under Option Compare Text) jumps
                ' straight to column 7. A Note row in a 9-column grid therefore gives
                ' "Note,col7,col8". After the first append the text no longer equals "Note", so
                ' the jump happens only once.
                If str_line = "Note" Then
                    i = 7
                End If
                str_line = str_line & "," & list_coords.Item(i, j).Value
            Next i
            PrintLine(3, str_line)
        Next j
        FileClose(3)

        Dim psi As New System.Diagnostics.ProcessStartInfo
        psi.FileName = fn
        ' Shell execution opens the CSV in whatever program is associated with that file type.
        psi.UseShellExecute = True
        System.Diagnostics.Process.Start(psi)
    End Sub

    ' Import coords into autocad
    Private Sub com_points_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles com_points.Click
        For I = 0 To list_coords.RowCount - 1
            If list_coords(0, I).Value = "/" Then
                ' do nothing
            Else
                coordin_reduced_pts(I).Number = -coordin_reduced_pts(I).Number
                coordin_reduced_pts(I).orig_number = -coordin_reduced_pts(I).orig_number
            End If
        Next

        ' The form is hidden rather than closed while the command-line import takes input.
        Me.Hide()
        Call import_points_commandline()

    End Sub

End Class

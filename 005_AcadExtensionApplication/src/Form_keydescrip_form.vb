Option Compare Text
Imports Teigha.DatabaseServices

Public Class Form_keydescrip_form
    ''' <summary>
    ''' Set by almost every edit handler; only cb_saveexit_Click reads it, to skip save_file when
    ''' nothing was touched. Load clears it after populating, since populating fires those handlers.
    ''' </summary>
    Dim somethingchanged As Boolean = False
    ''' <summary>
    ''' Set by CMD_ADDNEW_Click; tb_newcode_Leave reads it to decide between appending a record and
    ''' renaming the current one. Any list selection clears it.
    ''' </summary>
    Dim addingnew As Boolean
    Dim layername As BricscadDb.AcadLayer
    ''' <summary>
    ''' Shared loop counter, reused by several methods of this form.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Holds the "surveypoint_" candidate name, then the name returned by SA_POINTS.copyblock.
    ''' </summary>
    Dim newblockname As String = ""
    ''' <summary>
    ''' Raw entries from the "contourable" group's excluderaw, split on commas. Stays Nothing when
    ''' no group has that name.
    ''' </summary>
    Private noncontourablecodes As String()
    ''' <summary>
    ''' Working list of codes excluded from contouring, each stored as the code followed by "*".
    ''' cb_contour_Click edits it, and cb_saveexit_Click joins it back into the group.
    ''' </summary>
    Dim arrayofnoncontourablecodes As New ArrayList
    ''' <summary>
    ''' Set only by cb_contour_Click; gates rewriting the contourable group on save-and-exit.
    ''' </summary>
    Dim contourable_has_changed As Boolean = False
    ''' <summary>
    ''' Removes the selected record by copying every other record into an array one element shorter,
    ''' rebuilding the list box in the same pass so positions keep matching. Example: with 5 records
    ''' (UBound 4), deleting index 2 copies 0 and 1, then moves 3 and 4 down to 2 and 3, and index 2
    ''' stays selected. Deleting index 4 copies 0 to 3 and selects 3.
    ''' </summary>
    Private Sub cb_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_delete.Click
        somethingchanged = True
        Dim temparray() As keyrecord_structure ' temporary array of records
        Dim newindex As Integer
        Dim deletedrecord = LB_KEYCODES.SelectedIndex
        ' With no selection SelectedIndex is -1 and nothing is removed, though somethingchanged
        ' has already been set.
        If deletedrecord < 0 Then Exit Sub

        ' For a single record UBound is 0, so temparray becomes an empty array (UBound -1) and the
        ' selection below ends at -1.
        ReDim temparray(UBound(KEYRECORDS) - 1)
        LB_KEYCODES.Items.Clear()
        If deletedrecord = UBound(KEYRECORDS) Then
            'deleting last record in the point code array

            For newindex = 0 To UBound(KEYRECORDS) - 1
                temparray(newindex) = KEYRECORDS(newindex)
                LB_KEYCODES.Items.Add(KEYRECORDS(newindex).code)
            Next
            deletedrecord = deletedrecord - 1
        Else
            For newindex = 0 To deletedrecord - 1
                temparray(newindex) = KEYRECORDS(newindex)
                LB_KEYCODES.Items.Add(KEYRECORDS(newindex).code)
            Next

            For newindex = deletedrecord + 1 To UBound(KEYRECORDS)
                temparray(newindex - 1) = KEYRECORDS(newindex)
                LB_KEYCODES.Items.Add(KEYRECORDS(newindex).code)
            Next
        End If

        ReDim KEYRECORDS(UBound(temparray))

        ' KEYRECORDS ends up referencing temparray itself, replacing the array just sized by
        ' ReDim.
        KEYRECORDS = temparray
        ' Setting the selection fires LB_KEYCODES_SelectedIndexChanged, which reloads the controls
        ' from the record that now sits at this position.
        LB_KEYCODES.SelectedIndex = deletedrecord

    End Sub

    ''' <summary>
    ''' Binds a symbol drawing name to the current record. When the working database has a block of
    ''' that name, its preview icon is shown; otherwise the saved background is restored.
    ''' </summary>
    Private Sub cb_dwgfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_dwgfiles.SelectedIndexChanged

        somethingchanged = True
        ' Captured only on the first change, so later restores bring back the form's starting
        ' background rather than a block preview.
        If originalbackground Is Nothing Then originalbackground = PictureBox1.BackgroundImage

        ' Also matches the "<NONE>" that Button_convert_Click writes, because comparison ignores
        ' case here.
        If cb_dwgfiles.Text = "<none>" Then
            KEYRECORDS(LISTINDEX).symname = ""
            Button_convert.Enabled = False
            tb_SymbolLayer.Enabled = False
            PictureBox1.Image = Nothing
            PictureBox1.BackgroundImage = originalbackground
        Else
            Button_convert.Enabled = True
            KEYRECORDS(LISTINDEX).symname = cb_dwgfiles.Text
            tb_SymbolLayer.Enabled = True
            ' A symbol needs a layer, so an empty one defaults to "0" and focus moves to the layer
            ' box for editing.
            If KEYRECORDS(LISTINDEX).symlayer = "" Then
                KEYRECORDS(LISTINDEX).symlayer = "0"
                tb_SymbolLayer.Text = "0"
                tb_SymbolLayer.Focus()
            End If
            Dim acDb As Database = HostApplicationServices.WorkingDatabase
            ' The transaction only reads. Any exception is shown in a message box and leaves the
            ' current preview image in place.
            Using acTrans As Transaction = acDb.TransactionManager.StartTransaction()

                Try
                    ' Open the Block table for read
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = acTrans.GetObject(acDb.BlockTableId, OpenMode.ForRead)

                    'show the block's preview icon if the block exists
                    If acBlkTbl.Has(cb_dwgfiles.Text) Then

                        Dim acBlkTblRec As BlockTableRecord
                        ' The False argument keeps erased block records from being opened.
                        acBlkTblRec = acTrans.GetObject(acBlkTbl(cb_dwgfiles.Text), OpenMode.ForRead, False)

                        If acBlkTblRec.HasPreviewIcon Then
                            PictureBox1.BackgroundImage = acBlkTblRec.PreviewIcon
                        Else
                            PictureBox1.BackgroundImage = originalbackground
                        End If

                    Else
                        PictureBox1.BackgroundImage = originalbackground
                    End If
                    acTrans.Commit()
                Catch ex As System.Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, "Error in grafika")
                End Try
            End Using


        End If

    End Sub
    ''' <summary>
    ''' Stores the style text, not the index; the index is only shown when stringer_debugging is on.
    ''' </summary>
    Private Sub point_styles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles point_styles.SelectedIndexChanged
        If stringer_debugging Then MsgBox(point_styles.SelectedIndex)
        KEYRECORDS(LISTINDEX).pointstyle = point_styles.Text
        somethingchanged = True
    End Sub
    ''' <summary>
    ''' scflag packs the three scale boxes as bits above a base of 24: current scale 4, fixed scale
    ''' 2, parameter 1, with Checked counting as 1. Example: current scale and parameter checked
    ''' gives 4+0+1+24 = 29, which LB_KEYCODES_SelectedIndexChanged decodes back.
    ''' </summary>
    Private Sub cb_curscale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_curscale.CheckedChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).scflag = 4 * cb_curscale.CheckState + 2 * cb_fixscale.CheckState + cb_param.CheckState + 24
    End Sub

    ''' <summary>
    ''' Hides without saving; edits already made stay in KEYRECORDS in memory.
    ''' </summary>
    Private Sub cb_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_exit.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Same scflag packing as cb_curscale; focus then moves to the fixed-scale value.
    ''' </summary>
    Private Sub cb_fixscale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_fixscale.CheckedChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).scflag = 4 * cb_curscale.CheckState + 2 * cb_fixscale.CheckState + cb_param.CheckState + 24
        Tb_fixscale.Focus()
    End Sub
    ''' <summary>
    ''' Hides the form while getkeyfile picks a file. An empty name returns without showing the form
    ''' again.
    ''' </summary>
    Private Sub cb_newfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_newfile.Click

        Me.Hide()

        Dim newfilename = getkeyfile()

        If newfilename = "" Then Exit Sub

        stringerdb = newfilename
        ' The loop below reads KEYRECORDS from 0 to NUMRECORDS after this call, and Label12 shows
        ' the new stringerdb.
        get_kdfrecords()
        LB_KEYCODES.Items.Clear()
        LB_KEYCODES.SelectedIndex = -1

        Label12.Text = stringerdb
        For i = 0 To NUMRECORDS
            LB_KEYCODES.Items.Add(KEYRECORDS(i).code)
        Next
        ' Selecting index 0 loads the first record into the controls.
        LB_KEYCODES.SelectedIndex = 0
        REFRESH_POINTS(True)

        Me.Show()
    End Sub

    Private Sub cb_param_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_param.CheckedChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).scflag = 4 * cb_curscale.CheckState + 2 * cb_fixscale.CheckState + cb_param.CheckState + 24
    End Sub

    ''' <summary>
    ''' The check state is stored as its number (0 or 1) and assigned straight back when a record is
    ''' loaded.
    ''' </summary>
    Private Sub CB_ROTPARAM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ROTPARAM.CheckedChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).rotparam = CB_ROTPARAM.CheckState
    End Sub
    Private Sub cb_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_save.Click
        ' Unlike Save and Exit, this saves whether or not somethingchanged is set.
        set_sdb_storage(stringerdb)

        save_file(False)

    End Sub
    Private Sub cb_saveexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_saveexit.Click
        set_sdb_storage(stringerdb)
        If somethingchanged = True Then
            save_file(False)
            somethingchanged = False
        End If

        ' Only the first group named "contourable" is rewritten, as "Stringer_group_" plus its
        ' index with index+1 passed alongside. Its exclude list comes from
        ' arrayofnoncontourablecodes and every other setting from the existing entry.
        If contourable_has_changed = True Then
            For i = 0 To UBound(point_group_array)
                If point_group_array(i).pointgroupname = "contourable" Then
                    With point_group_array(i)
                        xrecords_class.creategroup("Stringer_group_" & i, .pointgroupname, .includeraw, arraylist_to_string(arrayofnoncontourablecodes), .includeElev, .excludeElev, .pointstyle, i + 1, .override_style, .contouroverride, .include_pointnumbers, .exclude_pointnumbers)
                    End With
                    Exit For

                End If
            Next
        End If
        ' The form is hidden before REFRESH_POINTS(True) runs.
        Me.Hide()
        REFRESH_POINTS(True)
    End Sub
    Private Sub CB_TEM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_TEM.SelectedIndexChanged
        somethingchanged = True
        If CB_TEM.Text <> "<none>" Then
            KEYRECORDS(LISTINDEX).bltemplate = CB_TEM.Text
        Else
            KEYRECORDS(LISTINDEX).bltemplate = ""
        End If
    End Sub
    ''' <summary>
    ''' Only prepares the code box; the record itself is created in tb_newcode_Leave once a code not
    ''' already listed is entered.
    ''' </summary>
    Private Sub CMD_ADDNEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_ADDNEW.Click
        addingnew = True
        tb_newcode.Text = ""
        tb_newcode.Focus()
        somethingchanged = True
    End Sub
    Private Sub Form_keydescrip_form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The icon is read from a resource embedded alongside this form's type.
        Me.Icon = New Icon(Me.[GetType](), "StringerSurveyS.ico")

        For i = 0 To UBound(point_group_array)
            If point_group_array(i).pointgroupname = "contourable" Then
                ' cb_contour_Click adds and removes entries in code* form, so its edits match
                ' entries only when they are written the same way here.
                noncontourablecodes = Split(point_group_array(i).excluderaw, ",")
                Exit For

            End If

        Next

        ' If no contourable group was found, noncontourablecodes is Nothing, the For Each raises,
        ' and the error is shown tagged " 1" while loading carries on.
        Try
            For Each noncontour As String In noncontourablecodes
                arrayofnoncontourablecodes.Add(noncontour)
            Next
        Catch ex As System.Exception
            MsgBox(Err.Description + " 1")
        End Try

        Label12.Text = stringerdb
        addingnew = False
        ' step1 only labels the stage shown in the error message; its values are not in stage
        ' order.
        Dim step1 As String
        Try
            step1 = "1"

            lb_stringerver.Text = STRINGERVERSION
            step1 = "1"
            LB_KEYCODES.Refresh()

            step1 = "1"
            ' NUMRECORDS is the highest index, not a count, so loops run 0 To NUMRECORDS
            ' inclusive.
            NUMRECORDS = UBound(KEYRECORDS)

            step1 = "3"
            step1 = "4"
            symbollayerlist()

            step1 = "5"
            GETTEMFILENAMES()
            CB_TEM.Items.Clear()
            CB_TEM.Items.Add("<none>")

            If template_filenames.Count > 0 Then
                For Each filename In template_filenames
                    CB_TEM.Items.Add(filename)
                Next
            End If

            step1 = "6"

            drawingfilelist()
            step1 = "7"
            step1 = "2"

            For i = 0 To NUMRECORDS
                LB_KEYCODES.Items.Add(KEYRECORDS(i).code)
            Next

            ' Selecting fires the record loader, whose control assignments set somethingchanged,
            ' hence the reset right after.
            LB_KEYCODES.SelectedIndex = 0

            somethingchanged = False
            LISTINDEX = 0
        Catch ex As Exception
            MsgBox(Err.Description & " " & step1)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the layer combos from layerlist, appending without clearing first. The 3D combo gets
    ''' only names starting "topo3d" in any case, upper-cased, plus TOPO3D when absent.
    ''' </summary>
    Private Sub symbollayerlist()
        Dim alayer As String
        Call getlayersfromacad()
        tb_SymbolLayer.Refresh()
        tb_2dlayer.Refresh()
        ComboBox_offset_layer.Refresh()
        tb_3dlayer.Refresh()
        tb_pointlayer.Refresh()
        For Each alayer In layerlist
            tb_SymbolLayer.Items.Add(alayer)
            tb_2dlayer.Items.Add(alayer)
            ComboBox_offset_layer.Items.Add(alayer)
            If Strings.Left(alayer, 6) = "topo3d" Then tb_3dlayer.Items.Add(UCase(alayer))
            tb_pointlayer.Items.Add(alayer)
        Next alayer
        ' Items.Contains compares exactly, but the items were upper-cased above, so an existing
        ' topo3d layer matches TOPO3D.
        If Not tb_3dlayer.Items.Contains("TOPO3D") Then tb_3dlayer.Items.Add(UCase("TOPO3D"))

    End Sub
    ''' <summary>
    ''' Central loader for the selected record. LISTINDEX is set first because each control
    ''' assignment below fires a handler that writes into KEYRECORDS(LISTINDEX), so those writes
    ''' must land on this same record.
    ''' </summary>
    Private Sub LB_KEYCODES_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LB_KEYCODES.SelectedIndexChanged
        addingnew = False
        LISTINDEX = LB_KEYCODES.SelectedIndex
        keyrecord = KEYRECORDS(LISTINDEX)
        tb_newcode.Text = KEYRECORDS(LISTINDEX).code
        tb_2dlayer.Text = KEYRECORDS(LISTINDEX).layer2d
        tb_3dlayer.Text = KEYRECORDS(LISTINDEX).layer3d
        ComboBox_offset_layer.Text = KEYRECORDS(LISTINDEX).layeroffset
        tb_SymbolLayer.Text = KEYRECORDS(LISTINDEX).symlayer

        ' Decodes scflag into the three scale boxes. Example: 27 = 24+2+1, so fixed scale and
        ' parameter checked. Each box change refires the scflag handlers, and the last write
        ' reflects all three boxes. Anything outside 25 to 31, including 24, is reset to current
        ' scale only (28) and written back.
        Select Case KEYRECORDS(LISTINDEX).scflag
            Case 25 : cb_param.CheckState = CheckState.Checked : cb_curscale.CheckState = CheckState.Unchecked : cb_fixscale.CheckState = CheckState.Unchecked
            Case 26 : cb_param.CheckState = CheckState.Unchecked : cb_curscale.CheckState = CheckState.Unchecked : cb_fixscale.CheckState = CheckState.Checked
            Case 27 : cb_param.CheckState = CheckState.Checked : cb_curscale.CheckState = CheckState.Unchecked : cb_fixscale.CheckState = CheckState.Checked
            Case 28 : cb_param.CheckState = CheckState.Unchecked : cb_curscale.CheckState = CheckState.Checked : cb_fixscale.CheckState = CheckState.Unchecked
            Case 29 : cb_param.CheckState = CheckState.Checked : cb_curscale.CheckState = CheckState.Checked : cb_fixscale.CheckState = CheckState.Unchecked
            Case 30 : cb_param.CheckState = CheckState.Unchecked : cb_curscale.CheckState = CheckState.Checked : cb_fixscale.CheckState = CheckState.Checked
            Case 31 : cb_param.CheckState = CheckState.Checked : cb_curscale.CheckState = CheckState.Checked : cb_fixscale.CheckState = CheckState.Checked
            Case Else : cb_param.CheckState = CheckState.Unchecked : cb_curscale.CheckState = CheckState.Checked : cb_fixscale.CheckState = CheckState.Unchecked : KEYRECORDS(LISTINDEX).scflag = 28
        End Select

        ' Values 1, 2 and 3 select 0D, 2D and 3D; any other value leaves the previous button
        ' checked.
        Select Case KEYRECORDS(LISTINDEX).bline
            Case 1 : OptionButton_0D.Checked = True
            Case 2 : OptionButton_2D.Checked = True
            Case 3 : OptionButton_3D.Checked = True
        End Select
        tb_descr.Text = KEYRECORDS(LISTINDEX).descr
        tb_pointlayer.Text = KEYRECORDS(LISTINDEX).ptlayer
        Dim bltemplate As String
        bltemplate = KEYRECORDS(LISTINDEX).bltemplate
        If Len(bltemplate) > 0 Then
            CB_TEM.Text = KEYRECORDS(LISTINDEX).bltemplate
        Else
            If CB_TEM.Items.Count > 0 Then CB_TEM.SelectedIndex = 0
        End If

        ' An empty point style is saved back as SURVEYPOINT just by viewing the record.
        If Len(KEYRECORDS(LISTINDEX).pointstyle) = 0 Then KEYRECORDS(LISTINDEX).pointstyle = "SURVEYPOINT"
        point_styles.Text = KEYRECORDS(LISTINDEX).pointstyle.ToUpper
        Dim symname As String
        symname = KEYRECORDS(LISTINDEX).symname.ToUpper
        If Len(symname) > 0 Then
            cb_dwgfiles.Text = KEYRECORDS(LISTINDEX).symname.ToUpper
        Else
            cb_dwgfiles.Text = "<none>"
        End If
        ' Format with an empty format string gives the general number text.
        Tb_fixrotation.Text = Format(KEYRECORDS(LISTINDEX).rotfix, "")
        CB_ROTPARAM.CheckState = KEYRECORDS(LISTINDEX).rotparam
        Tb_fixscale.Text = Format(KEYRECORDS(LISTINDEX).scfix, "")
        ' Contour is forced to 0 or 1 and written back, so it can be assigned as Unchecked or
        ' Checked.
        Dim contour As Short = KEYRECORDS(LISTINDEX).contour
        If Not (contour = 0 Or contour = 1) Then
            contour = 1
            KEYRECORDS(LISTINDEX).contour = 1
        End If
        cb_contour.CheckState = contour
    End Sub

    ''' <summary>
    ''' It has no Handles clause. Enter (13) commits the upper-cased 2D layer and moves to the 3D
    ''' box; the key is passed back unchanged, and a code of 0 is marked handled.
    ''' </summary>
    Private Sub tb_2dlayer_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
        If KeyAscii = 13 Then
            KEYRECORDS(LISTINDEX).layer2d = UCase(tb_2dlayer.Text)
            tb_3dlayer.Focus()
        End If
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then EventArgs.Handled = True

    End Sub
    Private Sub drawingfilelist()
        Dim i As Integer
        point_styles.Items.Clear()
        cb_dwgfiles.Items.Clear()
        cb_dwgfiles.Items.Add("<none>")
        For i = 0 To UBound(Pointstyles)
            point_styles.Items.Add(Pointstyles(i).ToUpper)
        Next
        For i = 0 To UBound(FILENAMES)
            cb_dwgfiles.Items.Add(FILENAMES(i).ToUpper)
        Next
    End Sub
    ''' <summary>
    ''' It has no Handles clause; it stores the 2D layer upper-cased.
    ''' </summary>
    Private Sub tb_2dlayer_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        KEYRECORDS(LISTINDEX).layer2d = UCase(tb_2dlayer.Text)
    End Sub
    ''' <summary>
    ''' It has no Handles clause; Enter commits the upper-cased 3D layer without moving focus.
    ''' </summary>
    Private Sub tb_3dlayer_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
        If KeyAscii = 13 Then
            KEYRECORDS(LISTINDEX).layer3d = UCase(tb_3dlayer.Text)
        End If
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then EventArgs.Handled = True
    End Sub

    Private Sub tb_3dlayer_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        KEYRECORDS(LISTINDEX).layer3d = UCase(tb_3dlayer.Text)
    End Sub

    ''' <summary>
    ''' Enter commits the description and selects all of the point layer text before focusing it, so
    ''' typing replaces it.
    ''' </summary>
    Private Sub tb_descr_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tb_descr.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
        If KeyAscii = 13 Then
            KEYRECORDS(LISTINDEX).descr = tb_descr.Text
            tb_pointlayer.SelectionStart = 0
            tb_pointlayer.SelectionLength = Len(tb_pointlayer.Text)
            tb_pointlayer.Focus()

        End If
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then EventArgs.Handled = True

    End Sub

    Private Sub tb_descr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_descr.Leave
        KEYRECORDS(LISTINDEX).descr = tb_descr.Text

    End Sub

    Private Sub tb_descr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_descr.TextChanged
        somethingchanged = True
    End Sub
    ''' <summary>
    ''' Has three outcomes: a code already listed just selects that record, add mode appends a new
    ''' record, and otherwise the current record is renamed. Retyping the current code finds itself
    ''' and changes nothing.
    ''' </summary>
    Private Sub tb_newcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_newcode.Leave
        If tb_newcode.Text = "" Then Exit Sub
        tb_newcode.Text = UCase(tb_newcode.Text)
        Debug.Print(UBound(KEYRECORDS))
        Dim findme As Integer

        ' Scanning to the list box count relies on the list and KEYRECORDS having the same length.
        For findme = 0 To LB_KEYCODES.Items.Count - 1
            If tb_newcode.Text = KEYRECORDS(findme).code Then
                LISTINDEX = findme
                LB_KEYCODES.SelectedIndex = LISTINDEX
                Exit Sub
            End If
        Next findme ' scan array for existance of code

        If addingnew = True Then  'New code doesn't exist then add default values

            ' The new record starts as a copy of the currently selected one. Example: UBound 9
            ' gives NUMRECORDS 10, filled from KEYRECORDS(LISTINDEX), with only the code replaced.
            NUMRECORDS = UBound(KEYRECORDS) + 1
            ReDim Preserve KEYRECORDS(NUMRECORDS)
            KEYRECORDS(NUMRECORDS) = KEYRECORDS(LISTINDEX)
            KEYRECORDS(NUMRECORDS).code = UCase(tb_newcode.Text)
            LB_KEYCODES.Items.Add(KEYRECORDS(NUMRECORDS).code)
            LISTINDEX = LB_KEYCODES.Items.Count - 1
            ' Selecting fires the loader, which shows the copied fields under the new code.
            LB_KEYCODES.SelectedIndex = LISTINDEX
            addingnew = False
        Else 'change the current code name.. 
            ' Any error during the rename jumps to the message below.
            On Error GoTo blech

            KEYRECORDS(LISTINDEX).code = tb_newcode.Text
            ' Rebuilding the list drops the current selection.
            LB_KEYCODES.Items.Clear()
            For findme = 0 To KEYRECORDS.Count - 1
                LB_KEYCODES.Items.Add(KEYRECORDS(findme).code)
            Next
            Exit Sub

blech:
            MsgBox("Dunno")
        End If

    End Sub
    ''' <summary>
    ''' It has no Handles clause; it copies the text unchanged, unlike the 2D and 3D layers.
    ''' </summary>
    Private Sub tb_pointlayer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        KEYRECORDS(LISTINDEX).ptlayer = tb_pointlayer.Text
    End Sub

    Private Sub tb_symlayer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        KEYRECORDS(LISTINDEX).symlayer = UCase(tb_SymbolLayer.Text)
    End Sub
    ''' <summary>
    ''' Only moves focus; the key goes back unchanged, and a code of 0 is marked handled.
    ''' </summary>
    Private Sub Tb_newcode_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tb_newcode.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' Moving focus on fires tb_newcode_Leave, which confirms the code.
            tb_descr.Focus()
        End If
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then EventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Val reads the leading number, so "2.5x" gives 2.5 and non-numeric text gives 0.
    ''' </summary>
    Private Sub Tb_fixscale_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tb_fixscale.KeyPress
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
        If KeyAscii = 13 Then
            KEYRECORDS(LISTINDEX).scfix = Val(Tb_fixscale.Text)
            CB_ROTPARAM.Focus()
        End If
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then EventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' The scale is stored on every keystroke, so the Enter handler only repeats it and moves
    ''' focus.
    ''' </summary>
    Private Sub Tb_fixscale_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tb_fixscale.TextChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).scfix = Val(Tb_fixscale.Text)
    End Sub

    ''' <summary>
    ''' Val parsing as for the fixed scale; text without a leading number stores 0.
    ''' </summary>
    Private Sub Tb_fixrotation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tb_fixrotation.TextChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).rotfix = Val(Tb_fixrotation.Text)
    End Sub

    ''' <summary>
    ''' All three buttons are read, so whichever is checked sets bline (0D 1, 2D 2, 3D 3) regardless
    ''' of which button fired.
    ''' </summary>
    Private Sub OptionButton_2D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionButton_2D.CheckedChanged
        somethingchanged = True
        If OptionButton_2D.Checked = True Then KEYRECORDS(LISTINDEX).bline = 2
        If OptionButton_3D.Checked = True Then KEYRECORDS(LISTINDEX).bline = 3
        If OptionButton_0D.Checked = True Then KEYRECORDS(LISTINDEX).bline = 1

    End Sub
    Private Sub OptionButton_0D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionButton_0D.CheckedChanged
        somethingchanged = True
        If OptionButton_2D.Checked = True Then KEYRECORDS(LISTINDEX).bline = 2
        If OptionButton_3D.Checked = True Then KEYRECORDS(LISTINDEX).bline = 3
        If OptionButton_0D.Checked = True Then KEYRECORDS(LISTINDEX).bline = 1

    End Sub
    ''' <summary>
    ''' Enter, Tab and line feed move on to the symbol list. Letters, digits, space, backspace,
    ''' underscore, plus, hyphen, period and delete pass; any other character is replaced by
    ''' character 0.
    ''' </summary>
    Private Sub tb_SymbolLayer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_SymbolLayer.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13, 9, 10
                cb_dwgfiles.Focus()
            Case 48 To 57, 97 To 122, 65 To 90 'Alpha Numeric characters allowed
            Case 32, 8, 95, 43, 45, 46, 127 'Other characters allowed
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    ''' <summary>
    ''' The name is accepted only if os3d.CreateLayer succeeds with it; otherwise the box reverts to
    ''' the record's stored layer.
    ''' </summary>
    Private Sub tb_SymbolLayer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_SymbolLayer.Leave
        If Not (os3d.CreateLayer(tb_SymbolLayer.Text, 7)) Then
            'bad layer 
            MsgBox("That is an Invalid Layer Name")
            tb_SymbolLayer.Text = KEYRECORDS(LISTINDEX).symlayer
        Else
            KEYRECORDS(LISTINDEX).symlayer = tb_SymbolLayer.Text
        End If
    End Sub

    Private Sub tb_SymbolLayer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_SymbolLayer.SelectedIndexChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).symlayer = tb_SymbolLayer.Text
    End Sub

    Private Sub tb_2dlayer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_2dlayer.SelectedIndexChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).layer2d = tb_2dlayer.Text
    End Sub

    Private Sub tb_3dlayer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_3dlayer.SelectedIndexChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).layer3d = tb_3dlayer.Text
    End Sub

    Private Sub tb_pointlayer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_pointlayer.SelectedIndexChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).ptlayer = tb_pointlayer.Text
    End Sub
    ''' <summary>
    ''' Builds the target name, e.g. symbol TREE gives "surveypoint_TREE", and skips conversion when
    ''' that style already exists or no symbol is chosen.
    ''' </summary>
    Private Sub Button_convert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_convert.Click
        ' this checks against point_layerstyles
        newblockname = "surveypoint_" & cb_dwgfiles.Text
        If member(newblockname, Pointstyles) Or cb_dwgfiles.Text = "<none>" Then
            Exit Sub

        End If
        ' The copyblock result replaces the candidate name; an empty result means nothing is
        ' changed below.
        newblockname = SA_POINTS.copyblock(point_styles.Text, cb_dwgfiles.Text, tb_SymbolLayer.Text)

        If Len(newblockname) > 0 Then
            ' On success the new style replaces the symbol: symname becomes "<NONE>" and both
            ' lists are reloaded so the new style appears.
            KEYRECORDS(LISTINDEX).pointstyle = newblockname
            KEYRECORDS(LISTINDEX).symname = "<NONE>"
            sub_registry.drawingfilelist()
            drawingfilelist()
            point_styles.Text = newblockname
            cb_dwgfiles.Text = "<none>"
            tb_SymbolLayer.Enabled = False
        End If

    End Sub
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown1.ValueChanged
        somethingchanged = True
    End Sub

    Private Sub Cb_fixrotation_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        somethingchanged = True
    End Sub

    ''' <summary>
    ''' Only flags a change; bline 3 is written by the 0D and 2D handlers, which also read this
    ''' button.
    ''' </summary>
    Private Sub OptionButton_3D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionButton_3D.CheckedChanged
        somethingchanged = True
    End Sub

    ''' <summary>
    ''' Uses Click rather than CheckedChanged, so the loader setting CheckState does not touch the
    ''' list. The code comes from tb_newcode plus "*", e.g. TREE gives "TREE*", and ArrayList
    ''' matching is exact.
    ''' </summary>
    Private Sub cb_contour_Click(sender As Object, e As EventArgs) Handles cb_contour.Click
        somethingchanged = True
        contourable_has_changed = True
        Dim starrycode As String = tb_newcode.Text & "*"
        If cb_contour.Checked Then
            ' The string "1" or "0" is converted into the numeric contour field.
            KEYRECORDS(LISTINDEX).contour = "1"
            If arrayofnoncontourablecodes.Contains(starrycode) Then arrayofnoncontourablecodes.Remove(starrycode)
        Else
            KEYRECORDS(LISTINDEX).contour = "0"
            If Not (arrayofnoncontourablecodes.Contains(starrycode)) Then arrayofnoncontourablecodes.Add(starrycode)
        End If
    End Sub

    Private Sub tb_newcode_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tb_newcode.TextChanged
    End Sub

    Private Sub Label10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label10.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If CB_TEM.Text <> "<none>" Then
            KEYRECORDS(LISTINDEX).bltemplate = CB_TEM.Text
        Else
            Exit Sub
        End If

        Me.Hide()
        Dim edittemp = New Form_edittemp()


        edittemp.ComboBox_List_of_templates.Items.Clear()

        For Each filename In template_filenames
            edittemp.ComboBox_List_of_templates.Items.Add(filename)

        Next


        ' Falls back to the first template when the chosen name is not in the editor's list.
        If edittemp.ComboBox_List_of_templates.Items.Contains(CB_TEM.Text) Then
            edittemp.ComboBox_List_of_templates.Text = CB_TEM.Text
        Else
            edittemp.ComboBox_List_of_templates.SelectedIndex = 0
        End If
        edittemp.ShowDialog()
        edittemp.Dispose()
        Me.Show()
    End Sub

    ''' <summary>
    ''' save_file(True) runs regardless of somethingchanged; the label then shows stringerdb as it
    ''' stands after saving.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        save_file(True)
        Label12.Text = stringerdb
    End Sub

    ''' <summary>
    ''' Stores the text unchanged, without upper-casing.
    ''' </summary>
    Private Sub ComboBox_offset_layer_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox_offset_layer.SelectedIndexChanged
        somethingchanged = True
        KEYRECORDS(LISTINDEX).layeroffset = ComboBox_offset_layer.Text
    End Sub
End Class

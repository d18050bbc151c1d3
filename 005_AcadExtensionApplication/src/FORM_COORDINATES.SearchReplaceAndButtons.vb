Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' The handlers of the buttons that had none: search and replace in the record codes (checked one
''' record at a time, or all at once, and undone as a whole), the angle unit, the scale factor box,
''' the BC/BS swap and the note toggle of the selected record.
''' </summary>
Partial Public Class FORM_COORDINATES

    Dim searchrow As Integer = -1
    Dim previous_codes As New Dictionary(Of Integer, String)

    Private Sub cmd_replace_Click(sender As Object, e As EventArgs) Handles cmd_replace.Click
        FRM_SEARCHREP.Visible = True
        FRM_SEARCHREP.BringToFront()
        txt_searchfor.Focus()
    End Sub

    Private Sub cmd_txtrep_proceed_Click(sender As Object, e As EventArgs) Handles cmd_txtrep_proceed.Click
        If txt_searchfor.Text = "" Then Exit Sub
        previous_codes.Clear()
        automatic = False
        searchrow = -1
        nextreplacement()
    End Sub

    ''' <summary>
    ''' Finds the next record after searchrow whose code holds the search text and shows it with the
    ''' code it would get; with Replace ALL each is replaced without asking. Past the last record
    ''' the check panel closes.
    ''' </summary>
    Private Sub nextreplacement()
        Do
            searchrow += 1
            If searchrow > UBound(surveyrec, 2) Then
                frm_checkreplacement.Visible = False
                automatic = False
                Exit Sub
            End If
            If surveyrec(0, searchrow) <> "Note" AndAlso InStr(surveyrec(6, searchrow), txt_searchfor.Text) > 0 Then
                If Not automatic Then Exit Do
                replacecode()
            End If
        Loop
        TXT_EXISTINGSHOTINFO.Text = surveyrec(6, searchrow)
        lbl_replacementtext.Text = Replace(surveyrec(6, searchrow), txt_searchfor.Text, txt_replace.Text)
        frm_checkreplacement.Visible = True
        frm_checkreplacement.BringToFront()
    End Sub

    ''' <summary>
    ''' Replaces the search text in the code of record searchrow, keeping the old code for undo.
    ''' </summary>
    Private Sub replacecode()
        If Not previous_codes.ContainsKey(searchrow) Then previous_codes.Add(searchrow, surveyrec(6, searchrow))
        surveyrec(6, searchrow) = Replace(surveyrec(6, searchrow), txt_searchfor.Text, txt_replace.Text)
        createlistrecord(searchrow)
        CMD_UNDO_PREV.Visible = True
    End Sub

    Private Sub cmd_yesreplace_Click(sender As Object, e As EventArgs) Handles cmd_yesreplace.Click
        replacecode()
        nextreplacement()
    End Sub

    Private Sub cmd_noreplace_Click(sender As Object, e As EventArgs) Handles cmd_noreplace.Click
        nextreplacement()
    End Sub

    Private Sub cmd_automatic_Click(sender As Object, e As EventArgs) Handles cmd_automatic.Click
        automatic = True
        replacecode()
        nextreplacement()
    End Sub

    Private Sub cmd_replacecancel_Click(sender As Object, e As EventArgs) Handles cmd_replacecancel.Click
        frm_checkreplacement.Visible = False
    End Sub

    Private Sub cmd_txt_rep_cancel_Click(sender As Object, e As EventArgs) Handles cmd_txt_rep_cancel.Click
        frm_checkreplacement.Visible = False
        FRM_SEARCHREP.Visible = False
    End Sub

    Private Sub CMD_UNDO_PREV_Click(sender As Object, e As EventArgs) Handles CMD_UNDO_PREV.Click
        For Each row As Integer In previous_codes.Keys
            surveyrec(6, row) = previous_codes(row)
            createlistrecord(row)
        Next
        previous_codes.Clear()
    End Sub

    ''' <summary>
    ''' The list index is the angle unit: 0 DMS, 1 Grads. Clearing the list gives -1, which is
    ''' not kept.
    ''' </summary>
    Private Sub Combo_angle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Combo_angle.SelectedIndexChanged
        If Combo_angle.SelectedIndex >= 0 Then angletype = Combo_angle.SelectedIndex
    End Sub

    ''' <summary>
    ''' Shows or hides the scale factor box beneath the button.
    ''' </summary>
    Private Sub Command1_Click(sender As Object, e As EventArgs) Handles Command1.Click
        tb_scalefactor.Visible = Not tb_scalefactor.Visible
        If tb_scalefactor.Visible Then tb_scalefactor.Focus()
    End Sub

    Private Sub Command2_Click(sender As Object, e As EventArgs) Handles Command2.Click
        SWITCH_BC_BS()
    End Sub

    ''' <summary>
    ''' "To Note" comments the selected record out; "From Note" turns a note made so back into the
    ''' record it was (type, five fields, code, as maketonote wrote them).
    ''' </summary>
    Private Sub delete_Click(sender As Object, e As EventArgs) Handles delete.Click
        If delete.Text = "From Note" Then
            Dim fields() As String = Split(surveyrec(6, recordnum), ",", 7)
            ReDim Preserve fields(6)
            For i As Integer = 0 To 5
                surveyrec(i, recordnum) = fields(i)
            Next
            surveyrec(6, recordnum) = fields(6)
            createlistrecord(recordnum)
            delete.Text = "To Note"
        Else
            deleterecord()
        End If
    End Sub

    ''' <summary>
    ''' CSV on the Options page writes the coordinates of the records as they are now: they are
    ''' reduced first, as the coordinates page does when it is shown.
    ''' </summary>
    Private Sub Command3_Click(sender As Object, e As EventArgs) Handles Command3.Click
        If Not coordinateonly Then REDUCE_RW5(datafilename)
        COORDS_TO_CSV()
    End Sub

    Private Sub FORM_COORDINATES_Click(sender As Object, e As EventArgs) Handles Me.Click
        cell_text.Visible = False
    End Sub

    Private Sub FORM_COORDINATES_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then Me.Close()
    End Sub

End Class

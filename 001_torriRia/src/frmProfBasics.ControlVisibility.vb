' Shows or hides the form's width and title-block inputs to match a checkbox and a combo box, and
' rebuilds section tabs when the grid option changes. Each public routine sets every control it
' manages in both branches, so calling it again after any change leaves the form consistent. The
' change handlers simply delegate to these routines. A formLoading flag makes them do nothing
' while the form is still being filled. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text
Partial Public Class frmProfBasics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A checked box means one width applies to both sides, so only the single width box shows.
    ''' Unchecked, the single box is hidden and the separate left and right line and text boxes and
    ''' their four labels appear.
    ''' </summary>
    Public Sub showwidthboxes()
        If formLoading Then Exit Sub
        If chkSymmetricWidth.Checked = True Then
            txtdsymmetricwidth.Visible = True
            txtdLeftLines.Visible = False
            txtDLeftText.Visible = False
            txtdRightLines.Visible = False
            txtdRightText.Visible = False
            Label25.Visible = False
            Label26.Visible = False
            Label27.Visible = False
            Label28.Visible = False
        Else
            txtdsymmetricwidth.Visible = False
            txtdLeftLines.Visible = True
            txtDLeftText.Visible = True
            txtdRightLines.Visible = True
            txtdRightText.Visible = True
            Label25.Visible = True
            Label26.Visible = True
            Label27.Visible = True
            Label28.Visible = True
        End If
    End Sub
    Private Sub chkSymmetricWidth_CheckedChanged(sender As Object, e As EventArgs) Handles chkSymmetricWidth.CheckedChanged
        If formLoading Then Exit Sub
        ' showwidthboxes checks formLoading again itself, so the guard above only skips the call.
        showwidthboxes()
    End Sub
    Public Sub showTitleBlockControls()
        If formLoading Then Exit Sub
        ' Trim means a title block of only spaces counts as empty and shows the default size
        ' boxes. The margin boxes and Label6 to Label9 are visible in both branches.
        If Trim(cboTitleBlock.Text) <> "" Then
            Label15.Visible = False
            Label16.Visible = False
            Label6.Visible = True
            Label7.Visible = True
            Label8.Visible = True
            Label9.Visible = True
            txtDDefaultWidth.Visible = False
            txtDDefaultHeight.Visible = False
            txtDBottomMargin.Visible = True
            txtDLeftMargin.Visible = True
            txtDTopMargin.Visible = True
            txtDRightMargin.Visible = True
        Else
            Label15.Visible = True
            Label16.Visible = True
            Label6.Visible = True
            Label7.Visible = True
            Label8.Visible = True
            Label9.Visible = True
            txtDDefaultWidth.Visible = True
            txtDDefaultHeight.Visible = True
            txtDBottomMargin.Visible = True
            txtDLeftMargin.Visible = True
            txtDTopMargin.Visible = True
            txtDRightMargin.Visible = True
        End If

    End Sub
    Private Sub cboTitleBlock_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTitleBlock.SelectedIndexChanged
        ' This handler has no formLoading check, but showTitleBlockControls exits on its own
        ' during loading.
        showTitleBlockControls()
    End Sub

    Private Sub Label83_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtdCrankingDistance1_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label82_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub chkEnableGrid_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableGrid.CheckedChanged
        If formLoading Then Exit Sub
        ' Toggling the grid rebuilds the section tabs, except while the form is loading.
        Call setuptabsforsections()

    End Sub
    ''' <summary>
    ''' The "To Left" label names the left grid padding box; clicking it moves the cursor there.
    ''' </summary>
    Private Sub Label76_Click(sender As Object, e As EventArgs) Handles Label76.Click
        txtdGridPadLeft.Select()
    End Sub

End Class

' Dialog for picking a point group and a surface and setting export options. Picks are echoed into
' labels, and checkbox handlers enable sub-options only under their parent and keep code and layer
' modelling opposite.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Bricscad.Runtime
Imports Teigha.Runtime

Public Class form_12doptions
    Dim groupname As String = ""
    Dim whereseparator As Integer
    Private Sub progressbar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Icon comes from an embedded resource resolved against this form's type.
        Me.Icon = New Icon(Me.[GetType](), "StringerSurveyS.ico")
    End Sub


    Private Sub LB_groups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_groups.SelectedIndexChanged
        groupname = LB_groups.SelectedItem
        ' InStr gives the 1-based position of "::", or 0 when absent.
        whereseparator = InStr(groupname, "::")
        ' Keeps text before the character preceding the separator: "Road ::12" gives position 6,
        ' length 4, "Road". A missing separator, or one at position 1, gives a negative length and
        ' Mid throws.
        groupname = Mid(groupname, 1, whereseparator - 2)
        Label_pointgroup.Text = groupname
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_xsurface.CheckedChanged

    End Sub

    Private Sub ListBox_surfaces_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox_surfaces.SelectedIndexChanged
        Label_surface.Text = ListBox_surfaces.SelectedItem

    End Sub

    Private Sub CheckBox_x2dpolylines_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_x2dpolylines.CheckedChanged
        CheckBox_unique2d.Enabled = CheckBox_x2dpolylines.Checked
    End Sub

    Private Sub CheckBox_x3dpolylines_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_x3dpolylines.CheckedChanged
        CheckBox_model_on_code.Enabled = CheckBox_x3dpolylines.Checked
        CheckBox_model_on_layer.Enabled = CheckBox_x3dpolylines.Checked
    End Sub

    Private Sub CheckBox_model_on_code_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_model_on_code.CheckedChanged
        ' Each handler sets the other box to its opposite. The echoed event assigns an unchanged
        ' value, so the chain stops.
        CheckBox_model_on_layer.Checked = Not CheckBox_model_on_code.Checked
    End Sub

    Private Sub CheckBox_model_on_layer_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_model_on_layer.CheckedChanged
        CheckBox_model_on_code.Checked = Not CheckBox_model_on_layer.Checked
    End Sub
End Class

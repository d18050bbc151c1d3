' Collects survey radiations in BricsCAD: the user picks a base point, then any number of
' radiation points, and each pick becomes a list row holding a running point number, a bearing in
' DMS, the distance and the point's east and north coordinates. The shared fields basept, radpt
' and COUNTER carry state between the button handlers, so a base point must be picked before any
' radiation point. COUNTER must also hold a row index before tb_code_Leave writes back to it.
' Writing the table draws the rows as model-space text in five columns and then calls Init to
' reset the form.
Option Compare Text
Option Strict Off
Option Explicit On
Imports BricscadApp
Imports BricscadDb


Public Class form_radiations
    ''' <summary>
    ''' GetPoint returns these points as arrays, where index 0 is shown as East and index 1 as
    ''' North; cb_writetable_Click also reuses both as drawing cursors.
    ''' </summary>
    Dim basept, radpt As Object
    ''' <summary>
    ''' Row index shared between handlers: it is the new row in cb_radiationpt_Click, the selected
    ''' row in the list handler (read later by tb_code_Leave), and the loop row in
    ''' cb_writetable_Click.
    ''' </summary>
    Dim COUNTER As Integer

    Private Sub cb_basepoint_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_basepoint.Click
        Me.Hide()
        On Error GoTo Err_Renamed

        basept = App.ActiveDocument.Utility.GetPoint(, "Select Base Point for Radiations")
        Label_east.Visible = True
        Label_north.Visible = True
        cb_radiationpt.Visible = True
        Label_east.Text = Format(basept(0), "0.000") & " East"
        Label_north.Text = Format(basept(1), "0.000") & " North"

        ' Disabling the button keeps the base point fixed for the radiations already listed; Init
        ' enables it again.
        Me.cb_basepoint.Enabled = False
        Me.Show()
        NAME_OF_FORM = Me.Text
        Call SubClass()
        Exit Sub
Err_Renamed:
        MsgBox("Select a Base Point:")
        ' Resume with no label runs the failed GetPoint again, so after the message the user is
        ' prompted until a point is given.
        Resume
    End Sub

    Private Sub cb_cancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_cancel.Click
        Me.Hide()

    End Sub

    Private Sub cb_delete_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_delete.Click
        Try
            ' Removes the first selected row. With nothing selected, SelectedIndices(0) throws and
            ' the empty Catch leaves the list unchanged. Rows after it keep their point numbers.
            Listbox1.Items.RemoveAt(Listbox1.SelectedIndices(0))
        Catch ex As Exception
        End Try
        cb_delete.Visible = False
        tb_code.Visible = False
    End Sub

    Private Sub cb_radiationpt_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_radiationpt.Click
        Me.Hide()
        Dim DIST_FROM_RAD, BEARING_FROM_RAD As Double

        Me.cb_delete.Visible = False
        Try
            ' Passing basept makes GetPoint draw a rubber-band line from the base. A cancelled
            ' pick throws, and the form comes back without adding a row.
            radpt = App.ActiveDocument.Utility.GetPoint(basept, "Select Radiation Point")
        Catch ex As Exception
            Me.Show()
            Exit Sub
        End Try
        DIST_FROM_RAD = distance(basept, radpt)
        ' Converts the angle from the X axis, in radians, to degrees.
        BEARING_FROM_RAD = ANGLEFROMXAXIS(basept, radpt) * 180 / 3.14159265358979
        ' Turns the angle into a bearing measured from north. For example, a point due west gives
        ' 180, then 90 - 180 = -90, and adding 360 yields 270.
        BEARING_FROM_RAD = 90 - BEARING_FROM_RAD
        If BEARING_FROM_RAD < 0 Then BEARING_FROM_RAD = BEARING_FROM_RAD + 360
        Listbox1.Visible = True
        ' COUNTER is read before the Add, so it equals the index of the new row, and the SubItems
        ' calls below fill that row.
        COUNTER = Listbox1.Items.Count

        If COUNTER > 0 Then
            ' Numbering continues from the last row's code. A last code of "7" gives Val 7 + 1, so
            ' "8". A code that begins without digits gives Val 0, so "1".
            Listbox1.Items.Add(Format(Val(Listbox1.Items.Item(COUNTER - 1).Text) + 1, ""))

        Else
            Listbox1.Items.Add("1")
        End If
        ' The subitem order fixes the column indices used elsewhere: 1 is the bearing, 2 the
        ' distance, 3 east, 4 north and 5 the constant "1".
        Listbox1.Items.Item(COUNTER).SubItems.Add(DECI_to_DMS(Format(BEARING_FROM_RAD, ""), 1))
        Listbox1.Items.Item(COUNTER).SubItems.Add(Format(DIST_FROM_RAD, "0.000"))
        Listbox1.Items.Item(COUNTER).SubItems.Add(Format(radpt(0), "0.000"))
        Listbox1.Items.Item(COUNTER).SubItems.Add(Format(radpt(1), "0.000"))
        Listbox1.Items.Item(COUNTER).SubItems.Add("1")
        cb_writetable.Visible = True
        cb_radiationpt.Focus()
        Me.Show()

    End Sub

    Private Sub cb_writetable_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cb_writetable.Click
        Me.Hide()
        curscale = Stringer.currentscale()
        Dim HEIGHT_OF_CELL As Object
        Dim TEXT1 As Object
        Dim OBJ As Object
        Dim PLEASE_TEXT As BricscadDb.AcadText
        Dim SB_LINE As BricscadDb.AcadLine
        Dim V As Object
        Dim EB As Object
        Dim WIDTH_OF_CELLS As Double
        Dim HEIGHT_TEXT As Double
        Dim TEXTHEIGHT As Double = 2.2

        Try
            basept = App.ActiveDocument.Utility.GetPoint(, "Indicate Insertion Point for Table")
        Catch ex As Exception
            Me.Show()
            Exit Sub
        End Try
        PLEASE_TEXT = App.ActiveDocument.ModelSpace.AddText(Tb_header.Text, (basept), TEXTHEIGHT * curscale)

        ' An angle of 3π/2 points straight down. The line under the header sits 0.3 text heights
        ' below the pick and runs 20 text heights to the right, and the first row starts 1.8 text
        ' heights below that line.
        basept = polar(basept, (3.14159265358979 / 2 * 3), TEXTHEIGHT * curscale * 0.3)
        radpt = polar(basept, 0, TEXTHEIGHT * curscale * 20)

        SB_LINE = App.ActiveDocument.ModelSpace.AddLine((basept), (radpt))
        basept = polar(basept, (3.14159265358979 / 2 * 3), TEXTHEIGHT * curscale * 1.8)

        ' Each pass draws one column of every row. With curscale 1, the text height is 2.2, rows
        ' are 2.2 * 1.8 = 3.96 apart, and columns 2 to 4 each start 22 units right of the one
        ' before.
        For OBJ = 0 To 4
            Select Case OBJ
                Case 0
                    HEIGHT_TEXT = 0
                Case 1
                    ' Column 1 is right-aligned, so its edge is the widest column-0 label found in
                    ' pass 0 plus one column step; a widest label of 5 gives 5 + 22 = 27 at scale
                    ' 1.
                    HEIGHT_TEXT = WIDTH_OF_CELLS + 10 * TEXTHEIGHT * curscale
                Case 2, 3, 4
                    HEIGHT_TEXT = 10 * TEXTHEIGHT * curscale
            End Select
            basept = polar(basept, 0, HEIGHT_TEXT)
            For COUNTER = 0 To Listbox1.Items.Count - 1
                radpt = polar(basept, 3.14159265358979 / 2 * 3, TEXTHEIGHT * curscale * 1.8 * COUNTER)
                Select Case OBJ
                    Case 0
                        TEXT1 = "(" & Listbox1.Items.Item(COUNTER).SubItems.Item(0).Text & ")"
                        PLEASE_TEXT = App.ActiveDocument.ModelSpace.AddText(TEXT1, radpt, TEXTHEIGHT * curscale)
                        PLEASE_TEXT.GetBoundingBox(V, EB)
                        ' Label width from the bounding-box corners; the line below keeps the
                        ' maximum over all rows in WIDTH_OF_CELLS.
                        HEIGHT_OF_CELL = EB(0) - V(0)
                        If WIDTH_OF_CELLS < HEIGHT_OF_CELL Then WIDTH_OF_CELLS = HEIGHT_OF_CELL
                    Case 1
                        ' Spaces are stripped from the DMS bearing before drawing.
                        PLEASE_TEXT = App.ActiveDocument.ModelSpace.AddText(Replace(Listbox1.Items.Item(COUNTER).SubItems.Item(1).Text, " ", ""), radpt, TEXTHEIGHT * curscale)
                        PLEASE_TEXT.Alignment = AcAlignment.acAlignmentRight
                        ' With right alignment the text is placed by TextAlignmentPoint, so radpt
                        ' becomes the column's right edge.
                        PLEASE_TEXT.TextAlignmentPoint = radpt
                    Case 2, 3, 4
                        ' OBJ doubles as the subitem index: 2 is the distance, 3 east and 4 north.
                        PLEASE_TEXT = App.ActiveDocument.ModelSpace.AddText(Listbox1.Items.Item(COUNTER).SubItems.Item(OBJ).Text, radpt, TEXTHEIGHT * curscale)
                        PLEASE_TEXT.Alignment = AcAlignment.acAlignmentRight
                        PLEASE_TEXT.TextAlignmentPoint = radpt
                End Select
            Next
        Next
        ' Init clears the rows and hides radiation picking, so the overwritten basept is not
        ' reused and a new base point is needed.
        Call Init()
        Me.Hide()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs)

    End Sub

    Private Sub tb_code_AfterUpdate()

    End Sub

    Private Sub tb_distance_Enter()
        cb_delete.Visible = False
    End Sub

    Private Sub tb_bearing_Enter()
        cb_delete.Visible = False
    End Sub

    Private Sub tb_code_Enter()
        cb_delete.Visible = False
    End Sub

    Private Sub Tb_pagenum_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs)

    End Sub

    Private Sub UserForm_Activate()
        NAME_OF_FORM = Me.Text
        Call SubClass()

    End Sub

    Private Sub UserForm_Click()
        cb_delete.Visible = False

    End Sub

    Private Sub UserForm_Initialize()
        Me.cb_basepoint.Enabled = True
    End Sub


    Private Sub form_radiations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loads the icon from a resource embedded beside this form's type.
        Me.Icon = New Icon(Me.GetType, "StringerSurveyS.ico")


    End Sub


    Private Sub Listbox1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles Listbox1.SelectedIndexChanged
        Try
            ' Stores the selected row so tb_code_Leave can write the edited code back. When the
            ' selection is cleared, index 0 throws and the empty Catch leaves the boxes as they
            ' were.
            COUNTER = Listbox1.SelectedIndices.Item(0)
            tb_code.Visible = True
            tb_bearing.Visible = True
            tb_distance.Visible = True
            tb_code.Text = Listbox1.Items.Item(COUNTER).Text
            tb_bearing.Text = Listbox1.Items.Item(COUNTER).SubItems.Item(1).Text
            tb_distance.Text = Listbox1.Items.Item(COUNTER).SubItems.Item(2).Text
            cb_delete.Visible = True
        Catch ex As Exception
        End Try
    End Sub

    Sub Init()
        ' Returns the form to its starting state: no rows, and only the base point button active.
        Listbox1.Items.Clear()

        tb_bearing.Text = ""
        tb_distance.Text = ""


        cb_writetable.Visible = False

        cb_basepoint.Enabled = True
        cb_delete.Visible = False
        cb_radiationpt.Visible = False

        Label_east.Text = " East"
        Label_north.Text = " North"
        tb_code.Visible = False
        tb_bearing.Visible = False
        tb_distance.Visible = False
    End Sub

    Private Sub tb_code_Leave(sender As Object, e As EventArgs) Handles tb_code.Leave
        ' Writes the code box back to the row last stored in COUNTER. The next radiation number is
        ' derived from the last row's code, so editing that code changes the numbering that
        ' follows.
        Listbox1.Items.Item(COUNTER).Text = tb_code.Text
    End Sub
End Class

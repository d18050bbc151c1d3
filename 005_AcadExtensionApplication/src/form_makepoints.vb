' A Windows Forms dialog that picks point locations in the active drawing, one after another, and
' records each one as a numbered point with an elevation and a description code. The OK handler
' first reads the chosen elevation mode and description, then loops. On each pass it takes the
' next number from SA_POINTS.getnextnumber, fills in the coordinates and elevation, may prompt for
' a code, and hands the point to SA_POINTS.stringer_addpoint. The loop ends when a pick throws.
' The last description is then stored in the drawing variable "users2", which Load reads back next
' time. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text

Friend Class form_makepoints

    ''' <summary>
    ''' Last point number used. Load seeds it from getnextnumber, the click handler reloads it from
    ''' the textbox, and each loop pass advances it.
    ''' </summary>
    Private STARTPOINTNUMBER As Long

    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton1.Click
        Dim objpt As Object
        Dim elev As Double
        Dim response As String
        Dim newelev As Double
        Dim pointloc(2) As Double

        SA_POINTS.setdescr = tb_description.Text

        Try
            ' List items have the form "code | description", and this keeps only the code. When
            ' there is no " | ", InStr returns 0 and Mid gets a length of -1 and throws, so the
            ' catch leaves the whole text as the code.
            SA_POINTS.setdescr = Mid(SA_POINTS.setdescr, 1, InStr(SA_POINTS.setdescr, " | ", CompareMethod.Text) - 1)
        Catch

        End Try

        ' elevtype values: 1 takes Z from the picked point, 2 uses a fixed value, 3 prompts for
        ' it, and 4 reads it from a surface. For mode 3, -999 marks that there is no default
        ' elevation yet.
        If ob_elevobject.Checked = True Then
            SA_POINTS.elevtype = 1
        ElseIf ob_elevfixed.Checked = True Then
            SA_POINTS.elevtype = 2
            elev = Val(tb_elevation.Text)
        ElseIf ob_elevprompt.Checked = True Then
            SA_POINTS.elevtype = 3
            elev = -999
        ElseIf ob_elevaton_from_surface.Checked = True Then
            Call getsurfacename(0)
            SA_POINTS.elevtype = 4
        End If

        STARTPOINTNUMBER = Val(TextBox_startnumber.Text)

        Try
            ' GetPoint throws when the pick is cancelled, so cancelling the first pick leaves
            ' without creating anything.
            objpt = App.ActiveDocument.Utility.GetPoint(, "Indicate New Point Location : ")
        Catch
            Exit Sub
        End Try

get_pt:
        SA_POINTS.oPoint = Nothing
        ' The number is derived from the previous one and written back, so later passes keep
        ' counting from it.
        SA_POINTS.oPoint.Number = SA_POINTS.getnextnumber(STARTPOINTNUMBER)
        STARTPOINTNUMBER = SA_POINTS.oPoint.Number
        SA_POINTS.oPoint.Easting = objpt(0)
        SA_POINTS.oPoint.Northing = objpt(1)

        If UBound(objpt) > 1 Then
            SA_POINTS.oPoint.Elevation = objpt(2)
            SA_POINTS.oPoint.True_elevation = SA_POINTS.oPoint.Elevation
        End If

        Select Case SA_POINTS.elevtype
            Case 1
                SA_POINTS.oPoint.Elevation = objpt(2)
                SA_POINTS.oPoint.True_elevation = SA_POINTS.oPoint.Elevation
            Case 2
                SA_POINTS.oPoint.Elevation = elev
                SA_POINTS.oPoint.True_elevation = SA_POINTS.oPoint.Elevation
            Case 3
                ' On the first prompt, a nonzero picked Z becomes the default. For example, a pick
                ' at Z=12.5 shows "Enter Elevation <12.5>", and a failed input keeps 12.5. After
                ' that, the last entered value is the default.
                If elev = -999 And objpt(2) <> 0 Then elev = objpt(2)
                If elev > -999 Then
                    Try
                        newelev = App.ActiveDocument.Utility.GetReal("Enter Elevation <" & Format(elev, "") & "> : ")
                        elev = newelev
                    Catch

                    End Try

                Else
                    Try
                        newelev = App.ActiveDocument.Utility.GetReal("Enter Elevation : ")
                        elev = newelev
                    Catch
                        elev = 0.0
                    End Try
                End If

                SA_POINTS.oPoint.Elevation = elev
                SA_POINTS.oPoint.True_elevation = SA_POINTS.oPoint.Elevation
            Case 4
                Dim surface_elevation As Double = -999
                surface_elevation = Mod_interface_with_ard.get_surface_elevation_of_point(SA_POINTS.oPoint.Easting, SA_POINTS.oPoint.Northing)

                ' A surface elevation of exactly 0 is treated as off the surface. This ends the
                ' whole loop and skips the set_vars step.
                If surface_elevation <> 0 Then
                    SA_POINTS.oPoint.Elevation = surface_elevation
                    SA_POINTS.oPoint.True_elevation = SA_POINTS.oPoint.Elevation
                Else
                    MsgBox("Point is not on the Surface")
                    Exit Sub
                End If
        End Select


        ' When a code already exists, it is shown as the default, and an empty reply keeps it.
        If ob_descrprompt.Checked = True Then
            If Len(SA_POINTS.setdescr) > 0 Then
                Try
                    response = App.ActiveDocument.Utility.GetString(1, "Enter Code <" & SA_POINTS.setdescr & "> : ")
                    If response.Length > 0 Then SA_POINTS.setdescr = response
                Catch

                End Try

            Else
                Try
                    response = App.ActiveDocument.Utility.GetString(1, "Enter Code : ")
                    SA_POINTS.setdescr = response
                Catch

                End Try
            End If
            If Len(response) > 0 Then
                SA_POINTS.setdescr = response
            End If
        End If

        SA_POINTS.oPoint.Rawdescription = SA_POINTS.setdescr

        Call SA_POINTS.stringer_addpoint(SA_POINTS.oPoint)

        ' joinbycode runs only if isstring is True after checkifstring has looked at this
        ' description.
        Call checkifstring(SA_POINTS.oPoint.Rawdescription)

        ' Shows the last number used, so the next run continues from it.
        TextBox_startnumber.Text = STARTPOINTNUMBER

        If isstring = True Then Call joinbycode()
        Try
            ' A cancelled pick ends the loop at set_vars, and any other pick starts another point.
            objpt = App.ActiveDocument.Utility.GetPoint(, "Indicate New Point Location : ")
        Catch
            GoTo set_vars
        End Try
        GoTo get_pt

set_vars:
        ' Saves the last code in the drawing so Load can restore it.
        App.ActiveDocument.setvariable("users2", SA_POINTS.oPoint.Rawdescription)
        tb_description.Text = SA_POINTS.oPoint.Rawdescription
        Call get_all_blockpts()

    End Sub

    ''' <summary>
    ''' Closes the form and reports Cancel.
    ''' </summary>
    Private Sub CommandButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandButton2.Click
        Me.Close()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    Private Sub UserForm_Activate()

        NAME_OF_FORM = Me.Text
        Call SubClass()
    End Sub

    Private Sub UserForm_Initialize()

    End Sub

    ''' <summary>
    ''' The description box is visible only while the fixed-description option is selected.
    ''' </summary>
    Private Sub ob_descrset_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ob_descrset.CheckedChanged
        If ob_descrset.Checked = True Then
            tb_description.Visible = True
            tb_description.Focus()
        Else
            tb_description.Visible = False
        End If
    End Sub


    Private Sub ob_elevfixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ob_elevfixed.CheckedChanged
        If ob_elevfixed.Checked = True Then
            tb_elevation.Visible = True
            tb_elevation.Focus()
        Else
            tb_elevation.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Return, Tab or LineFeed moves focus to the OK button. Digits and backspace are accepted, and
    ''' every other key is discarded.
    ''' </summary>
    Private Sub TextBox_startnumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_startnumber.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.LineFeed
                CommandButton1.Focus()


            Case 48 To 57, 8, 18
                ' Allow input if key pressed is a number (ASCII 48-57) or a BACKSPACE (ASCII code 8).
                Exit Sub

            Case Else
                ' Don't allow any other input.
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    ''' <summary>
    ''' Uppercases the text, runs stripcodeonly on it, and then replaces the box text with
    ''' scanforunique applied to curcodeonly.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim temp As String

        temp = UCase(tb_description.Text)

        Call stripcodeonly(temp)

        tb_description.Text = scanforunique(curcodeonly)
    End Sub

    Private Sub tb_elevation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_elevation.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Tab, System.Windows.Forms.Keys.LineFeed
                CommandButton1.Focus()
            Case 48 To 57, 8, 18
                ' Allow input if key pressed is a number (ASCII 48-57) or a BACKSPACE (ASCII code 8).
                Exit Sub
            ' A period is accepted only when the text has none yet.
            Case 46
                ' Insert a decimal point if period (.) key (ASCII 46) was pressed.
                If InStr(tb_elevation.Text, ".", CompareMethod.Text) > 0 Then e.KeyChar = ChrW(0)
                Exit Sub
            ' Minus toggles a leading sign wherever the caret is, so "12.5" becomes "-12.5" and
            ' then "12.5" again. The caret is then moved to the end.
            Case 45
                ' Toggle the minus sign if the minus (-) key (ASCII 45) was pressed.
                If InStr(tb_elevation.Text, "-", CompareMethod.Text) = 1 Then
                    tb_elevation.Text = Mid(tb_elevation.Text, 2)
                Else
                    tb_elevation.Text = "-" & tb_elevation.Text
                End If
                e.KeyChar = ChrW(0)
                tb_elevation.Select(tb_elevation.Text.Length, 0)
            Case Else
                ' Don't allow any other input.
                e.KeyChar = ChrW(0)
        End Select


    End Sub

    ''' <summary>
    ''' A trailing "*" is dropped from the shown code. For example, code "CL*" with description
    ''' "Centreline" appears as "CL | Centreline", which the OK handler cuts back to "CL".
    ''' </summary>
    Sub fill_codes()
        tb_description.Items.Clear()

        For Each o In KEYRECORDS
            Dim com = o.code
            If Strings.Right(o.code, 1) = "*" Then
                com = Strings.Left(com, Len(com) - 1)
            End If
            com = com & " | " & o.descr
            tb_description.Items.Add(com)
        Next
    End Sub


    ''' <summary>
    ''' Fills the code list, restores the last description from "users2", and seeds the point
    ''' number.
    ''' </summary>
    Private Sub form_makepoints_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fill_codes()
        tb_description.Text = App.ActiveDocument.GetVariable("users2")
        STARTPOINTNUMBER = SA_POINTS.getnextnumber(STARTPOINTNUMBER)

    End Sub

    Private Sub tb_description_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tb_description.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Typing in the description selects the fixed-description option, which also shows the box.
    ''' </summary>
    Private Sub tb_description_Enter(sender As Object, e As EventArgs) Handles tb_description.Enter
        ob_descrset.Checked = True
    End Sub
End Class

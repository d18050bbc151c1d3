' Windows form for laying out survey linework in model space from a base point, by bearing or by
' turned angle plus distance. Typed bearings and distances are parsed into CurrentBearing (radians
' from the x-axis) and CurrentDistance (metres). drawtemporaryline previews the result on the
' "temporarylinework" layer, and the accept buttons call CREATERADIATION to make the final line or
' polyline segment and a new numbered point at its end. Traverse accepts move the base to the new
' point and make the old base the angle reference; side-shot accepts keep the base. Option Compare
' Text makes the string comparisons and InStr calls below case-insensitive.
Option Compare Text
Imports BricscadApp
Imports BricscadDb

Partial Public Class FORM_LINESET_bylayer
    ''' <summary>
    ''' Angle in radians counter-clockwise from +x, so a bearing b measured clockwise from north is
    ''' stored as PI/2 - b; drawtemporaryline feeds it straight to Cos and Sin.
    ''' </summary>
    Dim CurrentBearing As Double
    ''' <summary>
    ''' Length in metres after convert_distance; a value of 0 makes drawtemporaryline and
    ''' CREATERADIATION return without drawing.
    ''' </summary>
    Dim CurrentDistance As Double
    ''' <summary>
    ''' Polyline that successive traverse accepts extend; CREATERADIATION starts a new one whenever
    ''' its last vertex is not the current from-point.
    ''' </summary>
    Dim traverse_poly As AcadLWPolyline
    ''' <summary>
    ''' Preview line from drawtemporaryline; a side shot either moves it onto the chosen layer to
    ''' keep it or deletes it.
    ''' </summary>
    Dim temp_line As AcadLine
    ''' <summary>
    ''' pt1 is the from-point and pt2 the computed end point; both are filled by drawtemporaryline
    ''' and then read by CREATERADIATION.
    ''' </summary>
    Dim pt1(2) As Double
    Dim pt2(2) As Double
    Dim currentnode As TreeNode
    Dim list_item As TreeNode
    ''' <summary>
    ''' Base point numbers before and after an accept, used to reset the from-point and
    ''' angle-reference combos.
    ''' </summary>
    Dim oldbaseptnumber As String
    Dim newbaseptnumber As String
    Dim LINESCALEFACTOR As Double = 1.0#
    Dim jj As Long
    ''' <summary>
    ''' Number given to the next created point; it is passed through getnextnumber each time it is
    ''' set.
    ''' </summary>
    Dim startpointnumber As Long
    ''' <summary>
    ''' Copy of the drawing's MEASUREMENT variable; 0 turns off unit conversion in convert_distance.
    ''' </summary>
    Dim plan_distance_type As Long
    Dim turnedangle As Boolean
    ''' <summary>
    ''' Turned angle in radians, subtracted from the direction toward the angle-reference point
    ''' while turned-angle mode is showing.
    ''' </summary>
    Dim turned_angle As Double
    Dim Last_Entered_Bearing As String
    Dim Last_entered_distance As String
    ''' <summary>
    ''' Commits the current bearing and distance: it finalises the linework, adds a numbered point
    ''' at pt2, then resets the combos for the next shot. istraverse True chains on from the new
    ''' point; False keeps the same base for a side shot.
    ''' </summary>
    Private Sub CREATERADIATION(ByVal istraverse As Boolean)
        If CurrentDistance = 0 Then
            Exit Sub
        End If
        ' Clears any earlier preview so that only the line made in this pass is on the temporary
        ' layer.
        deletetemplines()
        Dim valid As Boolean = True
        ' One pass per shot; the loop repeats only while CheckBox1 is ticked and
        ' get_next_bearing_distance reads a new pair from the command line.
        While (valid)
            If istraverse = True And CheckBox_drawline.Checked = True Then     'Move to to point and add to traverse polyline
                ' Recomputes pt1 and pt2 and a preview without zooming; in this branch the preview
                ' stays on the temporary layer until the next deletetemplines call erases it.
                drawtemporaryline(True)
                If traverse_poly Is Nothing Then

                    ' A new polyline needs two vertices as a flat x,y array, from-point first and
                    ' then end point.
                    Dim lineptas(3) As Double
                    lineptas(0) = pt1(0) : lineptas(1) = pt1(1) : lineptas(2) = pt2(0) : lineptas(3) = pt2(1)
                    traverse_poly = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(lineptas)
                    If CreateLayer(ComboBox_layers.Text, 7) Then traverse_poly.Layer = ComboBox_layers.Text
                    traverse_poly.Update()
                Else
                    Dim lineptas() As Double
                    ' Coordinates is a flat x,y array, so the last vertex sits at indices u-1 and
                    ' u.
                    lineptas = traverse_poly.Coordinates
                    Dim u As Long = UBound(lineptas)
                    ' The segment is appended only if the polyline ends exactly at pt1; otherwise
                    ' a new polyline is started. Example: a polyline ending at (100,200) with pt1
                    ' (100,200) gets pt2 appended, but pt1 (150,200) starts a new two-vertex
                    ' polyline.
                    If Not lineptas(u - 1) = pt1(0) Then
                        traverse_poly = Nothing
                    End If
                    If Not lineptas(u) = pt1(1) Then
                        traverse_poly = Nothing
                    End If
                    If traverse_poly Is Nothing Then
                        Dim lineptas2(3) As Double
                        lineptas2(0) = pt1(0) : lineptas2(1) = pt1(1) : lineptas2(2) = pt2(0) : lineptas2(3) = pt2(1)
                        traverse_poly = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(lineptas2)
                    Else
                        ' Grows the array by one x,y pair for pt2; assigning Coordinates back is
                        ' what changes the entity.
                        u = u + 2
                        ReDim Preserve lineptas(u)
                        lineptas(u - 1) = pt2(0)
                        lineptas(u) = pt2(1)
                        traverse_poly.Coordinates = lineptas
                    End If
                    If CreateLayer(ComboBox_layers.Text, 7) Then traverse_poly.Layer = ComboBox_layers.Text
                    traverse_poly.Update()
                End If
            Else        ' Delete the temporary line and instead create a line (and point) from basepoint to the pt2
                ' Side shot: rebuilds the preview with zoom, then keeps it as the real line only
                ' when the draw-line box is ticked.
                drawtemporaryline(False)
                If CheckBox_drawline.Checked = True Then
                    If CreateLayer(ComboBox_layers.Text, 7) Then temp_line.Layer = ComboBox_layers.Text
                    temp_line.Update()
                Else
                    temp_line.Delete()
                End If

            End If
            ' aecpoint was set from the from-point combo inside drawtemporaryline, so this records
            ' the base used for this shot.
            oldbaseptnumber = aecpoint.Number
            oPoint.Easting = pt2(0)
            oPoint.Northing = pt2(1)
            oPoint.Elevation = pt2(2)
            oPoint.Number = startpointnumber
            oPoint.Rawdescription = stripcodeonly(ComboBox_descrip.Text)
            ' A blank elevation is stored as -999; any other text goes through Val, so non-numeric
            ' text yields 0.
            If text_elevation.Text = "" Then
                oPoint.True_elevation = -999
            Else
                oPoint.True_elevation = Val(text_elevation.Text)
            End If
            ' This replaces the pt2(2) elevation set above with the typed value, or -999.
            oPoint.Elevation = oPoint.True_elevation
            stringer_addpoint(oPoint)
            newbaseptnumber = oPoint.Number
            ' Advances to the next free number for the following point and shows it.
            startpointnumber = getnextnumber(startpointnumber)
            TextBox_startnumber.Text = startpointnumber
            ' Keeps the user's angle reference so it can be restored after fill_combo rebuilds
            ' both lists.
            Dim angleref As String = ComboBox_anglereference.Text
            fill_combo()
            ' Traverse: the new point becomes the base and the old base becomes the reference for
            ' the next turned angle. Side shot: base and reference stay as they were.
            If istraverse = True Then
                ComboBox_frompt.Text = newbaseptnumber
                ComboBox_anglereference.Text = oldbaseptnumber
                curpointnumber = validcharacter(newbaseptnumber)
            Else
                ComboBox_frompt.Text = oldbaseptnumber
                ComboBox_anglereference.Text = angleref
            End If
            ' Chained entry prompts on the command line; an empty entry or an error ends the loop.
            If CheckBox1.Checked Then
                valid = get_next_bearing_distance()
            Else
                valid = False
            End If
        End While
        Me.Visible = True
    End Sub
    ''' <summary>
    ''' Reads a bearing and then a distance at the command line and parses each into CurrentBearing
    ''' and CurrentDistance. Returns False if either entry is empty or the prompt raises an error,
    ''' and True only when both were read.
    ''' </summary>
    Public Function get_next_bearing_distance() As Boolean
        Dim usertyped As String
        Try
            usertyped = App.ActiveDocument.Utility.GetString(0, "Enter Bearing : ")
            If usertyped = "" Then Return False

            convert_bearing_text(usertyped)
        Catch
            usertyped = 0
            Return False
        End Try

        Try
            usertyped = App.ActiveDocument.Utility.GetString(0, "Enter Distance : ")
            If usertyped = "" Then Return False
            convert_distance(usertyped)
        Catch
            usertyped = 0
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Side-shot accept; afterwards the bearing box gets focus with its text selected, so the next
    ''' value overwrites it.
    ''' </summary>
    Private Sub cb_accept_side_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_accept_side.Click
        CREATERADIATION(False)
        tb_bearing.Focus()
        tb_bearing.SelectionStart = 0
        tb_bearing.SelectionLength = Len(tb_bearing.Text)
    End Sub
    ''' <summary>
    ''' Traverse accept, with the same focus handling as the side-shot button.
    ''' </summary>
    Private Sub CB_ACCEPT_trav_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_ACCEPT_trav.Click
        CREATERADIATION(True)
        tb_bearing.Focus()
        tb_bearing.SelectionStart = 0
        tb_bearing.SelectionLength = Len(tb_bearing.Text)
    End Sub
    Private Sub CommandButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Msg As String
        Msg = "Stringer program to create linework." & vbCrLf &
         "The lines can be created with distances in" & vbCrLf &
         "metres, feet, or links."
        MsgBox(Msg, MsgBoxStyle.OkOnly, "Line Menu")
    End Sub


    ''' <summary>
    ''' Closes with linecancelled False, as opposed to cb_cancel_Click.
    ''' </summary>
    Private Sub cb_accept_Click()
        linecancelled = False
        Me.Close()
    End Sub


    ''' <summary>
    ''' Unlike cb_accept_Click, this also removes the preview linework and clears ACTIVECOMMAND, and
    ''' it sets linecancelled to True.
    ''' </summary>
    Private Sub cb_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_CANCEL.Click
        deletetemplines()
        linecancelled = True
        ACTIVECOMMAND = ""
        Me.Close()
    End Sub
    ''' <summary>
    ''' Erases every entity on the "temporarylinework" layer through a filtered selection set.
    ''' </summary>
    Private Sub deletetemplines() 'Deletes linework on the temporary layer
        Dim SSET As AcadSelectionSet
        Dim GpCode(0) As Short
        Dim DataValue(0) As Object
        ' DXF group code 8 is the layer name, so the filter matches entities by layer.
        GpCode(0) = 8
        DataValue(0) = "temporarylinework"
        Try
            ' A selection set name must be unique in the document, so any leftover "SSET" is
            ' deleted first; the error raised when none exists is ignored.
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch
        End Try
        SSET = App.ActiveDocument.SelectionSets.Add("SSET")
        SSET.Select(AcSelect.acSelectionSetAll, , , GpCode, DataValue)
        Try
            ' Erase is guarded so that an empty selection or a failure does not stop the caller.
            SSET.Erase()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Sets pt1 from the from-point combo and pt2 from either the bearing or the turned angle, then
    ''' draws a preview on "temporarylinework". istraverse True skips the zoom.
    ''' </summary>
    Public Sub drawtemporaryline(ByVal istraverse As Boolean)
        Dim vinsertpt As Double
        If (CurrentDistance = 0) Then
            Exit Sub
        End If
        Dim nbearing As Double
        Dim vmin, vmax, delta2 As Object
        Dim vmin3(2), vmax3(2) As Double
        deletetemplines()

        Try
            ' Point numbers are keys into all_pointsarray; if the combo text is not a number or
            ' not a key, the combo is set back to the previous aecpoint and that point is used.
            aecpoint = all_pointsarray(CInt(ComboBox_frompt.Text))
        Catch
            ComboBox_frompt.Text = aecpoint.Number
        End Try
        pt1(0) = aecpoint.Easting : pt1(1) = aecpoint.Northing

        ' Errors while computing pt2 are swallowed, so pt2 keeps its previous value.
        Try
            ' Turned-angle mode takes the direction toward the reference point and subtracts
            ' turned_angle, which turns clockwise. Example: a reference due north of the base
            ' gives PI/2, and a turned angle of PI/2 then gives 0, so the line runs along +x.
            If ComboBox_anglereference.Visible And Not tb_bearing.Text = "" Then   'The if statement shouldnt be needed  tb_bearing.text = "" really, however we dont want to permit a Traversing angle of 0
                Try
                    SApoint = all_pointsarray(CInt(ComboBox_anglereference.Text))
                Catch
                    ComboBox_anglereference.Text = SApoint.Number
                End Try
                Dim pt3(2) As Double
                pt3(0) = SApoint.Easting : pt3(1) = SApoint.Northing
                vinsertpt = ANGLEFROMXAXIS(pt1, pt3)
                nbearing = vinsertpt - turned_angle
                pt2 = polar(pt1, nbearing, CurrentDistance)
            Else
                ' Bearing mode offsets along CurrentBearing. Example: CurrentBearing 0 and
                ' distance 10 from (100,200) give (110,200).
                pt2(0) = pt1(0) + (Math.Cos(CurrentBearing) * CurrentDistance)
                pt2(1) = pt1(1) + (Math.Sin(CurrentBearing) * CurrentDistance)
            End If
        Catch
        End Try

        CreateLayer("temporarylinework", 7)

        temp_line = App.ActiveDocument.ModelSpace.AddLine(pt1, pt2)
        temp_line.GetBoundingBox(vmin, vmax)

        ' The zoom window is padded on every side by a fifth of the bounding-box diagonal.
        ' Example: a line from (0,0) to (30,40) has a diagonal of 50, so the window runs from
        ' (-10,-10) to (40,50).
        delta2 = distance(vmin, vmax) / 5
        vmin3(0) = vmin(0) - delta2 : vmin3(1) = vmin(1) - delta2
        vmax3(0) = vmax(0) + delta2 : vmax3(1) = vmax(1) + delta2

        temp_line.Layer = "temporarylinework"
        temp_line.Update()
        If istraverse = True Then
            Exit Sub
        End If
        App.ActiveDocument.Application.ZoomWindow(vmin3, vmax3)
    End Sub
    ''' <summary>
    ''' Fills the combos only while the from-point list is still empty; index 1 selects the second
    ''' description.
    ''' </summary>
    Private Sub UserForm_Initialize()
        If ComboBox_frompt.Items.Count < 1 Then
            fill_combo()
            fill_codes()
            ComboBox_descrip.SelectedIndex = 1
            ComboBox_frompt.SelectedIndex = 0
        End If
        tb_bearing.AcceptsReturn = True
    End Sub
    ''' <summary>
    ''' Rebuilds both point combos from the point numbers in all_pointsarray. The numbers are sorted
    ''' as numbers, so 2 comes before 10, where a string sort would put "10" first.
    ''' </summary>
    Public Sub fill_combo()
        ComboBox_frompt.Items.Clear()
        ComboBox_anglereference.Items.Clear()
        Dim pointnumberlist As New List(Of Long)
        For Each point In all_pointsarray.Values
            pointnumberlist.Add(point.Number)
        Next
        pointnumberlist.Sort()
        Dim listposition As Long
        For Each listposition In pointnumberlist
            ComboBox_frompt.Items.Add(CStr(listposition))
            ComboBox_anglereference.Items.Add(CStr(listposition))
        Next
    End Sub
    ''' <summary>
    ''' Lists each key code as "code | descr" with one trailing "*" dropped;
    ''' ComboBox_descrip_SelectedIndexChanged strips codes the same way to match them back.
    ''' </summary>
    Public Sub fill_codes()
        ComboBox_descrip.Items.Clear()
        For Each sKeyRecord In KEYRECORDS
            Dim scode As String = sKeyRecord.code
            If Microsoft.VisualBasic.Right(scode, 1) = "*" Then scode = Microsoft.VisualBasic.Left(scode, Len(scode) - 1)
            ComboBox_descrip.Items.Add(scode & " | " & sKeyRecord.descr)
        Next
    End Sub
    Private Sub FORM_LINESET_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Icon = New System.Drawing.Icon(Me.GetType, "StringerSurveyS.ico")

        CreateLayer("temporarylinework", 7)
        ' A blank or zero start number starts the search for a free number at 1.
        If Val(TextBox_startnumber.Text) = 0 Then
            startpointnumber = getnextnumber(1)
        Else
            startpointnumber = getnextnumber(Val(TextBox_startnumber.Text))
        End If
        TextBox_startnumber.Text = startpointnumber
        NAME_OF_FORM = Me.Text


        SubClass() 'To Activate Roll Scrolling

        populatelayercombo()
        fill_combo()
        fill_codes()
        ' Index 1 selects the second description, so the list needs at least two key records, and
        ' the point list needs at least one point.
        ComboBox_descrip.SelectedIndex = 1
        ComboBox_frompt.SelectedIndex = 0
        ' When MEASUREMENT is 0, convert_distance does no unit conversion and the
        ' converted-distance label is hidden; otherwise the label shows the converted value.
        plan_distance_type = App.ActiveDocument.GetVariable("measurement")
        If plan_distance_type = 0 Then
            ComboBox_distancetype.SelectedIndex = 3
            Label_converted_distance.Visible = False
        Else
            ComboBox_distancetype.SelectedIndex = 1

            Label_converted_distance.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Each time the form is reactivated, the from-point is re-synced to curpointnumber when one is
    ''' set.
    ''' </summary>
    Private Sub FORM_LINESET_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If curpointnumber > 0 Then ComboBox_frompt.Text = curpointnumber
    End Sub
    ''' <summary>
    ''' Both boxes are parsed as soon as the bearing box loses focus, and focus then moves to the
    ''' distance box.
    ''' </summary>
    Private Sub tb_bearing_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_bearing.LostFocus
        convert_bearing_text(tb_bearing.Text)
        convert_distance(tb_distance.Text)
        tb_distance.Focus()
    End Sub
    ''' <summary>
    ''' Parses bearing text into CurrentBearing, adding 2PI once when the result is negative. Forms
    ''' are tried in order: "a+b" sum, "a-b" difference, plain number, text with a degree sign, and
    ''' quadrant text starting with N or S. Text that matches none leaves CurrentBearing unchanged.
    ''' </summary>
    Public Sub convert_bearing_text(ByVal input_bearing As String)
        ' "+" is tested before "-", so "10-5+3" takes this branch, and only the first two parts
        ' are used.
        If InStr(input_bearing, "+", CompareMethod.Text) > 0 Then
            Dim bearingvals() As String = Split(input_bearing, "+", -1, CompareMethod.Text)
            CurrentBearing = tdmstodeci(degminsecs(bearingvals(0)))
            ' The two angles are added before the conversion to an x-axis angle. Example: parts
            ' worth 0.5 and 0.3 rad give PI/2 - 0.8 ≈ 0.771. The "+" and "-" branches leave
            ' turned_angle unchanged.
            CurrentBearing = (PI / 2) - (CurrentBearing + tdmstodeci(degminsecs(bearingvals(1))))
            If CurrentBearing < 0 Then CurrentBearing += 2 * PI
        ElseIf InStr(input_bearing, "-", CompareMethod.Text) > 0 Then
            Dim bearingvals() As String = Split(input_bearing, "-", -1, CompareMethod.Text)
            CurrentBearing = tdmstodeci(degminsecs(bearingvals(0)))
            CurrentBearing = (PI / 2) - (CurrentBearing - tdmstodeci(degminsecs(bearingvals(1))))
            If CurrentBearing < 0 Then CurrentBearing += 2 * PI
        ElseIf IsNumeric(input_bearing) Then
            input_bearing = degminsecs(input_bearing)
            turned_angle = tdmstodeci(input_bearing)
            CurrentBearing = (PI / 2) - turned_angle
            If CurrentBearing < 0 Then CurrentBearing += 2 * PI
        ElseIf InStr(input_bearing, Chr(176), CompareMethod.Text) > 0 Then  'A Tdms Format
            turned_angle = tdmstodeci(input_bearing)
            CurrentBearing = (PI / 2) - tdmstodeci(input_bearing)
            If CurrentBearing < 0 Then CurrentBearing += 2 * PI
        ElseIf Microsoft.VisualBasic.Left(input_bearing, 1) = "s" Or Microsoft.VisualBasic.Left(input_bearing, 1) = "n" Then
            CurrentBearing = SurveyBearing2Angle(input_bearing)
            If CurrentBearing < 0 Then
                CurrentBearing = 0
                input_bearing = ""
            Else
                turned_angle = CurrentBearing * PI / 180
                CurrentBearing = (PI / 2) - (CurrentBearing * PI / 180)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the raw text, converts it, shows the result to three decimals and previews the line
    ''' when the distance is positive.
    ''' </summary>
    Private Sub tb_distance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_distance.Leave
        Last_entered_distance = tb_distance.Text
        convert_distance(tb_distance.Text)
        Label_converted_distance.Text = Format(CurrentDistance, "0.000")
        If CurrentDistance > 0 Then drawtemporaryline(False)
    End Sub

    ''' <summary>
    ''' Lists the drawing's layers except DEFPOINTS and names containing "|", as xref-dependent
    ''' layers have, then preselects the current layer. On Error Resume Next lets the loop carry on
    ''' past an error.
    ''' </summary>
    Public Sub populatelayercombo()

        On Error Resume Next
        Dim layers As AcadLayers
        layers = App.ActiveDocument.Layers

        Dim x As AcadLayer
        For Each x In layers

            Select Case UCase(x.Name)
                Case "DEFPOINTS" 'Do Not Allow draw On DefPoints Layer
                Case Else
                    If InStr(1, x.Name, "|") = 0 Then
                        ComboBox_layers.Items.Add(x.Name)
                    End If
            End Select

        Next

        ComboBox_layers.Text = App.ActiveDocument.GetVariable("clayer")
    End Sub

    ''' <summary>
    ''' Numeric filter for elevation: digits, backspace and code 18 pass, only one dot is allowed,
    ''' and "-" toggles a leading minus instead of being typed. Example: "12.5" then "-" gives
    ''' "-12.5", and "-" again gives "12.5".
    ''' </summary>
    Private Sub text_elevation_KeyPress(ByVal Sender As Object, ByVal EventArgs As KeyPressEventArgs) Handles text_elevation.KeyPress
        Dim KeyAscii As Integer = Asc(EventArgs.KeyChar)
        Select Case KeyAscii
            Case Keys.Back : Exit Sub 'backspace
            Case 18 : Exit Sub
            Case 48 To 57 : Exit Sub
        End Select

        If KeyAscii = 46 Then   'if a dot is pressed
            If InStr(text_elevation.Text, ".") > 0 Then EventArgs.KeyChar = ""
        Else
            If KeyAscii = 45 Then
                If InStr(text_elevation.Text, "-") = 1 Then
                    text_elevation.Text = Mid(text_elevation.Text, 2)
                Else
                    text_elevation.Text = "-" & text_elevation.Text
                End If
                ' After the text is rewritten the caret goes to the end, and the "-" key itself is
                ' cleared.
                text_elevation.Select(text_elevation.Text.Length, 0)

                EventArgs.KeyChar = ""
            Else
                EventArgs.KeyChar = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the base point in the drawing; the combo changes only when the picked
    ''' point number is positive.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        App.ActiveDocument.Utility.Prompt(vbCrLf & "Select Base Point ")
        aecpoint = SELECTPT()
        If aecpoint.Number > 0 Then ComboBox_frompt.Text = aecpoint.Number
    End Sub
    ''' <summary>
    ''' Same pick as Label1_Click, but with no prompt and no check on the number.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Select the base point
        aecpoint = SELECTPT()
        ComboBox_frompt.Text = aecpoint.Number
    End Sub
    ''' <summary>
    ''' Converts feet.inches.fraction text to metres at 0.3048 m per foot. Inches follow the first
    ''' dot and the fraction follows the second. Example: "12.6.34" is 12 ft 6 3/4 in, which is
    ''' 12.5625 ft or 3.82905 m.
    ''' </summary>
    Private Function convert_inches(ByVal distanceininches As String) As Double
        ' Val stops at the second dot, so Fix gives the whole feet, e.g. 12 for "12.6.34".
        Dim valforfeet As Double = Fix(Val(distanceininches))

        Dim valforinches As Double
        Dim valforfraction As Double

        Dim dotcol As Integer = InStr(distanceininches, ".")
        If dotcol > 0 Then
            If dotcol < Len(distanceininches) Then
                Dim inchstring As String = Mid(distanceininches, dotcol + 1)
                Dim dotcol2 As Integer = InStr(inchstring, ".")
                If dotcol2 > 0 Then
                    If dotcol2 < Len(inchstring) Then
                        Dim fractionstring As String = Mid(inchstring, dotcol2 + 1)
                        ' One digit means eighths, two digits mean numerator then denominator, and
                        ' longer text is all but the last two digits over the last two. Examples:
                        ' "5" is 5/8, "34" is 3/4 and "716" is 7/16.
                        If Len(fractionstring) = 1 Then
                            valforfraction = Val(fractionstring) / 8
                        Else
                            If Len(fractionstring) = 2 Then
                                valforfraction = Val(Microsoft.VisualBasic.Left(fractionstring, 1)) / Val(Microsoft.VisualBasic.Right(fractionstring, 1))
                            Else
                                valforfraction = Val(Microsoft.VisualBasic.Left(fractionstring, Len(fractionstring) - 2)) / Val(Microsoft.VisualBasic.Right(fractionstring, 2))
                            End If
                        End If
                        inchstring = Microsoft.VisualBasic.Left(inchstring, dotcol2 - 1)

                        valforinches = (Val(inchstring) + valforfraction) / 12
                        convert_inches = (valforfeet + valforinches) * 0.3048
                    Else
                        'All Complete the Inches but no fraction
                        valforinches = Val(inchstring) / 12
                        convert_inches = (valforfeet + valforinches) * 0.3048
                    End If
                Else
                    ' Without a fraction, a single digit is whole inches ("12.6" is 12 ft 6 in).
                    ' Longer text is read as two-digit inches from the decimal part ("12.06" gives
                    ' 6 in, "12.11" gives 11 in).
                    If Len(inchstring) = 1 Then
                        valforinches = Val(inchstring) / 12
                        convert_inches = (valforfeet + valforinches) * 0.3048
                    Else
                        valforinches = (Val(distanceininches) - valforfeet) * 100 / 12
                        convert_inches = (valforfeet + valforinches) * 0.3048
                    End If
                End If
            Else
                ' Missing Inches
                convert_inches = Val(distanceininches) * 0.3048
            End If
        Else
            ' Feet only
            convert_inches = Val(distanceininches) * 0.3048
        End If
    End Function
    ''' <summary>
    ''' Sets the layer combo from the first key record whose code, with any trailing "*" removed,
    ''' equals curcodeonly; the return value of stripcodeonly is not used.
    ''' </summary>
    Private Sub ComboBox_descrip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_descrip.SelectedIndexChanged
        With ComboBox_descrip
            stripcodeonly(.Text)
            Dim scode As String
            For Each sKeyRecord In KEYRECORDS
                scode = sKeyRecord.code
                If Microsoft.VisualBasic.Right(scode, 1) = "*" Then scode = Microsoft.VisualBasic.Left(scode, Len(scode) - 1)
                If scode = curcodeonly Then
                    ComboBox_layers.Text = sKeyRecord.layer2d
                    Exit Sub
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Replaces the description text with what scanforunique returns for curcodeonly.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        With ComboBox_descrip
            stripcodeonly(.Text)
            ComboBox_descrip.Text = scanforunique(curcodeonly)
            Exit Sub
        End With
    End Sub
    ''' <summary>
    ''' Marking Enter as an input key makes it reach TB_BEARING_KeyPress instead of being handled by
    ''' the form as a dialog key.
    ''' </summary>
    Private Sub TB_BEARING_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles tb_bearing.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.IsInputKey = True
                Exit Sub
        End Select
    End Sub
    Private Sub tb_newcode_KeyPress(ByVal Sender As Object, ByVal EventArgs As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(EventArgs.KeyChar)
        If KeyAscii = Keys.Enter Then
            tb_distance.Focus()
        End If
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then EventArgs.Handled = True

    End Sub
    ''' <summary>
    ''' Bearing filter: Enter, Tab or line feed move to the distance box. Digits, "+", "-", ".",
    ''' backspace and code 18 pass, and N or S is accepted only as the first character. Any other
    ''' key is cleared.
    ''' </summary>
    Private Sub TB_BEARING_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_bearing.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Select Case KeyAscii
            Case Keys.Enter, Keys.Tab, Keys.LineFeed : tb_distance.Focus()
            Case Else

                Select Case KeyAscii
                    Case Keys.Back    'backspace
                        Exit Sub
                    Case 18
                        Exit Sub
                    Case 48 To 57
                        Exit Sub
                    Case 43
                        Exit Sub
                    Case 45
                        Exit Sub
                    Case 46
                        Exit Sub
                End Select

                Select Case KeyAscii
                    ' Keys.E and Keys.W are the upper-case codes and 101 and 119 the lower-case
                    ' ones. E or W needs at least three characters already typed; the letter is
                    ' then appended by hand and the key cleared so it is not typed twice, and
                    ' focus moves on.
                    Case Keys.E, Keys.W, 101, 119
                        If Len(tb_bearing.Text) < 3 Then
                            e.KeyChar = ""
                        Else
                            tb_bearing.Text = tb_bearing.Text & e.KeyChar
                            e.KeyChar = ""
                            tb_distance.Focus()
                        End If
                    Case Keys.N, 110, Keys.S, 115
                        If Len(tb_bearing.Text) > 0 Then
                            e.KeyChar = ""
                        End If
                    Case Else
                        e.KeyChar = ""
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Distance filter: digits, "+", "-" and "." pass for sums, differences and
    ''' feet.inches.fraction text. Enter, Tab or line feed move focus to the side-shot accept
    ''' button.
    ''' </summary>
    Private Sub TB_DISTANCE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_distance.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Select Case KeyAscii
            Case Keys.Enter, Keys.Tab, Keys.LineFeed : cb_accept_side.Focus()
            Case Else
                Select Case KeyAscii
                    Case Keys.Back    'backspace
                        Exit Sub
                    Case 18
                        Exit Sub
                    Case 48 To 57
                        Exit Sub
                    Case 43
                        Exit Sub
                    Case 45
                        Exit Sub
                    Case 46
                        Exit Sub
                    Case Else
                        e.KeyChar = ""
                        Exit Sub
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Digits only; Enter, Tab or line feed move to the bearing box.
    ''' </summary>
    Private Sub TextBox_startnumber_KeyPress(ByVal Sender As Object, ByVal EventArgs As KeyPressEventArgs) Handles TextBox_startnumber.KeyPress
        Dim KeyAscii As Integer = Asc(EventArgs.KeyChar)
        Select Case KeyAscii
            Case Keys.Enter, Keys.Tab, Keys.LineFeed : tb_bearing.Focus()

            Case Else
                Select Case KeyAscii
                    Case Keys.Back, 18 : Exit Sub 'backspace
                    Case 48 To 57 : Exit Sub
                    Case Else
                        EventArgs.KeyChar = ""
                        Exit Sub
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Snaps the typed start number to the value getnextnumber returns; a blank or zero start
    ''' number searches from 1.
    ''' </summary>
    Private Sub TextBox_startnumber_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_startnumber.Leave
        If Val(TextBox_startnumber.Text) > 0 Then
            startpointnumber = getnextnumber(Val(TextBox_startnumber.Text))
        Else
            startpointnumber = getnextnumber(1)
        End If
        TextBox_startnumber.Text = startpointnumber
    End Sub
    ''' <summary>
    ''' Parses distance text into CurrentDistance: "a+b+c" sums all parts, "a-b-c" subtracts the
    ''' rest from the first, and anything else goes through Val. Example: "20-3-2" gives 15. The
    ''' function's own return value stays 0 on the early exits; every caller in this form reads
    ''' CurrentDistance instead.
    ''' </summary>
    Public Function convert_distance(ByVal entered_distance As String) As Double
        If InStr(entered_distance, "+") Then
            Dim dist_vals() As String = Split(entered_distance, "+")
            CurrentDistance = 0
            For jj As Integer = 0 To UBound(dist_vals)
                CurrentDistance += Val(dist_vals(jj))
            Next
        ElseIf InStr(entered_distance, "-") Then
            Dim dist_vals() As String = Split(entered_distance, "-")
            CurrentDistance = Val(dist_vals(0))
            For jj As Integer = 1 To UBound(dist_vals)
                CurrentDistance -= Val(dist_vals(jj))
            Next
        Else
            CurrentDistance = Val(entered_distance)
        End If
        If plan_distance_type = 0 Then Exit Function 'We are performing Calcs in metres For all distances 
        If CurrentDistance = 0 Then Exit Function
        Select Case Microsoft.VisualBasic.Left(ComboBox_distancetype.Text, 1)
            Case "F"
                CurrentDistance *= 0.3048
            Case "I"
                ' For Inches the value is reparsed from entered_distance, not from
                ' the sum above.
                CurrentDistance = convert_inches(entered_distance)
            Case "C"
                CurrentDistance *= 20.1168
            Case "L"
                CurrentDistance *= 0.201168
        End Select

        ' This point is reached only when MEASUREMENT is non-zero and the distance is non-zero.
        drawtemporaryline(False)
        convert_distance = CurrentDistance
    End Function
    ''' <summary>
    ''' Re-parses both boxes with the new unit and redraws the preview, but only when bearing and
    ''' distance text are both present.
    ''' </summary>
    Private Sub ComboBox_distancetype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_distancetype.SelectedIndexChanged

        If Not tb_bearing.Text = "" Then
            convert_bearing_text(tb_bearing.Text)
            If Not tb_distance.Text = "" Then
                convert_distance(tb_distance.Text)
                Label_converted_distance.Text = Format(CurrentDistance, "0.000")
                drawtemporaryline(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the label toggles between bearing and turned-angle entry; drawtemporaryline
    ''' chooses its method by whether ComboBox_anglereference is visible.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        If Label2.Text = "Bearing" Then
            Label2.Text = "Turned Angle"
            ComboBox_anglereference.Visible = True
            ComboBox_anglereference.Focus()
            turnedangle = False
        Else
            ComboBox_anglereference.Visible = False
            Label2.Text = "Bearing"
            turnedangle = True
        End If
        Label5.Visible = ComboBox_anglereference.Visible
    End Sub

    Private Sub tb_distance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_distance.TextChanged
    End Sub

    Private Sub ComboBox_frompt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_frompt.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Keeps SApoint in step with the chosen reference point; text that is not a valid key is
    ''' ignored.
    ''' </summary>
    Private Sub ComboBox_anglereference_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_anglereference.SelectedIndexChanged

        'ComboBox_frompt.Text Basepoint   
        Try
            SApoint = all_pointsarray(CInt(ComboBox_anglereference.Text))
            ' ComboBox_anglereference.Text   the reference for angle. Bearings need to be recalculated. 
            If ComboBox_anglereference.Visible And Not tb_bearing.Text = "" Then
            End If
        Catch
        End Try
    End Sub

    Private Sub Label2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
    End Sub

    ''' <summary>
    ''' Selecting all the text on focus lets a newly typed value replace the old one.
    ''' </summary>
    Private Sub tb_bearing_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_bearing.GotFocus
        tb_bearing.SelectionStart = 0

        tb_bearing.SelectionLength = Len(tb_bearing.Text)


    End Sub
    ''' <summary>
    ''' Same select-all behaviour as the bearing box.
    ''' </summary>
    Private Sub tb_distance_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_distance.GotFocus
        tb_distance.SelectionStart = 0
        tb_distance.SelectionLength = Len(tb_distance.Text)
    End Sub
End Class

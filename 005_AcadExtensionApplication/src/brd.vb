' Places bearing and distance labels on lines, polyline segments and arcs in the active drawing,
' and keeps the label settings in accuracy.txt in the data folder. getaccuracies loads a
' length-to-accuracy table, the brd_dictionary text settings and the arc_labels entries once per
' session, and save_accuracy_data writes them back in the same three-part order. mod_brd fills the
' dialog and then either annotates a selection set or hands over to process_line for picks.
' process_linework breaks each entity into segments and sets module-wide values (acadpt1, acadpt2,
' deltaeast, deltanorth, CALCANGLE, returnbrg, return_label_distance and the segment arc values)
' that place_brd_text then reads, so those values must be set before each placement. Auto-placed
' line labels store their text handles as XData on the line, and add_brd_handler hooks
' brd_line_altered so the two texts follow the line when it changes.
Option Compare Text

Imports System.Reflection
Imports BricscadApp
Imports BricscadDb
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput


Module brd

    ''' <summary>
    ''' Settings for one line of the arc label built by form_arc_text; arc_labels holds one of these
    ''' per label kind, keyed by names such as "radius" or "ArcLength".
    ''' </summary>
    Public Structure arcbearings    'this only has the three variables to associate with the arc label stuff
        ''' <summary>
        ''' When False, form_arc_text leaves this line out of the label; the settings file stores it
        ''' as 1 or 0.
        ''' </summary>
        Dim showornot As Boolean  'true or false
        ''' <summary>
        ''' Position of this line in the arc label. form_arc_text walks positions 1 to 5 only, so
        ''' any other value keeps the line out of the label.
        ''' </summary>
        Dim displayorder As Short
        ''' <summary>
        ''' Text written in front of the value on this line, such as "R:" among the defaults.
        ''' </summary>
        Dim Prepend As String
    End Structure

    ''' <summary>
    ''' Built by getaccuracies from the file's arc label lines and then completed with defaults by
    ''' check_brd_dictionaries; mod_brd treats Nothing here as the sign that the settings have not
    ''' been loaded yet.
    ''' </summary>
    Public arc_labels As Dictionary(Of String, arcbearings)
    ''' <summary>
    ''' Text settings keyed by names such as "Brg_layer", "Dist_TextSize" and "Dist_rounding".
    ''' check_brd_dictionaries adds every key that placement reads, so the lookups elsewhere assume
    ''' it has run.
    ''' </summary>
    Public brd_dictionary As Dictionary(Of String, String)
    ''' <summary>
    ''' Shared scratch value: getaccuracies, check_brd_dictionaries, form_arc_text and
    ''' save_accuracy_data each overwrite it, so it carries nothing between calls.
    ''' </summary>
    Public arclabelvalue As arcbearings
    ''' <summary>
    ''' Replaced by a fresh form on every mod_brd call; process_line and place_brd_text read its
    ''' controls while it is open.
    ''' </summary>
    Dim brdform As New Form_brd
    ''' <summary>
    ''' True makes place_brd_text skip the point prompt and lay the texts beside the segment.
    ''' mod_brd sets it for a whole selection; the "Auto" keyword sets it until process_line resets
    ''' it at the next entity pick.
    ''' </summary>
    Dim autoplacement As Boolean = False
    ''' <summary>
    ''' When True, rounded_distance takes the distance and bearing accuracies from the accuracies
    ''' table by segment length instead of the dialog values.
    ''' </summary>
    Dim usefileroundings As Boolean = False
    ''' <summary>
    ''' Grown with ReDim Preserve, which can only enlarge the last dimension, so the first index is
    ''' the field (0 minimum length, 1 distance step, 2 value used as brgaccuracy) and the second
    ''' index is the row.
    ''' </summary>
    Public accuracies(,) As Double
    ''' <summary>
    ''' Distance text of the current segment, set before place_brd_text runs; form_arc_text also
    ''' prints it as the chord length.
    ''' </summary>
    Public return_label_distance As String
    ''' <summary>
    ''' Taken from the second field of the first line of accuracy.txt that does not belong to the
    ''' accuracy table.
    ''' </summary>
    Public brgdistlayer As String
    Public brgdist_textstyle As String
    ''' <summary>
    ''' Set from the "Dist_inside" setting by process_linework; it decides which side of the line
    ''' the bearing and the distance go on, and the two sides swap when it is False.
    ''' </summary>
    Dim distanceinside As Boolean = True

#Region "precautionary"
    Dim DISTANCESTYLE As AcadTextStyle = Nothing
    Dim BEARINGSTYLE As AcadTextStyle = Nothing
    ''' <summary>
    ''' Start and end of the current segment as X, Y, Z arrays; only X and Y feed the distance, the
    ''' direction and the midpoint.
    ''' </summary>
    Dim acadpt1(2) As Double
    Dim acadpt2(2) As Double
    Dim count As Long
    Dim brgaccuracy As Integer
    Dim distaccuracy As Integer
    Dim textsize_raw As Single
    Dim BASEPNT As Object
    Dim Acad_Object As AcadEntity
    ''' <summary>
    ''' Arc length of the current segment. Zero marks a straight segment, and place_brd_text uses
    ''' that test to choose between the two-text line label and the multi-line arc label.
    ''' </summary>
    Dim segmentarclength As Single
    ''' <summary>
    ''' Arc radius; for a polyline segment with a negative bulge it is stored negative, so
    ''' place_brd_text moves the label point to the other side of the chord.
    ''' </summary>
    Dim segmentarcradius As Single
    ''' <summary>
    ''' Chord length of an arc segment, used with the radius to move the label point from the chord
    ''' midpoint onto the arc.
    ''' </summary>
    Dim segmentdistance As Double
    Dim segmentazimuth As String
    ''' <summary>
    ''' For arc segments, the included angle in radians that form_arc_text prints.
    ''' </summary>
    Dim DEFL As Double
    ''' <summary>
    ''' Multiplies every text height and the leader scale; place_brd_text picks it from
    ''' annotation_scale or VpScaleCust before each label.
    ''' </summary>
    Dim currentscalefactor As Double
    Dim annotation_scale As Double
    ''' <summary>
    ''' Set by PVPortScale; zero when no model-space viewport is active in paper space, which hides
    ''' the scale choice on the form.
    ''' </summary>
    Dim VpScaleCust As Double
    ''' <summary>
    ''' Gap between a line and its auto-placed text, as a fraction of text height; with half the
    ''' height added, each text centre sits 1.1 text heights from the line.
    ''' </summary>
    Dim separation_percentage As Double = 0.6
#End Region

    ''' <summary>
    ''' Entry point. With auto_placement_of_annotation True it shows the dialog modally and then
    ''' labels every entity of a selection without asking for label points; with False it leaves the
    ''' dialog open and runs the pick loop in process_line.
    ''' </summary>
    Public Sub mod_brd(ByVal auto_placement_of_annotation As Boolean)

        ' PVPortScale fills VpScaleCust through its ByRef argument.
        annotation_scale = currentscale()
        PVPortScale(VpScaleCust)

        ' arc_labels stays Nothing until getaccuracies runs, so the settings file is read only
        ' once per session.
        If arc_labels Is Nothing Then getaccuracies()
        Dim oLayer As AcadLayer
        Dim oLayers As AcadLayers
        Dim bVal As Boolean
        oLayers = App.ActiveDocument.Layers
        Dim lc As Long
        Dim strtxtstyle As String
        Dim x As Integer
        Dim layernames() As String

        ' x counts usable layers from -1, so it stays -1 when no layer qualifies and layernames is
        ' never allocated.
        x = -1
        ' Closes a dialog left open by an earlier call before a fresh one is built; the empty
        ' Catch ignores a form that cannot be closed.
        Try
            brdform.Close()
        Catch

        End Try
        brdform = New Form_brd

        ' For example, a viewport CustomScale of 2 gives VpScaleCust 0.5 and the caption "Use View
        ' Port Scale  1:500.0".
        If VpScaleCust = 0 Then
            brdform.Panel_scaletouse.Visible = False
        Else
            brdform.Panel_scaletouse.Visible = True
            brdform.RadioButton_vportscale.Text = "Use View Port Scale  1:" & Format(1000 * VpScaleCust, "0.0")
            brdform.RadioButton_annoscale.Text = "Use Annotation Scale  1:" & Format(1000 * annotation_scale, "0.0")

        End If

        'LOAD LAYER LIST
        For Each oLayer In oLayers
            ' Only layers that are on, unlocked and thawed, are not DEFPOINTS and have no "|" in
            ' the name (the mark of an external reference layer) are offered.
            bVal = True
            If UCase(oLayer.Name) = "DEFPOINTS" Then bVal = False
            If InStr(1, oLayer.Name, "|") > 0 Then bVal = False
            If oLayer.LayerOn = False Then bVal = False
            If oLayer.Lock = True Then bVal = False
            If oLayer.Freeze = True Then bVal = False

            If bVal = True Then
                x += 1
                ReDim Preserve layernames(x)
                layernames(x) = oLayer.Name

            End If

        Next
        ' Guarded because layernames is still Nothing when no layer qualified.
        If x >= 0 Then Array.Sort(layernames)

        For lc = 0 To x
            brdform.ComboBox_brglayer.Items.Add(layernames(lc))
            brdform.ComboBox_distlayer.Items.Add(layernames(lc))
        Next lc

        Dim style As AcadTextStyle
        brdform.ComboBox_brgtextstyle.Items.Clear()
        ' Each text style name goes into both the bearing and the distance list; unnamed styles
        ' are skipped.
        For Each style In App.ActiveDocument.TextStyles
            If style.Name.Length > 0 Then
                brdform.ComboBox_brgtextstyle.Items.Add(style.Name)
                brdform.ComboBox_diststyle.Items.Add(style.Name)
            End If
        Next

        brdform.ComboBox_brgtextstyle.Sorted = True
        brdform.ComboBox_diststyle.Sorted = True
        strtxtstyle = App.ActiveDocument.GetVariable("textstyle")
        ' Values from an earlier run stay in the module fields and preset the accuracy controls;
        ' zero leaves the form's own default.
        If brgaccuracy > 0 Then brdform.NumericUpDown3.Value = brgaccuracy
        If distaccuracy > 0 Then brdform.NumericUpDown2.Value = distaccuracy


        If auto_placement_of_annotation = True Then
            brdform.Button1.Visible = True
            ' Modal, so the settings are read once after the dialog closes and then apply to every
            ' selected entity.
            Bricscad.ApplicationServices.Application.ShowModalDialog(brdform)
            brdform.ReadForm()
            usefileroundings = brdform.CheckBox_usefileroundings.Checked
            distaccuracy = Convert.ToInt32(brdform.NumericUpDown2.Value)
            brgaccuracy = Convert.ToInt32(brdform.NumericUpDown3.Value)
            Dim filterType(1) As Short
            Dim filterValue(1) As Object

            autoplacement = True

            ' Group code 0 restricts the entity types and group code 8 with "*" accepts any layer.
            filterType(0) = 0
            filterValue(0) = "LINE,LWPOLYLINE,POLYLINE,ARC"

            filterType(1) = 8
            filterValue(1) = "*"

            ' An existing set named "SSET" is deleted first because adding a set under a name
            ' already in use fails; the empty Catch covers the case where none exists.
            Try
                ssPLines = App.ActiveDocument.SelectionSets.Item("SSET")
                App.ActiveDocument.SelectionSets.Item("SSET").Delete()
            Catch

            End Try

            ssPLines = App.ActiveDocument.SelectionSets.Add("SSET")
            App.ActiveDocument.Utility.Prompt(vbCrLf & "Select Line Work to Annotate : ")
            ssPLines.SelectOnScreen(filterType, filterValue)

            ' The loop variable is the module field Acad_Object, which is how process_linework
            ' receives each entity.
            For Each Acad_Object In ssPLines
                process_linework()
            Next

        Else

            brdform.Button1.Visible = False
            ' Modeless, so the settings can be changed between picks; process_line reads the
            ' controls again for every pick.
            Bricscad.ApplicationServices.Application.ShowModelessDialog(brdform)
            process_line()

        End If

    End Sub

    ''' <summary>
    ''' Pick loop: each picked entity is labelled through process_linework and the loop starts
    ''' again. When the entity prompt raises an error, such as on an empty pick, it switches to
    ''' point mode and labels legs between picked points. An error in point mode ends the command,
    ''' which saves the settings and closes the dialog.
    ''' </summary>
    Public Sub process_line()

_again:

        Try
            ' GetEntity fills Acad_Object and BASEPNT through its arguments.
            App.ActiveDocument.Utility.GetEntity(Acad_Object, BASEPNT, "Select Line : ")
            ' Clears any "Auto" choice from the previous entity, so each new entity starts with
            ' point prompts.
            autoplacement = False
            segmentarclength = 0

            ' The controls are read on every pick so that changes made in the open dialog take
            ' effect at once.
            brdform.ReadForm()
            usefileroundings = brdform.CheckBox_usefileroundings.Checked
            distaccuracy = Convert.ToInt32(brdform.NumericUpDown2.Value)
            brgaccuracy = Convert.ToInt32(brdform.NumericUpDown3.Value)


        Catch
            Try

                ' With no entity, place_brd_text attaches no XData and no change handler to the
                ' point-mode labels.
                Acad_Object = Nothing
                autoplacement = False
                segmentarclength = 0

                brdform.ReadForm()
                usefileroundings = brdform.CheckBox_usefileroundings.Checked
                distaccuracy = Convert.ToInt32(brdform.NumericUpDown2.Value)
                brgaccuracy = Convert.ToInt32(brdform.NumericUpDown3.Value)

                acadpt1 = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Start Point of Annotation:")

54321:
                ' Each leg's end point becomes the next leg's start, so the legs form a chain
                ' until a prompt fails.
                acadpt2 = App.ActiveDocument.Utility.GetPoint(acadpt1, "Select End Point of Annotation:")
                ' rounded_distance runs before convert_angle because, with file roundings on, it
                ' resets brgaccuracy for this length.
                return_label_distance = rounded_distance(acadpt1, acadpt2, distaccuracy, brd_dictionary("Dist_rounding"))
                return_label_distance = brd_dictionary("Dist_prepend") & return_label_distance & brd_dictionary("Dist_Append")
                deltaeast = acadpt2(0) - acadpt1(0)
                deltanorth = acadpt2(1) - acadpt1(1)
                CALCANGLE = calcptangle_in_radians(deltaeast, deltanorth)
                returnbrg = convert_angle(CALCANGLE, brgaccuracy)
                returnbrg = brd_dictionary("Brg_prepend") & returnbrg & brd_dictionary("Brg_Append")

                ' segmentarclength is zero in point mode, so every leg gets the straight two-text
                ' label.
                place_brd_text()
                acadpt1(0) = acadpt2(0)
                acadpt1(1) = acadpt2(1)
                GoTo 54321


            Catch
                ' Cancelling either point prompt lands here and ends the command.
                GoTo _finish
            End Try

        End Try

        ' Reached only after a successful entity pick.
        process_linework()

        GoTo _again

_finish:
        save_accuracy_data()
        brdform.Close()

    End Sub

    ''' <summary>
    ''' Splits Acad_Object into segments and, for each, sets the shared points, the distance and
    ''' bearing texts and the arc values before calling place_brd_text. Polylines give one label per
    ''' segment, with bulged segments labelled as arcs; lines and arcs give one label each. Other
    ''' entity types only raise a message.
    ''' </summary>
    Private Sub process_linework()

        ' Read on each call, so a changed setting applies from the next entity.
        If brd_dictionary("Dist_inside") = "1" Then
            distanceinside = True
        Else
            distanceinside = False
        End If

        Dim loc As Long
        Dim pointarray() As Double
        Dim semiverts As Double
        Dim bulging As Double


        ' Under Option Compare Text the case labels match without regard to case, so "acdbarc"
        ' still matches the upper-cased name.
        Select Case UCase(Acad_Object.ObjectName)
            Case "ACDB2DPOLYLINE", "ACDBPOLYLINE"

                Dim PLine1 As Object

                PLine1 = Acad_Object
                pointarray = PLine1.Coordinates
                ' An old-style 2D polyline lists X,Y,Z for each vertex, so only X and Y are kept.
                If UCase(Acad_Object.ObjectName) = "ACDB2DPOLYLINE" Then pointarray = xy_from_xyz(pointarray)

                ' A closed polyline gets its first vertex appended so that the closing segment is
                ' labelled too: with four vertices UBound is 7, the array grows to index 9,
                ' indices 8 and 9 take the first X and Y, and the loop makes four segments instead
                ' of three.
                If PLine1.Closed = True Then
                    count = UBound(pointarray) 'Get number of vertices in 1 dimension of array
                    ReDim Preserve pointarray(count + 2)   'add 2 spaces at end to put first point onto
                    pointarray(count + 1) = pointarray(0)
                    pointarray(count + 2) = pointarray(1)

                End If

                semiverts = (UBound(pointarray) - 1) / 2
                ' Each step of 2 reads one vertex pair; the last loc is UBound - 3, so loc + 3
                ' stays in range, and loc / 2 is the segment number that GetBulge takes.
                For loc = 0 To UBound(pointarray) - 3 Step 2
                    acadpt1(0) = pointarray(loc)
                    acadpt1(1) = pointarray(loc + 1)
                    acadpt2(0) = pointarray(loc + 2)
                    acadpt2(1) = pointarray(loc + 3)
                    return_label_distance = rounded_distance(acadpt1, acadpt2, distaccuracy, brd_dictionary("Dist_rounding"))
                    return_label_distance = brd_dictionary("Dist_prepend") & return_label_distance & brd_dictionary("Dist_Append")
                    deltaeast = acadpt2(0) - acadpt1(0)
                    deltanorth = acadpt2(1) - acadpt1(1)
                    CALCANGLE = calcptangle_in_radians(deltaeast, deltanorth)
                    returnbrg = convert_angle(CALCANGLE, brgaccuracy)
                    returnbrg = brd_dictionary("Brg_prepend") & returnbrg & brd_dictionary("Brg_Append")
                    count = loc
                    If PLine1.GetBulge(count / 2) <> 0 Then

                        ' As for arc entities, the chord distance and bearing carry no prepend or
                        ' append; form_arc_text puts each line's own prefix in front instead.
                        return_label_distance = rounded_distance(acadpt1, acadpt2, distaccuracy, brd_dictionary("Dist_rounding"))
                        returnbrg = convert_angle(CALCANGLE, brgaccuracy)
                        segmentdistance = distance(acadpt1, acadpt2)
                        segmentarcradius = PLine1.GetBulge(count / 2)
                        bulging = Math.Abs(PLine1.GetBulge(count / 2))
                        ' The bulge is the tangent of a quarter of the included angle, so DEFL is
                        ' that quarter and the radius is chord / (2 sin(half angle)). Example:
                        ' bulge 1 with chord 10 gives DEFL π/4, radius 10 / 2 = 5, arc length 4 ×
                        ' atan(1) × 5 ≈ 15.708 and, below, an included angle of π.
                        DEFL = Math.Atan(bulging)
                        ' Beyond a quarter (an included angle over half a circle) the sine of π −
                        ' 2·DEFL is taken, which has the same value; Abs keeps the radius positive
                        ' until the sign step below.
                        If DEFL > 3.14159265358979 / 4 Then
                            segmentarcradius = Math.Abs(segmentdistance / (2 * Math.Sin(3.14159265358979 - (2 * DEFL))))
                        Else
                            segmentarcradius = Math.Abs(segmentdistance / (2 * Math.Sin(2 * DEFL)))
                        End If
                        segmentarclength = Math.Abs(4 * Math.Atan(PLine1.GetBulge(count / 2)) * segmentarcradius)
                        ' From here DEFL holds the whole included angle for the arc label.
                        DEFL = 4 * DEFL
                        ' A negative bulge runs clockwise; carrying that sign into the radius
                        ' makes place_brd_text offset the label point to the other side of the
                        ' chord.
                        If PLine1.GetBulge(count / 2) < 0 Then
                            segmentarcradius = segmentarcradius * -1
                        End If


                    Else
                        ' Zeroing clears the arc values left by an earlier bulged segment, so this
                        ' segment gets a straight label.
                        segmentarclength = 0
                        segmentarcradius = 0
                    End If
                    place_brd_text()
                Next

            Case "ACDBLINE"

                Dim LINE1 As AcadLine
                LINE1 = Acad_Object
                ' The line's StartPoint and EndPoint arrays replace acadpt1 and acadpt2 directly.
                acadpt1 = LINE1.StartPoint
                acadpt2 = LINE1.EndPoint

                return_label_distance = rounded_distance(acadpt1, acadpt2, distaccuracy, brd_dictionary("Dist_rounding"))
                return_label_distance = brd_dictionary("Dist_prepend") & return_label_distance & brd_dictionary("Dist_Append")

                deltaeast = acadpt2(0) - acadpt1(0)
                deltanorth = acadpt2(1) - acadpt1(1)
                CALCANGLE = calcptangle_in_radians(deltaeast, deltanorth)
                returnbrg = convert_angle(CALCANGLE, brgaccuracy)
                returnbrg = brd_dictionary("Brg_prepend") & returnbrg & brd_dictionary("Brg_Append")
                place_brd_text()

            ' The chord distance and bearing of an arc carry no prepend or append, since
            ' form_arc_text puts each line's own prefix in front. The radius is always positive
            ' here, so the label point moves to one fixed side of the chord.
            Case "acdbarc"

                Dim Arc1 As AcadArc

                Arc1 = Acad_Object

                acadpt1(0) = Arc1.StartPoint(0)
                acadpt1(1) = Arc1.StartPoint(1)
                acadpt2(0) = Arc1.EndPoint(0)
                acadpt2(1) = Arc1.EndPoint(1)

                return_label_distance = rounded_distance(acadpt1, acadpt2, distaccuracy, brd_dictionary("Dist_rounding"))

                deltaeast = acadpt2(0) - acadpt1(0)
                deltanorth = acadpt2(1) - acadpt1(1)
                CALCANGLE = calcptangle_in_radians(deltaeast, deltanorth)
                returnbrg = convert_angle(CALCANGLE, brgaccuracy)

                segmentdistance = distance(acadpt1, acadpt2)

                segmentarclength = Arc1.ArcLength
                segmentarcradius = Arc1.Radius
                ' TotalAngle is the included angle in radians, the value form_arc_text prints.
                DEFL = Arc1.TotalAngle
                place_brd_text()

            Case Else
                ' Reached for any other picked entity, and for selected POLYLINE entities that are
                ' neither 2D nor lightweight.
                MsgBox("Not a Valid Selection")

        End Select


    End Sub

    ''' <summary>
    ''' Keeps the X and Y of each X,Y,Z vertex in a flat coordinate list.
    ''' </summary>
    Private Function xy_from_xyz(ByVal xyz() As Double) As Double()
        ' Example: 9 values give n = 3 and a 6-value result; integer division drops a trailing
        ' partial triple.
        Dim n As Integer = (UBound(xyz) + 1) \ 3
        Dim xy(2 * n - 1) As Double
        Dim i As Integer
        For i = 0 To n - 1
            xy(2 * i) = xyz(3 * i)
            xy(2 * i + 1) = xyz(3 * i + 1)
        Next
        Return xy
    End Function

    ''' <summary>
    ''' Places the label for the current segment. The start point is the chord midpoint, moved onto
    ''' the arc for arc segments. It then either asks for a point and draws a leader to it with the
    ''' texts at the leader end, or, in auto mode or after Enter at the prompt, lays the texts
    ''' beside the segment. Any error ends the label through the empty Catch, possibly after some
    ''' entities were already added.
    ''' </summary>
    Public Sub place_brd_text()

        Dim vertarray(2) As Double
        Dim vertarray2(2) As Double
        Dim vertarray3(2) As Double
        Dim starray(5) As Double
        Dim radius As Double

        Dim brgText As AcadText
        Dim PTINFO As Object
        Dim alignpoint As Object

        Dim doc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db2 As Database = doc.Database
        Dim result As Bricscad.EditorInput.PromptPointResult
        Dim options As PromptPointOptions = New PromptPointOptions("")


        ' The scale panel is shown only when a viewport scale exists, and then the radio buttons
        ' decide between it and the annotation scale.
        If brdform.Panel_scaletouse.Visible = True Then  'a user has selected to use the viewport scale
            If brdform.RadioButton_annoscale.Checked = True Then
                currentscalefactor = annotation_scale
            Else
                currentscalefactor = VpScaleCust
            End If

        Else


            currentscalefactor = annotation_scale
        End If


        ' Chord midpoint; vertarray(2) stays 0, so labels sit at Z = 0.
        vertarray(0) = acadpt1(0) + deltaeast / 2
        vertarray(1) = acadpt1(1) + deltanorth / 2

        If segmentarclength > 0 Then
            ' R − √(R² − (c/2)²) is the distance from the chord midpoint to the arc for an arc
            ' under half a circle; e.g. R 5 and chord 8 give 5 − 3 = 2. The sign of the radius
            ' picks which perpendicular the point moves along.
            radius = Math.Abs(segmentarcradius) - ((((segmentarcradius ^ 2) - (segmentdistance / 2) ^ 2) ^ 0.5))
            If segmentarcradius > 0 Then
                vertarray = polar(vertarray, CALCANGLE - (3.14159265358979 / 2), radius)
            Else
                vertarray = polar(vertarray, CALCANGLE + (3.14159265358979 / 2), radius)
            End If
        End If

        Dim grab_point As Boolean = False

        Try

            ' grab_point True means the texts are laid beside the segment instead of at a picked
            ' point.
            If autoplacement = True Then
                grab_point = True
            Else

                Dim pt1 As Teigha.Geometry.Point3d = New Teigha.Geometry.Point3d(vertarray(0), vertarray(1), vertarray(2))

                PTINFO = vertarray
                options.UseBasePoint = True
                options.BasePoint = pt1
                ' "Skip" leaves this segment unlabelled. "Auto" places this label and the rest of
                ' the current entity automatically. Enter, allowed by AllowNone, auto-places this
                ' label only, and Cancel leaves it unlabelled.
                options.Keywords.Add("Skip")
                options.Keywords.Add("Auto")
                options.AllowNone = True
                options.Message = vbLf & "Select Insertion Point of Annotation: "
                result = doc.Editor.GetPoint(options)

                If result.StringResult = "Skip" Then
                    Exit Sub
                End If
                If result.StringResult = "Auto" Then
                    autoplacement = True
                    grab_point = True
                Else
                    If result.Status = PromptStatus.Cancel Then
                        Exit Sub
                    Else
                        If result.Status = PromptStatus.OK Then
                            grab_point = False
                        Else
                            grab_point = True
                        End If

                    End If
                End If
            End If


            If grab_point = False Then
                ' The picked point becomes the leader end; its Z is forced to 0.
                Dim pt2 As Teigha.Geometry.Point3d = result.Value

                vertarray2(0) = pt2.X
                vertarray2(1) = pt2.Y
                vertarray2(2) = 0

                ' Leader vertex list: the label start point and then the picked point, three
                ' values each.
                starray(0) = vertarray(0)
                starray(1) = vertarray(1)
                starray(2) = 0
                starray(3) = vertarray2(0)
                starray(4) = vertarray2(1)
                starray(5) = 0
                PTINFO = vertarray2

                ' For arcs, returnbrg is replaced by the multi-line arc label before any text is
                ' made.
                If segmentarclength > 0 Then
                    returnbrg = form_arc_text()
                End If

                Dim entid As AcadEntity = Nothing
                Dim leads As AcadLeader = App.ActiveDocument.ModelSpace.AddLeader(starray, entid, AcLeaderType.acLineWithArrow)

                With leads
                    .Layer = brd_dictionary("Brg_layer")
                    ' The leader follows the label scale; its arrowhead size is given in unscaled
                    ' units.
                    .ScaleFactor = currentscalefactor
                    .ArrowheadSize = 2
                End With

                Dim x As Double
                Dim y As Double

                x = vertarray2(0) - starray(0)
                y = vertarray2(1) - starray(1)
                ' CALCANGLE now holds the leader direction, overwriting the segment direction; the
                ' bearing text is already built, so only the text rotation follows the leader.
                CALCANGLE = calcptangle_in_radians(x, y)

                If segmentarclength = 0 Then

                    PTINFO = vertarray2

                    Dim r As Double
                    brgText = App.ActiveDocument.ModelSpace.AddText(returnbrg, vertarray2, Val(brd_dictionary("BRG_TextSize")) * currentscalefactor)
                    brgText.Layer = brd_dictionary("Brg_layer")
                    brgText.StyleName = brd_dictionary("BRG_TextStyle")

                    ' When the picked point has a smaller X than the start point, the texts are
                    ' turned half a turn and right-aligned, so they stay readable and still run
                    ' outward past the leader end. With a non-left alignment the text position
                    ' follows TextAlignmentPoint, so both points are set to the same place.
                    If vertarray2(0) < vertarray(0) Then

                        brgText.Rotation = CALCANGLE + Math.PI
                        brgText.Alignment = AcAlignment.acAlignmentBottomRight
                        brgText.InsertionPoint = PTINFO
                        brgText.TextAlignmentPoint = PTINFO

                        ' The distance goes 1.5 of its own height from the bearing's baseline, on
                        ' the side below the bearing as it reads; e.g. height 2 at scale 1 gives 3
                        ' units.
                        r = 1.5 * Val(brd_dictionary("Dist_TextSize")) * currentscalefactor
                        PTINFO = polar(vertarray2, CALCANGLE + (Math.PI / 2), r)

                    Else

                        brgText.Rotation = CALCANGLE
                        brgText.Alignment = AcAlignment.acAlignmentBottomLeft
                        brgText.TextAlignmentPoint = PTINFO
                        r = 1.5 * Val(brd_dictionary("Dist_TextSize")) * currentscalefactor
                        PTINFO = polar(vertarray2, CALCANGLE + (3 * (Math.PI / 2)), r)

                    End If

                    brgText = App.ActiveDocument.ModelSpace.AddText(return_label_distance, PTINFO, Val(brd_dictionary("Dist_TextSize")) * currentscalefactor)

                    If vertarray2(0) < vertarray(0) Then

                        brgText.Alignment = AcAlignment.acAlignmentBottomRight
                        brgText.InsertionPoint = PTINFO
                        brgText.TextAlignmentPoint = PTINFO
                        brgText.Rotation = CALCANGLE + Math.PI

                    Else

                        brgText.Alignment = AcAlignment.acAlignmentBottomLeft
                        brgText.InsertionPoint = PTINFO
                        brgText.TextAlignmentPoint = PTINFO
                        brgText.Rotation = CALCANGLE

                    End If

                    brgText.Layer = brd_dictionary("Dist_layer")
                    ' If the distance style cannot be applied, for example because the drawing
                    ' lacks it, the text falls back to "standard".
                    Try
                        brgText.StyleName = brd_dictionary("Dist_TextStyle")
                    Catch
                        brgText.StyleName = "standard"
                    End Try

                Else

                    Dim mtext2desc As AcadMText
                    ' An MText width of 0 means no wrapping, so the lines break only at the vbCrLf
                    ' joins from form_arc_text.
                    mtext2desc = App.ActiveDocument.ModelSpace.AddMText(vertarray2, 0, returnbrg)
                    mtext2desc.Height = Val(brd_dictionary("BRG_TextSize")) * currentscalefactor
                    mtext2desc.Layer = brd_dictionary("Brg_layer")
                    mtext2desc.StyleName = brd_dictionary("BRG_TextStyle")

                    ' Top-corner attachment makes the label lines hang below the leader end on the
                    ' matching side.
                    If vertarray2(0) < vertarray(0) Then
                        mtext2desc.Rotation = CALCANGLE + Math.PI
                        mtext2desc.AttachmentPoint = AcAttachmentPoint.acAttachmentPointTopRight
                        mtext2desc.InsertionPoint = vertarray2

                    Else

                        mtext2desc.Rotation = CALCANGLE
                        mtext2desc.AttachmentPoint = AcAttachmentPoint.acAttachmentPointTopLeft
                        mtext2desc.InsertionPoint = vertarray2

                    End If

                End If


            Else

                If segmentarclength > 0 Then
                    returnbrg = form_arc_text()
                    Dim mtextdesc As AcadMText
                    PTINFO = vertarray
                    ' Top-centre attachment at the point on the arc, so the lines sit below that
                    ' point in the text's own frame.
                    mtextdesc = App.ActiveDocument.ModelSpace.AddMText(PTINFO, 0, returnbrg)
                    mtextdesc.AttachmentPoint = AcAttachmentPoint.acAttachmentPointTopCenter
                    mtextdesc.Height = Val(brd_dictionary("BRG_TextSize")) * currentscalefactor
                    mtextdesc.InsertionPoint = PTINFO
                    mtextdesc.Layer = brd_dictionary("Brg_layer")

                    ' Between a quarter and three quarters of a turn the text would read upside
                    ' down, so half a turn is added; e.g. 2.5 rad becomes about 5.64 rad.
                    If CALCANGLE > 3.14159265358979 / 2 And CALCANGLE < 4.712388980384685 Then
                        CALCANGLE = CALCANGLE + 3.14159265358979
                    End If

                    mtextdesc.Rotation = CALCANGLE

                Else

                    ' XData layout read back by position in brd_line_altered: 1001 application
                    ' name, then 1000 strings holding the side flag "I" or "O", "no", the bearing
                    ' text handle and the distance text handle.
                    Dim xdtyp(4) As Short
                    Dim xdvalue(4) As Object

                    xdtyp(0) = 1001 ' Group code
                    xdvalue(0) = "str-brd-association" 'appname

                    If distanceinside = True Then
                        ' Each text centre sits (0.5 + separation_percentage) of its own height
                        ' from the midpoint; e.g. bearing height 2 at scale 1 gives 2.2 units on
                        ' one side, and the distance uses its own height on the other side.
                        vertarray2 = polar(vertarray, CALCANGLE + (3.14159265358979 / 2), Val(brd_dictionary("BRG_TextSize")) * (0.5 + separation_percentage) * currentscalefactor)
                        vertarray3 = polar(vertarray, CALCANGLE - (3.14159265358979 / 2), Val(brd_dictionary("Dist_TextSize")) * (0.5 + separation_percentage) * currentscalefactor)

                        xdtyp(1) = 1000 'Group code
                        xdvalue(1) = "I" 'Data
                    Else
                        vertarray2 = polar(vertarray, CALCANGLE - (3.14159265358979 / 2), Val(brd_dictionary("BRG_TextSize")) * (0.5 + separation_percentage) * currentscalefactor)
                        vertarray3 = polar(vertarray, CALCANGLE + (3.14159265358979 / 2), Val(brd_dictionary("Dist_TextSize")) * (0.5 + separation_percentage) * currentscalefactor)

                        xdtyp(1) = 1000 'Group code
                        xdvalue(1) = "O" 'Data
                    End If

                    PTINFO = vertarray2

                    Dim myText As AcadText
                    myText = App.ActiveDocument.ModelSpace.AddText(returnbrg, PTINFO, Val(brd_dictionary("BRG_TextSize")) * currentscalefactor)
                    myText.Alignment = AcAlignment.acAlignmentMiddle
                    myText.InsertionPoint = PTINFO

                    ' The flip comes after both offset points are computed, so the sides follow
                    ' the true line direction and only the rotation changes.
                    If CALCANGLE > 3.14159265358979 / 2 And CALCANGLE < 4.712388980384685 Then
                        CALCANGLE = CALCANGLE + 3.14159265358979
                    End If

                    alignpoint = polar(vertarray2, CALCANGLE, 1)
                    myText.TextAlignmentPoint = PTINFO
                    myText.Rotation = CALCANGLE
                    myText.Layer = brd_dictionary("Brg_layer")
                    myText.StyleName = brd_dictionary("BRG_TextStyle")

                    PTINFO = vertarray3

                    xdtyp(2) = 1000 'Group code
                    xdvalue(2) = "no"
                    xdtyp(3) = 1000 'Group code
                    ' The handle is read after AddText, since the text must exist to have one.
                    xdvalue(3) = myText.Handle


                    Dim myText2 As AcadText
                    myText2 = App.ActiveDocument.ModelSpace.AddText(return_label_distance, PTINFO, Val(brd_dictionary("Dist_TextSize")) * currentscalefactor)
                    myText2.Alignment = AcAlignment.acAlignmentMiddle
                    myText2.InsertionPoint = PTINFO

                    alignpoint = polar(vertarray3, CALCANGLE, 1)
                    myText2.TextAlignmentPoint = PTINFO

                    myText2.Rotation = CALCANGLE

                    myText2.Layer = brd_dictionary("Dist_layer")

                    myText2.StyleName = brd_dictionary("Dist_TextStyle")

                    xdtyp(4) = 1000 'Group code
                    xdvalue(4) = myText2.Handle

                    'Attach XData With the Line
                    If Acad_Object IsNot Nothing Then
                        Acad_Object.SetXData(xdtyp, xdvalue)

                        ' The change handler is added only for plain lines, since brd_line_altered
                        ' treats its sender as a Line; point-mode labels have no entity and get
                        ' neither XData nor handler.
                        If UCase(Acad_Object.ObjectName) = "ACDBLINE" Then
                            add_brd_handler(Acad_Object)
                        End If

                    End If

                End If

            End If


        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Builds the multi-line arc label. For positions 1 to 5 in turn it scans every entry and adds
    ''' those whose displayorder matches and that are shown, joining lines with vbCrLf; two entries
    ''' with the same position both appear. Radius and arc length print to three decimals and the
    ''' angle through radians_to_DMS, while chord length and azimuth reuse return_label_distance and
    ''' returnbrg. With the defaults and the half-circle example, the first lines are "R:5.000" and
    ''' "AL:15.708".
    ''' </summary>
    Public Function form_arc_text() As String

        Dim key As String
        Dim s As String = ""
        Dim cc As Short

        cc = 1
        Do
            For Each key In arc_labels.Keys
                arclabelvalue = arc_labels(key)

                If arclabelvalue.displayorder = cc Then
                    If arclabelvalue.showornot = True Then
                        ' Under Option Compare Text, Select Case matches keys regardless of case,
                        ' so a "Radius" entry read from the file also prints.
                        Select Case key
                            Case "radius"
                                If s.Length > 0 Then
                                    s = s & vbCrLf & arclabelvalue.Prepend & Format(segmentarcradius, "0.000")
                                Else
                                    s = arclabelvalue.Prepend & Format(segmentarcradius, "0.000")
                                End If
                            Case "ArcLength"
                                If s.Length > 0 Then
                                    s = s & vbCrLf & arclabelvalue.Prepend & Format(segmentarclength, "0.000")
                                Else
                                    s = arclabelvalue.Prepend & Format(segmentarclength, "0.000")
                                End If
                            Case "ArcAngle"
                                If s.Length > 0 Then
                                    ' DEFL is the included angle in radians. DECI_to_DMS would
                                    ' turn it as a direction (90 - angle), so radians_to_DMS
                                    ' prints it; the brackets pass a copy, as it is ByRef.
                                    s = s & vbCrLf & arclabelvalue.Prepend & radians_to_DMS((DEFL), 1)
                                Else
                                    s = arclabelvalue.Prepend & radians_to_DMS((DEFL), 1)
                                End If
                            Case "ChordLength"
                                If s.Length > 0 Then
                                    s = s & vbCrLf & arclabelvalue.Prepend & return_label_distance
                                Else
                                    s = arclabelvalue.Prepend & return_label_distance
                                End If
                            Case "ChordAzimuth"
                                If s.Length > 0 Then
                                    s = s & vbCrLf & arclabelvalue.Prepend & returnbrg
                                Else
                                    s = arclabelvalue.Prepend & returnbrg
                                End If
                        End Select
                    End If
                End If

            Next

            cc += 1
        Loop While cc < 6

        Return s

    End Function


#Region "general functions for brd"
    ''' <summary>
    ''' Makes sure text styles named DISTANCES and BEARINGS exist, keeping them in DISTANCESTYLE and
    ''' BEARINGSTYLE. Each search jumps out at the first match; a style is added only when its field
    ''' is still Nothing afterwards.
    ''' </summary>
    Public Sub CHECKTEXTSTYLES()
        Dim TXTSTYLE As AcadTextStyle
        Dim TXTSTYLES As AcadTextStyles
        TXTSTYLES = App.ActiveDocument.TextStyles
        For Each TXTSTYLE In TXTSTYLES
            If TXTSTYLE.Name = "DISTANCES" Then
                DISTANCESTYLE = TXTSTYLE
                GoTo _skip1
            End If
        Next

_skip1:

        If DISTANCESTYLE Is Nothing Then
            DISTANCESTYLE = TXTSTYLES.Add("DISTANCES")
            ' 17 degrees converted to radians, about 0.2967.
            DISTANCESTYLE.ObliqueAngle = 17 * 3.14159265358979 / 180

        End If

        For Each TXTSTYLE In TXTSTYLES
            If TXTSTYLE.Name = "BEARINGS" Then
                BEARINGSTYLE = TXTSTYLE
                GoTo _skip2
            End If
        Next

_skip2:

        If BEARINGSTYLE Is Nothing Then
            BEARINGSTYLE = TXTSTYLES.Add("BEARINGS")
        End If

    End Sub

    ''' <summary>
    ''' Planar distance; e.g. (0,0) to (3,4) gives 5.
    ''' </summary>
    Public Function Calculate2DDistance(ByVal pt01 As Double(), ByVal pt02 As Double()) As Double
        Dim x As Double
        Dim y As Double
        Dim totdist As Double


        x = pt01(0) - pt02(0)
        y = pt01(1) - pt02(1)

        totdist = Math.Sqrt((x ^ 2) + (y ^ 2))

        Return totdist

    End Function

    ''' <summary>
    ''' Same as Calculate2DDistance with the Z difference included; e.g. (0,0,0) to (1,2,2) gives 3.
    ''' </summary>
    Public Function Calculate3DDistance(ByVal pt01 As Double(), ByVal pt02 As Double()) As Double
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim totdist As Double

        x = pt01(0) - pt02(0)
        y = pt01(1) - pt02(1)
        z = pt01(2) - pt02(2)

        totdist = Math.Sqrt((x ^ 2) + (y ^ 2) + (z ^ 2))

        Return totdist

    End Function

#End Region

    ''' <summary>
    ''' Reads accuracy.txt: leading lines whose first field is numeric and that have three fields
    ''' form the accuracies table, and the lines after it are settings and arc label entries. A
    ''' missing file brings a message and the default table. Afterwards check_brd_dictionaries fills
    ''' any missing setting and rewrites the file, and the two label layers are created or replaced
    ''' by "0".
    ''' </summary>
    Private Sub getaccuracies()

        Dim intCounter As Short
        Dim instr As String
        Dim instrvalue As Object

        ' The data folder is located first when it is not known yet.
        If StringerDatalocation = "" Then
            getbasefolder()
        End If

        Dim vfile As String
        Try
            vfile = StringerDatalocation & "accuracy.txt"
            If FILEEXISTS(vfile) = True Then

                ' File number 1 is used throughout and is closed in the Finally block whatever
                ' happens.
                FileOpen(1, (StringerDatalocation & "accuracy.txt"), Microsoft.VisualBasic.OpenMode.Input)
                intCounter = -1

                Do Until EOF(1)

                    instr = LineInput(1)

                    instrvalue = Split(instr, ",", , CompareMethod.Text)

                    If IsArray(instrvalue) Then
                        ' A numeric line without exactly three fields is skipped; the first line
                        ' whose first field is not numeric ends the table.
                        If IsNumeric(instrvalue(0)) Then
                            If UBound(instrvalue) = 2 Then
                                intCounter += 1
                                ' For example, the line "30,0.005,10" becomes one row holding 30,
                                ' 0.005 and 10.
                                ReDim Preserve accuracies(2, intCounter)
                                accuracies(0, intCounter) = Val(instrvalue(0))
                                accuracies(1, intCounter) = Val(instrvalue(1))
                                accuracies(2, intCounter) = Val(instrvalue(2))
                            End If
                        Else
                            Exit Do
                        End If
                    End If

                Loop
                ' instr still holds the line that ended the table, so that line is the first one
                ' parsed below.
                If Not EOF(1) Then
                    brgdistlayer = instrvalue(1)

                    brd_dictionary = New Dictionary(Of String, String)
                    arc_labels = New Dictionary(Of String, arcbearings)

                    Do

                        instrvalue = Split(instr, ",", , CompareMethod.Text)

                        ' "layer", "TextSize" and "TextStyle" each set both the bearing and the
                        ' distance entry; the other names are stored under the spelling found in
                        ' the file.
                        Select Case instrvalue(0)
                            Case "layer"
                                brd_dictionary.Add("Brg_layer", instrvalue(1))
                                brd_dictionary.Add("Dist_layer", instrvalue(1))
                            Case "Brg_layer", "Dist_layer", "Brg_prepend", "Brg_Append", "Dist_prepend", "Dist_Append", "BRG_TextSize", "BRG_TextStyle", "Dist_TextSize", "Dist_TextStyle", "Dist_rounding", "Dist_inside", "File_rounding"
                                brd_dictionary.Add(instrvalue(0), instrvalue(1))

                            ' Arc entries need exactly four fields: name, show flag (0 hides),
                            ' prepend and display order.
                            Case "Radius", "ArcLength", "ArcAngle", "ChordLength", "ChordAzimuth"
                                If IsArray(instrvalue) Then
                                    If UBound(instrvalue) = 3 Then
                                        arclabelvalue.displayorder = Val(instrvalue(3))
                                        If Val(instrvalue(1)) = 0 Then
                                            arclabelvalue.showornot = False
                                        Else
                                            arclabelvalue.showornot = True
                                        End If

                                        arclabelvalue.Prepend = instrvalue(2)

                                        arc_labels.Add(instrvalue(0), arclabelvalue)

                                    End If
                                End If
                            Case "TextSize"
                                brd_dictionary.Add("BRG_TextSize", instrvalue(1))
                                brd_dictionary.Add("Dist_TextSize", instrvalue(1))
                            Case "TextStyle"
                                brd_dictionary.Add("BRG_TextStyle", instrvalue(1))
                                brd_dictionary.Add("Dist_TextStyle", instrvalue(1))

                        End Select

                        ' EOF is tested after the current line is parsed, so the last line of the
                        ' file is still handled.
                        If EOF(1) Then Exit Do
                        instr = LineInput(1)

                    Loop

                End If
            Else    'end if file exists

                MsgBox("The file accuracy.txt is missing from the settings folder " & StringerDatalocation)
                set_basic_accuracies()
            End If

        Finally

            FileClose(1)

        End Try

        ' The dictionaries are still Nothing when the file was missing or no settings section was
        ' read.
        If brd_dictionary Is Nothing Then brd_dictionary = New Dictionary(Of String, String)
        If arc_labels Is Nothing Then arc_labels = New Dictionary(Of String, arcbearings)

        check_brd_dictionaries()
        ' When os3d.CreateLayer returns False the label goes on layer "0" instead.
        If os3d.CreateLayer(brd_dictionary("Brg_layer"), 7) = False Then brd_dictionary("Brg_layer") = "0"
        If os3d.CreateLayer(brd_dictionary("Dist_layer"), 7) = False Then brd_dictionary("Dist_layer") = "0"

    End Sub

    ''' <summary>
    ''' Rewrites accuracy.txt in the order getaccuracies reads it: accuracy rows, then key,value
    ''' settings, then arc entries as name,flag,prepend,order. Opening for Output empties the file
    ''' before anything is written.
    ''' </summary>
    Public Sub save_accuracy_data()

        Dim cnt As Short
        Dim instr As String
        Dim instrvalue As Object
        Dim key As Object
        Dim brdkey As String

        FileOpen(1, (StringerDatalocation & "accuracy.txt"), Microsoft.VisualBasic.OpenMode.Output)

        Try

            ' A missing table, or one whose first dimension has a single field, is replaced by the
            ' defaults so that every row written has three fields.
            If accuracies Is Nothing Then
                set_basic_accuracies()
            End If

            If UBound(accuracies, 1) = 0 Then
                set_basic_accuracies()
            End If

            For cnt = 0 To UBound(accuracies, 2)
                ' Invariant culture keeps "." as the decimal separator, which Val reads back
                ' whatever the regional settings; e.g. 0.005 is written as "0.005", not "0,005".
                instr = accuracies(0, cnt).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & accuracies(1, cnt).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & accuracies(2, cnt).ToString(System.Globalization.CultureInfo.InvariantCulture)
                PrintLine(1, instr)
            Next

            For Each key In brd_dictionary.Keys
                brdkey = key
                instrvalue = brd_dictionary(brdkey)
                instr = brdkey & "," & instrvalue
                PrintLine(1, instr)
            Next key

            For Each brdkey In arc_labels.Keys
                arclabelvalue = arc_labels(brdkey)
                instr = brdkey & ","
                ' The flag is written as 1 or 0 because getaccuracies maps 0 to hidden and
                ' anything else to shown.
                If arclabelvalue.showornot = True Then
                    instr &= "1,"
                Else
                    instr &= "0,"
                End If

                instr &= arclabelvalue.Prepend & "," & arclabelvalue.displayorder
                PrintLine(1, instr)

            Next brdkey

        Finally
            FileClose(1)
        End Try

    End Sub

    ''' <summary>
    ''' Default table of five rows with minimum lengths 0, 30, 200, 500 and 5000. rounded_distance
    ''' uses the last row whose minimum does not exceed the length; e.g. 250 selects the 200 row,
    ''' giving a step of 0.005 and 10 for brgaccuracy.
    ''' </summary>
    Public Sub set_basic_accuracies()
        ReDim accuracies(2, 4)
        accuracies(0, 0) = 0
        accuracies(1, 0) = 0.001
        accuracies(2, 0) = 20
        accuracies(0, 1) = 30
        accuracies(1, 1) = 0.005
        accuracies(2, 1) = 10
        accuracies(0, 2) = 200
        accuracies(1, 2) = 0.005
        accuracies(2, 2) = 10
        accuracies(0, 3) = 500
        accuracies(1, 3) = 0.01
        accuracies(2, 3) = 10
        accuracies(0, 4) = 5000
        accuracies(1, 4) = 0.1
        accuracies(2, 4) = 10

    End Sub

    ''' <summary>
    ''' Swaps the strings of two single-line texts picked in turn; position, style and rotation stay
    ''' with each entity. A failed prompt ends quietly and a non-text pick ends with a message.
    ''' </summary>
    Public Sub stringer_swap_text()
        Dim pt1 As Object
        Dim acadent1 As BricscadDb.AcadEntity = Nothing

        Dim acadtxt1 As BricscadDb.AcadText
        Dim acadtxt2 As BricscadDb.AcadText
        Dim strtext As String

        Try
            App.ActiveDocument.Utility.GetEntity(acadent1, pt1, "Select the First TEXT")
        Catch

            Exit Sub
        End Try

        If acadent1.ObjectName <> "AcDbText" Then
            MsgBox("Not TEXT.")
            Exit Sub
        End If

        acadtxt1 = acadent1

        Try
            App.ActiveDocument.Utility.GetEntity(acadent1, pt1, "Select the Second TEXT")
        Catch

            Exit Sub
        End Try

        If acadent1.ObjectName <> "AcDbText" Then
            MsgBox("Not TEXT.")
            Exit Sub
        End If

        acadtxt2 = acadent1

        strtext = acadtxt1.TextString
        acadtxt1.TextString = acadtxt2.TextString
        acadtxt2.TextString = strtext

    End Sub

    ''' <summary>
    ''' Reverses the bearing in a picked text or MText. It finds the last degree sign, then looks at
    ''' the first non-digit before its digits: N or S means a quadrant bearing whose letters are
    ''' swapped, anything else means a whole-circle value that gains or loses 180.
    ''' </summary>
    Public Sub stringer_brg_add180()

        Dim pt1 As Object
        Dim acadent1 As BricscadDb.AcadEntity = Nothing

        Try
            App.ActiveDocument.Utility.GetEntity(acadent1, pt1, "Select the TEXT to Change")
        Catch

            Exit Sub
        End Try

        Select Case (acadent1.ObjectName)
            Case "AcDbText", "AcDbMText"

            Case Else
                MsgBox("Not TEXT.")
                Exit Sub
        End Select

        Dim cc As Integer
        Dim ss As String
        Dim xx As Integer
        Dim yy As Integer
        Dim newstring As String
        Dim vv As String

        ss = CObj(acadent1).TextString

        For cc = ss.Length To 1 Step -1
            ' The scan runs from the end, so the last degree sign (code 176) in the string is the
            ' one used; one in first place leaves the text unchanged.
            If Asc(Mid(ss, cc, 1)) = 176 Then
                xx = cc
                If cc = 1 Then Exit Sub
                ' yy walks back over the degree digits to the first non-digit character.
                For yy = cc - 1 To 1 Step -1
                    If Not IsNumeric(Mid(ss, yy, 1)) Then
                        Select Case Mid(ss, yy, 1)
                            ' N and S swap, then the first E or W from that point on swaps too,
                            ' and the text is written; e.g. "N45°30'E" becomes "S45°30'W". The
                            ' comparisons ignore case, and without an E or W the code falls
                            ' through to the 180 change.
                            Case "N", "S"
                                Dim npos As String
                                If Mid(ss, yy, 1) = "N" Then
                                    npos = "S"
                                Else
                                    npos = "N"
                                End If
                                If yy > 1 Then

                                    ss = Left(ss, yy - 1) & npos & Mid(ss, yy + 1)
                                Else
                                    ss = npos & Mid(ss, 2)
                                End If

                                Dim hh As Long
                                For hh = yy To ss.Length
                                    If Mid(ss, hh, 1) = "E" Then
                                        If hh < ss.Length Then
                                            ss = Left(ss, hh - 1) & "W" & Mid(ss, hh + 1)
                                        Else
                                            ss = Left(ss, hh - 1) & "W"
                                        End If
                                        CObj(acadent1).TextString = ss
                                        Exit Sub
                                    End If
                                    If Mid(ss, hh, 1) = "W" Then
                                        If hh < ss.Length Then
                                            ss = Left(ss, hh - 1) & "E" & Mid(ss, hh + 1)
                                        Else
                                            ss = Left(ss, hh - 1) & "E"
                                        End If
                                        CObj(acadent1).TextString = ss
                                        Exit Sub
                                    End If

                                Next

                        End Select
                        Exit For
                    End If
                Next

                ' yy now points at the first degree digit; when every character before the degree
                ' sign was a digit, the loop left yy at 0, so it becomes 1.
                yy = yy + 1

                vv = Mid(ss, yy, xx - yy)
                ' Values over 180 lose 180 and the rest gain it; e.g. "AZ 270°15'" becomes "AZ
                ' 90°15'", "45°" becomes "225°" and exactly 180 becomes 360.
                If Val(vv) > 180 Then
                    newstring = Val(vv) - 180
                Else
                    newstring = Val(vv) + 180
                End If

                If yy <> 1 Then
                    ss = Mid(ss, 1, yy - 1) & newstring & Mid(ss, xx)
                Else
                    ss = newstring & Mid(ss, xx)
                End If

                CObj(acadent1).TextString = ss
                Exit For

            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds a default for each setting and arc label that is absent, replaces empty layer names
    ''' with "0", and then saves, so every load through getaccuracies rewrites the file in full.
    ''' ContainsKey uses the dictionary's own comparison, so keys must match the spellings used
    ''' here.
    ''' </summary>
    Public Sub check_brd_dictionaries()

        'dictionary is made up of brg_Layer (key) and value (Layer), etc

        If brd_dictionary.ContainsKey("Brg_layer") = False Then brd_dictionary.Add("Brg_layer", "0")

        If brd_dictionary.ContainsKey("Dist_layer") = False Then brd_dictionary.Add("Dist_layer", "0")

        If brd_dictionary.ContainsKey("Brg_prepend") = False Then brd_dictionary.Add("Brg_prepend", "")

        If brd_dictionary.ContainsKey("Brg_Append") = False Then brd_dictionary.Add("Brg_Append", "")

        If brd_dictionary.ContainsKey("Dist_prepend") = False Then brd_dictionary.Add("Dist_prepend", "")

        If brd_dictionary.ContainsKey("Dist_Append") = False Then brd_dictionary.Add("Dist_Append", "")

        If brd_dictionary.ContainsKey("BRG_TextSize") = False Then brd_dictionary.Add("BRG_TextSize", "2.0")

        If brd_dictionary.ContainsKey("BRG_TextStyle") = False Then brd_dictionary.Add("BRG_TextStyle", "standard")

        If brd_dictionary.ContainsKey("Dist_TextSize") = False Then brd_dictionary.Add("Dist_TextSize", "2.0")

        If brd_dictionary.ContainsKey("Dist_TextStyle") = False Then brd_dictionary.Add("Dist_TextStyle", "standard")

        If brd_dictionary.ContainsKey("Dist_rounding") = False Then brd_dictionary.Add("Dist_rounding", "0.00")

        If brd_dictionary.ContainsKey("Dist_inside") = False Then brd_dictionary.Add("Dist_inside", "1")

        If brd_dictionary.ContainsKey("File_rounding") = False Then brd_dictionary.Add("File_rounding", "0")

        ' An empty list gets all five defaults (R:, AL:, <:, CH:, AZ: at positions 1 to 5);
        ' otherwise only the absent entries are added with their default position.
        If arc_labels.Keys.Count = 0 Then
            arclabelvalue.displayorder = 1
            arclabelvalue.showornot = True
            arclabelvalue.Prepend = "R:"
            arc_labels.Add("radius", arclabelvalue)
            arclabelvalue.displayorder = 2
            arclabelvalue.showornot = True
            arclabelvalue.Prepend = "AL:"
            arc_labels.Add("ArcLength", arclabelvalue)
            arclabelvalue.displayorder = 3
            arclabelvalue.showornot = True
            arclabelvalue.Prepend = "<:"
            arc_labels.Add("ArcAngle", arclabelvalue)
            arclabelvalue.displayorder = 4
            arclabelvalue.showornot = True
            arclabelvalue.Prepend = "CH:"
            arc_labels.Add("ChordLength", arclabelvalue)
            arclabelvalue.displayorder = 5
            arclabelvalue.showornot = True
            arclabelvalue.Prepend = "AZ:"
            arc_labels.Add("ChordAzimuth", arclabelvalue)
        Else
            If arc_labels.ContainsKey("radius") = False Then
                arclabelvalue.displayorder = 1
                arclabelvalue.showornot = True
                arclabelvalue.Prepend = "R:"
                arc_labels.Add("radius", arclabelvalue)
            End If

            If arc_labels.ContainsKey("ArcLength") = False Then
                arclabelvalue.displayorder = 2
                arclabelvalue.showornot = True
                arclabelvalue.Prepend = "AL:"
                arc_labels.Add("ArcLength", arclabelvalue)
            End If

            If arc_labels.ContainsKey("ArcAngle") = False Then
                arclabelvalue.displayorder = 3
                arclabelvalue.showornot = True
                arclabelvalue.Prepend = "<:"
                arc_labels.Add("ArcAngle", arclabelvalue)
            End If

            If arc_labels.ContainsKey("ChordLength") = False Then
                arclabelvalue.displayorder = 4
                arclabelvalue.showornot = True
                arclabelvalue.Prepend = "CH:"
                arc_labels.Add("ChordLength", arclabelvalue)
            End If

            If arc_labels.ContainsKey("ChordAzimuth") = False Then
                arclabelvalue.displayorder = 5
                arclabelvalue.showornot = True
                arclabelvalue.Prepend = "AZ:"
                arc_labels.Add("ChordAzimuth", arclabelvalue)
            End If
        End If


        If brd_dictionary("Brg_layer") = "" Then

            brd_dictionary("Brg_layer") = "0"

        End If

        If brd_dictionary("Dist_layer") = "" Then

            brd_dictionary("Dist_layer") = "0"

        End If

        save_accuracy_data()
    End Sub

    ''' <summary>
    ''' Modified-event handler for auto-labelled lines. It reads the line's XData, finds the two
    ''' texts by handle and recentres them beside the new midpoint with the same spacing rule as
    ''' place_brd_text, using each text's current height so the scale is kept. It overwrites the
    ''' shared deltaeast, deltanorth and CALCANGLE.
    ''' </summary>
    Public Sub brd_line_altered(ByVal senderObj As Object, ByVal evtArgs As System.EventArgs)
        Dim basery(2) As Double
        Dim pt01 As Point3d
        Dim pt02 As Point3d

        Dim text1pt As Object
        Dim text2pt As Object
        Dim test1 As Object
        Dim text1 As BricscadDb.AcadText
        Dim text2 As BricscadDb.AcadText
        Dim ent1 As Teigha.DatabaseServices.Entity
        Dim line1 As Teigha.DatabaseServices.Line
        Dim resbuf As ResultBuffer
        Dim listy As List(Of String)
        Dim value As TypedValue
        Dim brdspacing As Double = 0.6
        Dim inside As Boolean


        ent1 = senderObj
        line1 = senderObj

        resbuf = ent1.GetXDataForApplication("str-brd-association")

        listy = New List(Of String)

        If IsNothing(resbuf) = False Then
            For Each value In resbuf
                listy.Add(value.Value)
            Next
        Else
            Exit Sub
        End If

        ' Lists replaced by mod_brd_remove_update have two items and stop here. Items are read by
        ' position: side flag at 1, bearing handle at 3 and distance handle at 4.
        If listy.Count < 4 Then Exit Sub

        pt01 = line1.StartPoint
        pt02 = line1.EndPoint

        Try
            ' If a handle no longer resolves, for example after a text was erased, the Catch
            ' leaves everything as it was.
            text2 = App.ActiveDocument.HandleToObject(listy(3))
            text1 = App.ActiveDocument.HandleToObject(listy(4))
            If listy(1) = "I" Then
                inside = True
            Else
                inside = False
            End If
        Catch
            Exit Sub
        End Try

        deltaeast = pt02.X - pt01.X
        deltanorth = pt02.Y - pt01.Y

        basery(0) = (pt01.X + pt02.X) / 2
        basery(1) = (pt01.Y + pt02.Y) / 2

        CALCANGLE = calcptangle_in_radians(deltaeast, deltanorth)

        If inside = True Then
            ' text1pt is the bearing position, offset by the bearing height, and text2pt the
            ' distance position; e.g. height 2.5 gives 2.5 × 1.1 = 2.75 from the line.
            text1pt = polar(basery, CALCANGLE + (3.14159265358979 / 2), text2.Height * (0.5 + brdspacing))
            text2pt = polar(basery, CALCANGLE - (3.14159265358979 / 2), text1.Height * (0.5 + brdspacing))
        Else
            text1pt = polar(basery, CALCANGLE - (3.14159265358979 / 2), text2.Height * (0.5 + brdspacing))
            text2pt = polar(basery, CALCANGLE + (3.14159265358979 / 2), text1.Height * (0.5 + brdspacing))
        End If

        text2.Alignment = AcAlignment.acAlignmentMiddle
        text2.InsertionPoint = text1pt

        ' Same upside-down flip as at placement, applied after both points are computed.
        If CALCANGLE > 3.14159265358979 / 2 And CALCANGLE < 4.712388980384685 Then
            CALCANGLE = CALCANGLE + 3.14159265358979
        End If

        test1 = polar(text1pt, CALCANGLE, 1)
        text2.TextAlignmentPoint = text1pt
        text2.Rotation = CALCANGLE

        text1.Alignment = AcAlignment.acAlignmentMiddle
        text1.InsertionPoint = text2pt

        test1 = polar(text2pt, CALCANGLE, 1)
        text1.TextAlignmentPoint = text2pt
        text1.Rotation = CALCANGLE


    End Sub


    ''' <summary>
    ''' Subscribes brd_line_altered to the entity's Modified event. The ActiveX handle is a
    ''' hexadecimal string, e.g. "2A3" becomes 675, which is turned into a database Handle and then
    ''' an ObjectId.
    ''' </summary>
    Public Sub add_brd_handler(ByRef acad_object_for_handler As BricscadDb.AcadEntity)
        Dim doc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = doc.Database


        Dim correcthandle As Long = Convert.ToInt64(acad_object_for_handler.Handle, 16)

        Dim correcthandle2 As New Handle(correcthandle)
        ' False asks only for an existing object, without creating one for the handle.
        Dim id_line As Teigha.DatabaseServices.ObjectId = db.GetObjectId(False, correcthandle2, 0)

        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction

            Dim ent1 As Teigha.DatabaseServices.Entity
            ent1 = tr.GetObject(id_line, Teigha.DatabaseServices.OpenMode.ForWrite)

            Dim handler As EventHandler
            handler = AddressOf brd_line_altered

            AddHandler ent1.Modified, handler

            tr.Commit()

        End Using

    End Sub


    ''' <summary>
    ''' Lines in the selection that carry this application's XData get it replaced by a two-item
    ''' "removed" list, which makes brd_line_altered stop at its length check; the event
    ''' subscription itself stays.
    ''' </summary>
    Public Sub mod_brd_remove_update()
        Dim filterType(0) As Short
        Dim filterValue(0) As Object

        filterType(0) = 0
        filterValue(0) = "LINE"

        Try
            ssPLines = App.ActiveDocument.SelectionSets.Item("SSET")
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch

        End Try

        ssPLines = App.ActiveDocument.SelectionSets.Add("SSET")
        App.ActiveDocument.Utility.Prompt(vbCrLf & "Select Line Work to Remove Auto Alignment : ")
        ssPLines.SelectOnScreen(filterType, filterValue)
        Dim strlistx As Object
        Dim strlisty As Object
        Dim xdrem(1) As Short
        Dim xdval(1) As Object

        xdrem(0) = 1001
        xdval(0) = "str-brd-association"
        xdrem(1) = 1000
        xdval(1) = "removed"

        For Each Acad_Object In ssPLines
            ' strlistx becomes an array only when the line has XData under this application name.
            Acad_Object.GetXData("str-brd-association", strlistx, strlisty)

            If IsArray(strlistx) Then
                Acad_Object.SetXData(xdrem, xdval)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns through its ByRef argument: 0 in model space or in paper space without an active
    ''' model-space viewport, otherwise 1 / CustomScale, e.g. 0.002 gives 500.
    ''' </summary>
    Public Sub PVPortScale(ByRef strVpScaleCust As Double)
        'grab scale from viewport if in pspace
        If App.ActiveDocument.ActiveSpace = AcActiveSpace.acModelSpace Then
            'say user not in pspace'
            strVpScaleCust = 0
        Else
            If App.ActiveDocument.MSpace = True Then
                Dim ovp As AcadPViewport
                ovp = App.ActiveDocument.ActivePViewport
                strVpScaleCust = 1 / ovp.CustomScale
            Else
                strVpScaleCust = 0

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the 2D distance as text. The integer part is kept, the fraction is rounded to a
    ''' multiple of dblPrecision thousandths, and text_format is applied last. Example: 12.3456 with
    ''' precision 5 gives 0.3456 × 1000 / 5 = 69.12, rounded to 69, so 0.345 and "12.345" with
    ''' "0.000". Precision 0 leaves the fraction to the format alone.
    ''' </summary>
    Public Function rounded_distance(ByRef vstartpt() As Double, ByRef VEndPoint() As Double, ByVal dblPrecision As Integer, ByVal text_format As String) As String
        Dim twoDfulldistance As Double
        Dim z10 As Long
        Dim distpart As Double
        Dim Fraction As Double

        twoDfulldistance = Math.Sqrt((vstartpt(0) - VEndPoint(0)) ^ 2 + (vstartpt(1) - VEndPoint(1)) ^ 2)
        ' With file roundings on, the walk also writes the module distaccuracy and brgaccuracy, so
        ' callers run this before convert_angle to get the bearing accuracy for this length.
        If usefileroundings = True Then
            For z10 = 0 To UBound(accuracies, 2)
                If accuracies(0, z10) > twoDfulldistance Then
                    Exit For
                End If
                distaccuracy = 1000 * accuracies(1, z10)
                dblPrecision = distaccuracy

                brgaccuracy = accuracies(2, z10)

            Next
        End If

        distpart = Fix(twoDfulldistance)
        Fraction = twoDfulldistance - distpart
        If dblPrecision <> 0 Then
            ' CInt rounds halves to the even neighbour, so a quotient of exactly 68.5 gives 68.
            Fraction = CDbl(CInt(Fraction * 1000 / dblPrecision)) * dblPrecision / 1000
        End If

        distpart += Fraction

        Return Format(distpart, text_format)

    End Function

    ''' <summary>
    ''' Asks for an entity to align with and returns its direction in line_alignment: the rotation
    ''' for blocks and texts, and the direction of the picked segment for lines and polylines, with
    ''' that segment's ends in pt1 and pt2. line_alignment is -999 when nothing is chosen or the
    ''' type name is not handled.
    ''' </summary>
    Public Sub get_poly_Segment(ByRef pt1() As Double, ByRef pt2() As Double, ByRef line_alignment As Double)

        pt1 = New Double(2) {}
        pt2 = New Double(2) {}

        Dim doc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim ed As Editor = doc.Editor
        Dim db As Teigha.DatabaseServices.Database = doc.Database
        Dim opts As PromptEntityOptions = New PromptEntityOptions(vbLf & "Select the Object to Align With: ")
        opts.SetRejectMessage(vbLf & "Can't align to that Entity!")
        opts.AllowNone = True
        opts.AllowObjectOnLockedLayer = False
        ' True limits each allowed class to that exact type.
        opts.AddAllowedClass(GetType(Polyline), True)
        opts.AddAllowedClass(GetType(Polyline2d), True)
        opts.AddAllowedClass(GetType(Polyline3d), True)
        opts.AddAllowedClass(GetType(Teigha.DatabaseServices.Line), True)
        opts.AddAllowedClass(GetType(MText), True)
        opts.AddAllowedClass(GetType(DBText), True)
        opts.AddAllowedClass(GetType(BlockReference), True)
        Dim res As PromptEntityResult = ed.GetEntity(opts)
        line_alignment = -999
        If res.Status = PromptStatus.OK Then
            Dim id As ObjectId = res.ObjectId

            Try
                Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction
                    Dim ent As Teigha.DatabaseServices.Entity = tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False)
                    Select Case ent.GetType().Name
                        Case "BlockReference"
                            Dim br As BlockReference = TryCast(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False), BlockReference)
                            If br IsNot Nothing Then
                                line_alignment = br.Rotation
                            End If

                        Case "DBText"
                            Dim bt As DBText = TryCast(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False), DBText)
                            If bt IsNot Nothing Then
                                line_alignment = bt.Rotation
                            End If

                        Case "MText"
                            Dim mtxt As MText = TryCast(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False), MText)
                            If mtxt IsNot Nothing Then
                                line_alignment = mtxt.Rotation
                            End If

                        Case "Line"
                            Dim lin As Teigha.DatabaseServices.Line = TryCast(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False), Teigha.DatabaseServices.Line)
                            If lin IsNot Nothing Then
                                Dim btr As BlockTableRecord = TryCast(tr.GetObject(db.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite, False), BlockTableRecord)
                                Dim ptA As Teigha.Geometry.Point3d = res.PickedPoint
                                Dim ptB As Teigha.Geometry.Point3d = lin.StartPoint
                                Dim Ptc As Teigha.Geometry.Point3d = lin.EndPoint
                                ' The end nearer the picked point becomes pt1, so the returned
                                ' direction points away from the pick; picking near the end point
                                ' of a line reverses its direction.
                                If autocad_distance(ptA, ptB) > autocad_distance(ptA, Ptc) Then
                                    pt2(0) = ptB.X
                                    pt2(1) = ptB.Y
                                    pt1(0) = Ptc.X
                                    pt1(1) = Ptc.Y
                                Else
                                    pt1(0) = ptB.X
                                    pt1(1) = ptB.Y
                                    pt2(0) = Ptc.X
                                    pt2(1) = Ptc.Y
                                End If

                                line_alignment = calcptangle_in_radians(pt2(0) - pt1(0), pt2(1) - pt1(1))

                            End If
                        Case "Polyline3d"
                            Dim lin As Polyline3d = TryCast(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False), Polyline3d)
                            If lin IsNot Nothing Then
                                Dim btr As BlockTableRecord = TryCast(tr.GetObject(db.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite, False), BlockTableRecord)
                                Dim vert1 As Teigha.Geometry.Point3d = lin.GetClosestPointTo(res.PickedPoint, False)
                                Dim vert2 As Double = lin.GetParameterAtPoint(vert1)
                                Dim firstpoint As Integer
                                ' The integer part of the curve parameter at the closest point is
                                ' taken as the segment's first vertex; e.g. 2.4 gives the segment
                                ' from vertex 2 to vertex 3.
                                firstpoint = CInt(Fix(vert2))
                                Dim ptA As Teigha.Geometry.Point3d = res.PickedPoint
                                Dim ptB As Teigha.Geometry.Point3d = lin.GetPointAtParameter(firstpoint)
                                Dim Ptc As Teigha.Geometry.Point3d = lin.GetPointAtParameter(firstpoint + 1)

                                If autocad_distance(ptA, ptB) > autocad_distance(ptA, Ptc) Then
                                    pt2(0) = ptB.X
                                    pt2(1) = ptB.Y
                                    pt1(0) = Ptc.X
                                    pt1(1) = Ptc.Y
                                Else
                                    pt1(0) = ptB.X
                                    pt1(1) = ptB.Y
                                    pt2(0) = Ptc.X
                                    pt2(1) = Ptc.Y
                                End If
                                line_alignment = calcptangle_in_radians(pt2(0) - pt1(0), pt2(1) - pt1(1))
                            End If

                        Case "Polyline2d"

                            Dim lin As Polyline2d = TryCast(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False), Polyline2d)
                            If lin IsNot Nothing Then
                                Dim btr As BlockTableRecord = TryCast(tr.GetObject(db.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite, False), BlockTableRecord)
                                Dim vert1 As Teigha.Geometry.Point3d = lin.GetClosestPointTo(res.PickedPoint, False)
                                Dim vert2 As Double = lin.GetParameterAtPoint(vert1)
                                Dim firstpoint As Integer
                                firstpoint = CInt(Fix(vert2))
                                Dim ptA As Teigha.Geometry.Point3d = res.PickedPoint
                                Dim ptB As Teigha.Geometry.Point3d = lin.GetPointAtParameter(firstpoint)
                                Dim Ptc As Teigha.Geometry.Point3d = lin.GetPointAtParameter(firstpoint + 1)

                                If autocad_distance(ptA, ptB) > autocad_distance(ptA, Ptc) Then
                                    pt2(0) = ptB.X
                                    pt2(1) = ptB.Y
                                    pt1(0) = Ptc.X
                                    pt1(1) = Ptc.Y
                                Else
                                    pt1(0) = ptB.X
                                    pt1(1) = ptB.Y
                                    pt2(0) = Ptc.X
                                    pt2(1) = Ptc.Y
                                End If

                                line_alignment = calcptangle_in_radians(pt2(0) - pt1(0), pt2(1) - pt1(1))

                            End If
                        Case "Polyline"

                            Dim lin As Polyline = TryCast(tr.GetObject(id, Teigha.DatabaseServices.OpenMode.ForRead, False), Polyline)
                            If lin IsNot Nothing Then
                                Dim btr As BlockTableRecord = TryCast(tr.GetObject(db.CurrentSpaceId, Teigha.DatabaseServices.OpenMode.ForWrite, False), BlockTableRecord)
                                Dim vert1 As Teigha.Geometry.Point3d = lin.GetClosestPointTo(res.PickedPoint, False)
                                Dim vert2 As Double = lin.GetParameterAtPoint(vert1)
                                Dim firstpoint As Integer
                                firstpoint = CInt(Fix(vert2))
                                Dim ptA As Teigha.Geometry.Point3d = res.PickedPoint
                                Dim ptB As Teigha.Geometry.Point3d = lin.GetPointAtParameter(firstpoint)
                                Dim Ptc As Teigha.Geometry.Point3d = lin.GetPointAtParameter(firstpoint + 1)

                                If autocad_distance(ptA, ptB) > autocad_distance(ptA, Ptc) Then
                                    pt2(0) = ptB.X
                                    pt2(1) = ptB.Y
                                    pt1(0) = Ptc.X
                                    pt1(1) = Ptc.Y
                                Else
                                    pt1(0) = ptB.X
                                    pt1(1) = ptB.Y
                                    pt2(0) = Ptc.X
                                    pt2(1) = Ptc.Y
                                End If

                                line_alignment = calcptangle_in_radians(pt2(0) - pt1(0), pt2(1) - pt1(1))

                            End If
                    End Select

                    tr.Commit()
                End Using
            Catch ex As Exception
                ' Errors are reported on the command line; line_alignment keeps -999 unless a case
                ' had already set it.
                ed.WriteMessage(vbLf & "Error: {0}" & vbLf & "Trace: {1}", ex.Message, ex.StackTrace)
            End Try
        End If

    End Sub


End Module

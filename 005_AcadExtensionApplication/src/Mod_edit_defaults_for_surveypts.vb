' Lets the user edit, through a dialog, how a survey point's style block shows its attributes,
' then applies those settings to every inserted point of that block. edit_points reads the
' attribute definitions of the picked point's style block into the dialog and writes the dialog's
' choices back onto those definitions. It also copies the layer and visibility choices into module
' state, which is then applied to each block reference. The elevation, easting and northing texts
' of each reference are also rewritten with the chosen number of decimals. Option Compare Text
' makes every string comparison here case-insensitive, including tag matches in Select Case.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Teigha.Colors
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.LayerManager
Imports vbBrx = Bricscad.Runtime.RXClass
Imports vbTG = Teigha.Runtime
Imports Bricscad.PlottingServices
Imports CliTg = Teigha.Runtime
Imports BricscadDb
Imports BricscadApp

Module Mod_edit_defaults_for_surveypts
    ''' <summary>
    ''' Definitions found by tag, in this order: 0 Description, 1 point number, 2 Elevation, 3
    ''' easting, 4 northing, 5 contourable, 6 num_decimals.
    ''' </summary>
    Private newatt(6) As BricscadDb.AcadAttribute
    Private symbolRefObj As BricscadDb.AcadBlockReference
    ''' <summary>
    ''' Visibility and layer chosen for slots 0 to 4 of newatt, later copied onto each matching
    ''' attribute of every reference.
    ''' </summary>
    Private attdata_array(4) As attdata
    Private NewPOINT As AcadPoint
    Private Newcircle As AcadCircle

    Private haspointnumber As Boolean = False
    Private hasnum_decimals As Boolean = False
    Private hascontourable As Boolean = False
    Private hasrawdescription As Boolean = False
    Private haselevation As Boolean = False
    Private hastrueelevation As Boolean = False
    Private replacementatt As AcadAttribute
    Private currentattribute As AcadAttribute
    Private olayer As AcadLayer
    Structure attdata
        Public invisible As Boolean
        Public layername As String
    End Structure
    Private xsymbolname As String
    Private varatt As Object
    Private j As Integer
    Private prependlayerstring As String
    ''' <summary>
    ''' Module-level, so when the block has no contourable definition, the value from an earlier run
    ''' (or "Y") is what the references receive.
    ''' </summary>
    Private iscontourable As String = "Y"
    Private newblock As AcadBlock

    ''' <summary>
    ''' Set only when the definition has a num_decimals tag; otherwise keeps its earlier value,
    ''' starting at 0.
    ''' </summary>
    Private numdecimals As Integer

    Sub edit_points()

        ' A point number of 0 means nothing usable was picked, so the command ends before any
        ' dialog is shown.
        aecpoint = SELECTPT()
        If aecpoint.Number = 0 Then
            Exit Sub
        End If

        Dim pointsform As New edit_defaults_for_surveypoint
        pointsform.ComboBox_layer_pn.Items.Clear()
        pointsform.ComboBox_layer_descr.Items.Clear()
        pointsform.ComboBox_layer_elev.Items.Clear()
        pointsform.ComboBox_layer_east.Items.Clear()
        pointsform.ComboBox_layer_north.Items.Clear()


        Dim alayers As AcadLayers = App.ActiveDocument.Layers
        Dim olayer As AcadLayer
        Dim c As Integer = -1

        For Each olayer In alayers
            Select Case UCase(olayer.Name)
                Case "DEFPOINTS"
                Case Else
                    ' InStr returns the position of "|" or 0, so names containing "|" take the
                    ' empty branch and are left out of the lists.
                    If InStr(1, olayer.Name, "|") Then
                    Else
                        pointsform.ComboBox_layer_pn.Items.Add(olayer.Name)
                        pointsform.ComboBox_layer_descr.Items.Add(olayer.Name)
                        pointsform.ComboBox_layer_elev.Items.Add(olayer.Name)
                        pointsform.ComboBox_layer_east.Items.Add(olayer.Name)
                        pointsform.ComboBox_layer_north.Items.Add(olayer.Name)
                    End If
            End Select
        Next

        ' Sorting is switched on after filling, which reorders the items already added.
        pointsform.ComboBox_layer_pn.Sorted = True
        pointsform.ComboBox_layer_descr.Sorted = True
        pointsform.ComboBox_layer_elev.Sorted = True
        pointsform.ComboBox_layer_east.Sorted = True
        pointsform.ComboBox_layer_north.Sorted = True


        pointsform.Label_blockname.Text = aecpoint.pointstyleblock
        ' Easting and northing controls stay disabled unless the style block defines those tags;
        ' their Enabled state is checked again after the dialog to decide whether to write them.
        pointsform.CheckBox_east.Enabled = False
        pointsform.ComboBox_layer_east.Enabled = False
        pointsform.CheckBox_north.Enabled = False
        pointsform.ComboBox_layer_north.Enabled = False
        pointsform.Label_east.Enabled = False
        pointsform.Label_north.Enabled = False

        '///////////////// ADV 22 WORKAROUND ///////////////////////
        Try
            ' The loop variable is the module field newblock, so the Exit For below leaves it
            ' pointing at the matched definition, which the write-back loop and the selection
            ' after the dialog rely on.
            For Each newblock In App.ActiveDocument.Blocks
                If newblock.Name = aecpoint.pointstyleblock Then

                    For Each varatt In newblock
                        If varatt.objectname = "AcDbAttributeDefinition" Then
                            currentattribute = varatt
                            Select Case currentattribute.TagString
                                Case "Description"
                                    newatt(0) = currentattribute
                                    pointsform.CheckBox_descr.Checked = Not newatt(0).Invisible
                                    pointsform.ComboBox_layer_descr.Text = newatt(0).Layer.ToString
                                Case "POINT_number"
                                    newatt(1) = currentattribute
                                    pointsform.CheckBox_pn.Checked = Not newatt(1).Invisible
                                    pointsform.ComboBox_layer_pn.Text = newatt(1).Layer.ToString
                                Case "Elevation"
                                    newatt(2) = currentattribute
                                    pointsform.CheckBox_elev.Checked = Not newatt(2).Invisible
                                    pointsform.ComboBox_layer_elev.Text = newatt(2).Layer.ToString
                                Case "easting"
                                    newatt(3) = currentattribute
                                    pointsform.CheckBox_east.Enabled = True
                                    pointsform.ComboBox_layer_east.Enabled = True
                                    pointsform.Label_east.Enabled = True
                                    pointsform.CheckBox_east.Checked = Not newatt(3).Invisible
                                    pointsform.ComboBox_layer_east.Text = newatt(3).Layer.ToString
                                Case "northing"
                                    newatt(4) = currentattribute
                                    pointsform.CheckBox_north.Enabled = True
                                    pointsform.ComboBox_layer_north.Enabled = True
                                    pointsform.Label_north.Enabled = True
                                    pointsform.CheckBox_north.Checked = Not newatt(4).Invisible
                                    pointsform.ComboBox_layer_north.Text = newatt(4).Layer.ToString
                                Case "contourable"
                                    newatt(5) = currentattribute
                                    ' Only the exact text "Y" (any case, under Option Compare
                                    ' Text) ticks the box; anything else, including empty, leaves
                                    ' it unticked.
                                    If newatt(5).TextString = "Y" Then
                                        pointsform.CheckBox_contourable.Checked = True
                                    Else
                                        pointsform.CheckBox_contourable.Checked = False
                                    End If
                                Case "num_decimals"
                                    newatt(6) = currentattribute
                                    ' Val gives 0 for non-numeric text. A value outside the
                                    ' NumericUpDown range is clamped to that range.
                                    pointsform.NumericUpDown_prec.Value = Math.Min(pointsform.NumericUpDown_prec.Maximum, Math.Max(pointsform.NumericUpDown_prec.Minimum, CDec(Val(newatt(6).TextString))))
                            End Select

                        End If
                    Next

                    Exit For

                End If
            Next
        Catch


        End Try

        ' The dialog is modal, so the code below runs only after the user closes it.
        Dim result As DialogResult = Bricscad.ApplicationServices.Application.ShowModalDialog(pointsform)
        ' Cancel leaves the definitions and all references untouched.
        If result = DialogResult.Cancel Then
            Exit Sub
        End If

        ' Walks the same definition again and writes the dialog's choices onto the attribute
        ' definitions saved in newatt, while recording them in attdata_array for the references.
        For Each varatt In newblock
            If varatt.objectname = "AcDbAttributeDefinition" Then
                currentattribute = varatt

                Select Case currentattribute.TagString
                    Case "Description"
                        newatt(0).Invisible = Not (pointsform.CheckBox_descr.Checked)
                        newatt(0).Layer = pointsform.ComboBox_layer_descr.Text
                        attdata_array(0).invisible = newatt(0).Invisible
                        attdata_array(0).layername = newatt(0).Layer.ToString
                    Case "POINT_number"
                        newatt(1).Invisible = Not (pointsform.CheckBox_pn.Checked)
                        newatt(1).Layer = pointsform.ComboBox_layer_pn.Text
                        attdata_array(1).invisible = newatt(1).Invisible
                        attdata_array(1).layername = newatt(1).Layer.ToString
                    Case "Elevation"
                        newatt(2).Invisible = Not (pointsform.CheckBox_elev.Checked)
                        newatt(2).Layer = pointsform.ComboBox_layer_elev.Text
                        attdata_array(2).invisible = newatt(2).Invisible
                        attdata_array(2).layername = newatt(2).Layer.ToString
                    Case "easting"
                        If pointsform.CheckBox_east.Enabled = True Then
                            newatt(3).Invisible = Not (pointsform.CheckBox_east.Checked)
                            newatt(3).Layer = pointsform.ComboBox_layer_east.Text
                            attdata_array(3).invisible = newatt(3).Invisible
                            attdata_array(3).layername = newatt(3).Layer.ToString
                        End If
                    Case "northing"
                        If pointsform.CheckBox_north.Enabled = True Then
                            newatt(4).Invisible = Not (pointsform.CheckBox_north.Checked)
                            newatt(4).Layer = pointsform.ComboBox_layer_north.Text
                            attdata_array(4).invisible = newatt(4).Invisible
                            attdata_array(4).layername = newatt(4).Layer.ToString
                        End If
                    Case "contourable"
                        If pointsform.CheckBox_contourable.Checked = True Then
                            newatt(5).TextString = "Y"
                        Else
                            newatt(5).TextString = "N"
                        End If
                        iscontourable = newatt(5).TextString
                    Case "num_decimals"
                        ' The control's value already lies within its own range, so the conversion
                        ' to Integer cannot overflow.
                        numdecimals = Convert.ToInt32(pointsform.NumericUpDown_prec.Value)
                        newatt(6).TextString = pointsform.NumericUpDown_prec.Value

                End Select

            End If
        Next

        pointsform.Close()

        ' The selection is requested by block name, so only references of the edited style block
        ' are updated.
        app_select = getselection_of_surveypoints(True, newblock.Name)
        Dim precisionhere As String
        ' Maps the decimal count to a Format pattern, e.g. 2 gives "0.00" and Format(12.3456,
        ' "0.00") yields "12.35"; counts above 4 fall back to three decimals.
        Select Case numdecimals
            Case 0
                precisionhere = "0"
            Case 1
                precisionhere = "0.0"
            Case 2
                precisionhere = "0.00"
            Case 3
                precisionhere = "0.000"
            Case 4
                precisionhere = "0.0000"
            Case Else
                precisionhere = "0.000"
        End Select

        For Each symbolRefObj As AcadBlockReference In app_select
            ' GetAttributes returns this reference's attribute array, indexed from 0 to UBound.
            varatt = symbolRefObj.GetAttributes
            ' -999 marks "no elevation read yet", so an Elevation value is taken only while no
            ' True_Elevation has been seen.
            Dim pointelevation As Double = -999
            For j = 0 To UBound(varatt)
                ' Tag comparisons are case-insensitive, so "point_number" here matches the
                ' "POINT_number" definition. True_Elevation always overwrites pointelevation, so
                ' it wins over Elevation in either order.
                Dim tagstring = varatt(j).TagString
                If tagstring = "Description" Then
                    varatt(j).Invisible = attdata_array(0).invisible
                    varatt(j).Layer = attdata_array(0).layername
                ElseIf tagstring = "point_number" Then
                    varatt(j).Invisible = attdata_array(1).invisible
                    varatt(j).Layer = attdata_array(1).layername
                ElseIf tagstring = "Elevation" Then
                    varatt(j).Invisible = attdata_array(2).invisible
                    varatt(j).Layer = attdata_array(2).layername
                    If pointelevation <= -999 Then
                        pointelevation = Val(varatt(j).TextString)
                    End If

                ElseIf tagstring = "True_Elevation" Then
                    pointelevation = Val(varatt(j).TextString)

                ElseIf tagstring = "Contourable" Then
                    varatt(j).TextString = iscontourable
                End If
            Next

            ' A second pass is needed because the Elevation text can only be formatted once both
            ' Elevation and True_Elevation have been read in the first pass.
            For j = 0 To UBound(varatt)
                Select Case varatt(j).TagString
                    Case "num_decimals"
                        ' The integer count is stored as text, e.g. 3 becomes "3".
                        varatt(j).TextString = numdecimals
                    Case "Elevation"

                        ' For example, True_Elevation "101.2" with three decimals turns Elevation
                        ' into "101.200". An empty Elevation with no True_Elevation gives Val 0
                        ' and "0.000".
                        varatt(j).TextString = Format(pointelevation, precisionhere)

                    Case "easting"

                        ' The easting is taken from the insertion point's X coordinate, not from
                        ' the old text, e.g. X 5012.34567 with "0.00" gives "5012.35".
                        varatt(j).TextString = Format(symbolRefObj.InsertionPoint(0), precisionhere)
                        varatt(j).Invisible = attdata_array(3).invisible
                        varatt(j).Layer = attdata_array(3).layername

                    Case "northing"
                        ' The northing is likewise rebuilt from the insertion point's Y coordinate
                        ' with the same pattern.
                        varatt(j).TextString = Format((symbolRefObj.InsertionPoint(1)), precisionhere)
                        varatt(j).Invisible = attdata_array(4).invisible
                        varatt(j).Layer = attdata_array(4).layername

                End Select
            Next
        Next
    End Sub


End Module

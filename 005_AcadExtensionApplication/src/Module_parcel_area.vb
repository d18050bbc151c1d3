' Places parcel labels in model space as MText. set_parcel_numbers drops an incrementing lot
' number at each picked point, and get_parcel_area labels each picked polyline at its vertex mean
' with the lot number and area. Both commands first call set_form_defaults, which loads the saved
' settings from model-space XData into set_xdatainfo and shows them in a modeless form. Each pick
' rereads the form, so edits between picks apply to the next label. When the pick loop ends, the
' form values are written back to the XData and the form is closed.
Option Compare Text

Imports BricscadApp
Imports BricscadDb
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput


Module Module_parcel_area

    ''' <summary>
    ''' Drawing units per unit of requested text height; check_text_scalefactor sets it before each
    ''' label.
    ''' </summary>
    Dim Text_ScaleFactor As Double

    Dim basepnt As Object
    Dim acadpoly As AcadEntity
    Dim parcel_polyline As AcadPolyline
    Dim parcel_number, parcel_text_string, parcel_prepend, parcel_append, area_append, area_format, area_string As String
    Dim area_divide, text_height As Double
    Dim frm_Form_parcel_area As Form_parcel_area
    Dim AcadTextstyle_name As String
    ''' <summary>
    ''' Shared buffer that both centroid functions fill and return, so each result is this same
    ''' array.
    ''' </summary>
    Dim centroidpoint(2) As Double

    Dim get_xdata As Object = VariantType.Null, get_xdatainfo As Object = VariantType.Null
    ''' <summary>
    ''' Parallel XData arrays: set_xdata holds group codes (1001 for the application name, 1000 for
    ''' strings) and set_xdatainfo holds the values. Slots 1 to 8 hold lot prefix, next lot number,
    ''' lot suffix, area suffix, area format, layer, text style and text height; slots 9 and 10 are
    ''' blank.
    ''' </summary>
    Dim set_xdata(10) As Int16, set_xdatainfo(10)
    Private Sub set_form_defaults()

        frm_Form_parcel_area = New Form_parcel_area

        GET_AREA_XDATAVALUES()
        ' MEASUREMENT 0 marks an imperial drawing and selects the first area suffix as the
        ' default; any other value selects the fifth.
        Dim unitset As Integer = app.ActiveDocument.GetVariable("measurement")

        Bricscad.ApplicationServices.Application.ShowModelessDialog(frm_Form_parcel_area)

        With frm_Form_parcel_area
            If set_xdatainfo(1) <> "" Then
                .TextBox1.Text = set_xdatainfo(1)
            End If
            If set_xdatainfo(2) <> "" Then
                .TextBox_next_lot_number.Text = set_xdatainfo(2)
            Else
                .TextBox_next_lot_number.Text = "1"
            End If
            If set_xdatainfo(3) <> "" Then
                .TextBox2.Text = set_xdatainfo(3)
            End If
            If set_xdatainfo(4) <> "" Then
                .ComboBox2.Text = set_xdatainfo(4)
            Else

                If unitset = 0 Then
                    .ComboBox2.SelectedIndex = 0
                Else
                    .ComboBox2.SelectedIndex = 4
                End If
            End If
            If set_xdatainfo(5) <> "" Then
                .ComboBox3.Text = set_xdatainfo(5)
            Else
                .ComboBox3.SelectedIndex = 0
            End If
            If set_xdatainfo(8) <> "" Then
                .NumericUpDown1.Value = Val(set_xdatainfo(8))
            Else
                .NumericUpDown1.Value = 2.5
            End If

            ' A saved layer or text style is used only if it is still in the form's list;
            ' otherwise the current CLAYER or TEXTSTYLE is shown.
            If .ComboBox_LAYERS.Items.Contains(set_xdatainfo(6)) Then
                .ComboBox_LAYERS.Text = set_xdatainfo(6)
            Else
                .ComboBox_LAYERS.Text = app.ActiveDocument.GetVariable("clayer")
            End If

            AcadTextstyle_name = app.ActiveDocument.GetVariable("textstyle")
            If .ComboBox_textstyle.Items.Contains(set_xdatainfo(7)) Then
                .ComboBox_textstyle.Text = set_xdatainfo(7)
            Else
                .ComboBox_textstyle.Text = AcadTextstyle_name
            End If
        End With

    End Sub
    Public Sub set_parcel_numbers()


        ' Only lot numbers are placed here, so the area controls are disabled.
        set_form_defaults()
        frm_Form_parcel_area.Label4.Enabled = False
        frm_Form_parcel_area.ComboBox1.Enabled = False
        frm_Form_parcel_area.ComboBox2.Enabled = False
        frm_Form_parcel_area.ComboBox3.Enabled = False

        Dim new_text As AcadMText, intersectionpoint As Object
        Dim basepnt(2) As Double

        Do
            Try
                ' Escape or a failed pick throws, and that is the only exit from the loop that
                ' goes on to save the settings.
                intersectionpoint = app.ActiveDocument.Utility.GetPoint(, "Select Location for Parcel Number")
            Catch
                Exit Do
            End Try

            ' If the user has closed the form, the command ends at once without saving settings.
            If frm_Form_parcel_area.IsDisposed Then
                Exit Sub
            Else
                AcadTextstyle_name = frm_Form_parcel_area.ComboBox_textstyle.Text
                parcel_prepend = frm_Form_parcel_area.TextBox1.Text
                parcel_append = frm_Form_parcel_area.TextBox2.Text
                parcel_number = frm_Form_parcel_area.TextBox_next_lot_number.Text
                ' Example: prefix "Lot ", number "12" and an empty suffix give "Lot 12".
                parcel_text_string = parcel_prepend & parcel_number & parcel_append
                text_height = frm_Form_parcel_area.NumericUpDown1.Value

                check_text_scalefactor()
                Try
                    ' The MText box is 20 times the scale factor wide, and the height is the form
                    ' value times that factor. A failure to set the layer or style is ignored, so
                    ' the label keeps the defaults.
                    new_text = app.ActiveDocument.ModelSpace.AddMText(intersectionpoint, 20 * Text_ScaleFactor, parcel_text_string)
                    new_text.InsertionPoint = intersectionpoint
                    new_text.Height = Text_ScaleFactor * text_height

                    new_text.AttachmentPoint = AcAttachmentPoint.acAttachmentPointMiddleCenter
                    Try
                        new_text.Layer = frm_Form_parcel_area.ComboBox_LAYERS.Text
                        new_text.StyleName = AcadTextstyle_name

                    Catch

                    End Try
                Catch

                End Try

                ' Only numeric lot numbers advance: "12" becomes 13, while "12A" is left for the
                ' user to change.
                If IsNumeric(parcel_number) Then parcel_number = CLng(parcel_number) + 1
                frm_Form_parcel_area.TextBox_next_lot_number.Text = parcel_number

            End If

        Loop
        parcel_prepend = frm_Form_parcel_area.TextBox1.Text
        parcel_append = frm_Form_parcel_area.TextBox2.Text
        parcel_number = frm_Form_parcel_area.TextBox_next_lot_number.Text
        SET_AREA_XDATAVALUES(parcel_prepend, parcel_number, parcel_append, frm_Form_parcel_area.ComboBox2.Text, frm_Form_parcel_area.ComboBox3.Text, frm_Form_parcel_area.ComboBox_LAYERS.Text, frm_Form_parcel_area.ComboBox_textstyle.Text, frm_Form_parcel_area.NumericUpDown1.Value)
        frm_Form_parcel_area.Close()

    End Sub
    Public Sub get_parcel_area()

        set_form_defaults()

        acadpoly = Nothing
        Dim new_area_string As AcadMText
        Do
            Try
                ' A cancelled pick throws and ends the loop; a pick that returns no entity ends it
                ' too.
                app.ActiveDocument.Utility.GetEntity(acadpoly, basepnt, "Select Polyline : ")
            Catch
                Exit Do
            End Try
            If acadpoly Is Nothing Then Exit Do

            Select Case UCase(acadpoly.ObjectName)
                ' Lightweight and old-style 2D polylines are accepted; the object name is
                ' upper-cased before matching.
                Case "ACDBPOLYLINE", "ACDB2DPOLYLINE"

                    If frm_Form_parcel_area.IsDisposed Then
                        Exit Sub
                    Else
                        AcadTextstyle_name = frm_Form_parcel_area.ComboBox_textstyle.Text
                        parcel_prepend = frm_Form_parcel_area.TextBox1.Text
                        parcel_append = frm_Form_parcel_area.TextBox2.Text
                        parcel_number = frm_Form_parcel_area.TextBox_next_lot_number.Text
                        parcel_text_string = parcel_prepend & parcel_number & parcel_append
                        area_append = frm_Form_parcel_area.ComboBox2.Text
                        text_height = frm_Form_parcel_area.NumericUpDown1.Value


                        ' "[2]" in the suffix becomes the MText Unicode escape for a superscript
                        ' two, so "m[2]" displays as m².
                        area_append = Replace(area_append, "[2]", "\U+00B2")

                        ' The divisors are square metres per hectare and square feet per acre; any
                        ' other suffix keeps the area as is. Under Option Compare Text the match
                        ' ignores case. Example: area 25000 with "ha" and format "0.000" gives
                        ' "2.500ha".
                        Select Case area_append
                            Case "ha", "hectares"
                                area_divide = 10000
                            Case "acres", "ac"
                                area_divide = 43560
                            Case Else
                                area_divide = 1
                        End Select
                        area_string = Format(acadpoly.Area / area_divide, frm_Form_parcel_area.ComboBox3.Text) & area_append

                        ' Coordinates come in pairs for a lightweight polyline and in triples for
                        ' a 2D polyline, hence the two centroid routines.
                        If TypeOf acadpoly Is AcadLWPolyline Then
                            centroidpoint = getcentroidpoint(acadpoly)
                        Else
                            centroidpoint = get2dcentroidpoint(acadpoly)
                        End If

                        check_text_scalefactor()
                        Try
                            ' A lot number of "0" puts only the area in the label; any other value
                            ' adds the lot line above it.
                            If parcel_number = "0" Then
                                new_area_string = app.ActiveDocument.ModelSpace.AddMText(centroidpoint, 20 * Text_ScaleFactor, area_string)
                            Else
                                new_area_string = app.ActiveDocument.ModelSpace.AddMText(centroidpoint, 20 * Text_ScaleFactor, parcel_text_string & vbNewLine & area_string)
                            End If
                            new_area_string.Height = Text_ScaleFactor * text_height
                            new_area_string.AttachmentPoint = AcAttachmentPoint.acAttachmentPointMiddleCenter
                            new_area_string.InsertionPoint = centroidpoint
                            Try
                                new_area_string.Layer = frm_Form_parcel_area.ComboBox_LAYERS.Text
                                new_area_string.StyleName = AcadTextstyle_name
                            Catch

                            End Try

                        Catch

                        End Try

                        ' Unlike in set_parcel_numbers, zero and negative numbers do not advance,
                        ' so "0" keeps labelling areas only.
                        If IsNumeric(parcel_number) AndAlso Val(parcel_number) > 0 Then
                            parcel_number = CLng(parcel_number) + 1
                            frm_Form_parcel_area.TextBox_next_lot_number.Text = parcel_number
                        End If
                    End If

                Case Else
                    MsgBox("Not a Polyline")

            End Select


        Loop
        parcel_prepend = frm_Form_parcel_area.TextBox1.Text
        parcel_append = frm_Form_parcel_area.TextBox2.Text
        parcel_number = frm_Form_parcel_area.TextBox_next_lot_number.Text
        SET_AREA_XDATAVALUES(parcel_prepend, parcel_number, parcel_append, frm_Form_parcel_area.ComboBox2.Text, frm_Form_parcel_area.ComboBox3.Text, frm_Form_parcel_area.ComboBox_LAYERS.Text, frm_Form_parcel_area.ComboBox_textstyle.Text, frm_Form_parcel_area.NumericUpDown1.Value)
        frm_Form_parcel_area.Close()
    End Sub
    ''' <summary>
    ''' Returns the mean of the vertices rather than the area centroid. After the Step 2 loop,
    ''' counter equals the number of coordinates, so multiplying by 2 and dividing by counter
    ''' divides by the vertex count. Example: for a 10 by 10 square from (0,0), the X sum of 20
    ''' times 2 over 8 gives 5.
    ''' </summary>
    Function getcentroidpoint(ByRef currentpolyline As AcadLWPolyline) As Object
        Dim point_array() As Double = currentpolyline.Coordinates
        Dim counter As Long
        Dim pointx, pointy As Double
        Dim endpointindex As Long
        pointx = 0.0#
        pointy = 0.0#

        endpointindex = UBound(point_array)
        For counter = 0 To endpointindex Step 2
            pointx = pointx + point_array(counter)
            pointy = pointy + point_array(counter + 1)

        Next
        centroidpoint(0) = pointx * 2.0# / counter
        centroidpoint(1) = pointy * 2.0# / counter

        Return centroidpoint
    End Function
    ''' <summary>
    ''' Computes the same vertex mean for X,Y,Z triples: 4 vertices give 12 values, UBound 11 and
    ''' vertexcount 4. Z is ignored.
    ''' </summary>
    Private Function get2dcentroidpoint(ByVal currentpolyline As AcadPolyline) As Object
        Dim point_array() As Double = currentpolyline.Coordinates
        Dim vertexcount As Long = (UBound(point_array) + 1) \ 3
        Dim pointx As Double = 0.0#, pointy As Double = 0.0#
        For counter As Long = 0 To vertexcount - 1
            pointx = pointx + point_array(counter * 3)
            pointy = pointy + point_array(counter * 3 + 1)
        Next
        centroidpoint(0) = pointx / vertexcount
        centroidpoint(1) = pointy / vertexcount
        Return centroidpoint
    End Function
    ''' <summary>
    ''' CANNOSCALEVALUE is the annotation scale as a fraction, so 1:500 gives 0.002 and a factor of
    ''' 500. A non-positive value falls back to 0.2, and TEXTSIZE is then set to twice the factor.
    ''' </summary>
    Public Sub check_text_scalefactor()
        Dim annoscale As Double = app.ActiveDocument.GetVariable("cannoscalevalue")
        If annoscale > 0 Then
            Text_ScaleFactor = 1 / app.ActiveDocument.GetVariable("cannoscalevalue")
        Else
            Text_ScaleFactor = 0.2
        End If
        app.ActiveDocument.SetVariable("textsize", Text_ScaleFactor * 2.0#)
    End Sub
    Function SET_AREA_XDATAVALUES(ByVal LOT_PREPEND As String, ByVal NEXT_NUMBER As String, ByVal LOT_APPEND As String, ByVal AREA_APPEND As String, ByVal AREA_ROUNDING As String, ByVal layerset As String, ByVal Styleset As String, ByVal text_size As Double)
        set_xdata(0) = 1001
        set_xdatainfo(0) = "Stringer_Area_settings"
        set_xdata(1) = 1000
        set_xdatainfo(1) = LOT_PREPEND
        set_xdata(2) = 1000
        set_xdatainfo(2) = NEXT_NUMBER
        set_xdata(3) = 1000
        set_xdatainfo(3) = LOT_APPEND
        set_xdata(4) = 1000
        set_xdatainfo(4) = AREA_APPEND
        set_xdata(5) = 1000
        set_xdatainfo(5) = AREA_ROUNDING
        set_xdata(6) = 1000
        set_xdatainfo(6) = layerset
        set_xdata(7) = 1000
        set_xdatainfo(7) = Styleset
        set_xdata(8) = 1000
        ' The height is stored as text with two decimals, and set_form_defaults reads it back with
        ' Val.
        set_xdatainfo(8) = Format(text_size, "0.00")
        set_xdata(9) = 1000
        set_xdatainfo(9) = ""
        set_xdata(10) = 1000
        set_xdatainfo(10) = ""

        ' Settings are stored on the model-space block, so they are saved with the drawing.
        app.ActiveDocument.ModelSpace.SetXData(set_xdata, set_xdatainfo)

    End Function
    ''' <summary>
    ''' Loads saved settings into set_xdatainfo. Index 0 of the returned data is the application
    ''' name, so copying starts at 1. With no saved data, slots 1 to 10 are blanked, so the form
    ''' falls back to its defaults.
    ''' </summary>
    Public Sub GET_AREA_XDATAVALUES()
        Dim count1 As Int32

        app.ActiveDocument.ModelSpace.GetXData("Stringer_Area_settings", get_xdata, get_xdatainfo)
        set_xdata(0) = 1001
        set_xdatainfo(0) = "Stringer_Area_settings"
        If IsArray(get_xdatainfo) Then
            For count1 = 1 To UBound(get_xdatainfo)
                set_xdata(count1) = 1000
                set_xdatainfo(count1) = get_xdatainfo(count1)
            Next
        Else
            For count1 = 1 To 10
                set_xdata(count1) = 1000
                set_xdatainfo(count1) = ""
            Next
        End If


    End Sub
End Module

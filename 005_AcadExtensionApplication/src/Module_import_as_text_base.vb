' Draws survey points from points_array into the active drawing: each point becomes a CAD point
' with optional point-number, elevation and description labels, on layers named from its code.
' Codes found in correlation_of_codes give the layer name "code-description" and its colour, and
' checklayer_exists creates any missing layer. Points that join_by_code marks for stringing are
' grouped in strung_pts and joined as 2D or 3D polylines once every point is placed. Callers fill
' points_array, correlation_of_codes and the three text_values settings before calling place_text.
' Option Compare Text makes string comparisons here case-insensitive, so a justification of "r"
' counts as "R".
Option Compare Text
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Runtime
Imports Bricscad.EditorInput
Imports Bricscad
Imports BricscadDb
Imports BricscadApp
Imports Infralution.Licensing
Imports LANTERIXLicenseService

Module Module_import_as_text_base
    ''' <summary>
    ''' Keyed by three-character code; place_text looks entries up through Stringer.curcodeonly and
    ''' uses description as the layer suffix and colour as the ACI colour.
    ''' </summary>
    Public correlation_of_codes As Dictionary(Of String, correlation)
    ''' <summary>
    ''' Decimal places for elevation labels; place_text only matches values 0 to 3.
    ''' </summary>
    Public NUM_DECIMALS As Integer = 3
    Public code_text As text_values
    Public elevation_text As text_values
    Public ptnum_text As text_values
    ''' <summary>
    ''' Input to place_text, where each entry yields one CAD point and up to three labels.
    ''' </summary>
    Public points_array As List(Of coordinate_data)
    ''' <summary>
    ''' Rebuilt on each place_text call; the key is what checkifstring returns for a point's base
    ''' code, and the list holds that string's [x, y, z] vertices in input order.
    ''' </summary>
    Private strung_pts As Dictionary(Of String, List(Of Double()))
    Private list_of_strung_pts As List(Of Double())
    Public correlation_data As correlation
    Public point_block_to_search_for As String = "tag_r45"
    Public attribute_value_to_look_for As String = "cross"
    ''' <summary>
    ''' Serialises a text setting as "flag,justification,angle" with the angle rounded to a whole
    ''' number, e.g. (True, "R", 45.6) gives "TRUE,R,46".
    ''' </summary>
    Function CREATE_STORE_STRING(INCOMINGVALUE As text_values) As String
        Dim outstring As String = ""
        If CBool(INCOMINGVALUE.place_text) = True Then
            outstring = "TRUE,"
        Else
            outstring = "FALSE,"
        End If
        outstring = outstring & INCOMINGVALUE.justification & "," & Format(INCOMINGVALUE.text_angle, "0")
        Return outstring
    End Function
    ''' <summary>
    ''' Returns True when the layer already exists; otherwise it creates the layer in the colour
    ''' given and returns False, so an existing layer keeps its own colour.
    ''' </summary>
    Function checklayer_exists(ByVal layer_name As String, ByVal layercolour_input As Object) As Boolean
        Dim acautocadtextlayer As AcadLayer
        Dim layercolour As Long
        Dim acadrgb As AcadAcCmColor
        ' Numbers are used directly as ACI indexes; names are matched case-insensitively, and an
        ' unknown name falls back to 7.
        If IsNumeric(layercolour_input) Then
            layercolour = CLng(layercolour_input)
        Else
            Select Case layercolour_input
                Case "red"
                    layercolour = 1&
                Case "yellow"
                    layercolour = 2&
                Case "green"
                    layercolour = 3&
                Case "cyan"
                    layercolour = 4&
                Case "blue"
                    layercolour = 5&
                Case "magenta"
                    layercolour = 6&
                Case "white"
                    layercolour = 7&
                Case Else
                    layercolour = 7&
            End Select
        End If
        Try
            ' Layers.Item throws when the name is missing, so the Catch branch is the create path.
            acautocadtextlayer = App.ActiveDocument.Layers.Item(layer_name)
            ' use the layer for the light weight polyline
            checklayer_exists = True
        Catch
            acadrgb = New AcadAcCmColor()
            With acadrgb
                .ColorMethod = AcColorMethod.acColorMethodByACI
                .ColorIndex = CShort(Format(layercolour, ""))
            End With
            acautocadtextlayer = App.ActiveDocument.Layers.Add(layer_name)
            acautocadtextlayer.TrueColor = acadrgb
            checklayer_exists = False
        End Try
    End Function
    ''' <summary>
    ''' Offsets the origin by dbdistance along dbangle in radians, e.g. origin (10, 20), angle 0,
    ''' distance 2 gives (12, 20); the returned z is always 0.
    ''' </summary>
    Function import_text_polar(ByRef vorigin As Object, ByRef dbangle As Double, ByRef dbdistance As Double) As Object
        Dim newpoint(2) As Double
        newpoint(0) = vorigin(0) + Math.Cos(dbangle) * dbdistance
        newpoint(1) = vorigin(1) + Math.Sin(dbangle) * dbdistance
        Return newpoint
    End Function
    'gets current annotation scale from autocad returns as a factor with 1:100 = 100 and 1:50 = 50
    Function local_currentscale() As Double
        Dim local_currentautocadscale As Double
        Dim localcannoscale As AnnotationScale
        localcannoscale = Application.DocumentManager.MdiActiveDocument.Database.Cannoscale
        local_currentautocadscale = localcannoscale.Scale
        ' A scale of zero would divide by zero, so a fixed factor of 0.2 is returned instead.
        If local_currentautocadscale = 0 Then
            local_currentautocadscale = 1 / 5
        Else
            local_currentautocadscale = 1 / localcannoscale.Scale
        End If
        Return local_currentautocadscale
    End Function
    Sub place_text(ByVal defaultlayer As String, flatten_text As Boolean, extended_layers As Boolean)
        Dim starting_base_code As String
        Dim acadpoint As AcadPoint
        Dim acadtext As AcadText
        Dim layercolour As Integer
        Dim layer_2 As String
        Dim listofpoints() As Double
        Dim local_1100currentscale As Double
        Dim single_coordinate_data As coordinate_data
        Dim text_angle As Double
        Dim text_value_array() As String
        Dim justn_string As String
        Dim tempallixstring As String
        Dim empty_point() As Double
        Dim userinput_point() As Double
        Dim empty_aidedobject As Object
        Dim textval As String
        Dim curcorrelation As correlation
        curcorrelation.description = defaultlayer
        curcorrelation.colour = 7
        ' Cleared per call so vertices from a previous import never join this one's strings.
        strung_pts = New Dictionary(Of String, List(Of Double()))
        For Each single_coordinate_data In points_array
            layer_2 = defaultlayer
            layercolour = 7
            justn_string = ""
            ' A numeric code shorter than three characters is padded to three digits, so "5"
            ' becomes "005" and "42" becomes "042".
            If single_coordinate_data.code.Length < 3 And IsNumeric(single_coordinate_data.code) = True Then
                single_coordinate_data.code = Format(Val(single_coordinate_data.code), "000")
            End If
            ' The first space-separated word is the base code, e.g. "005 KERB LEFT" gives "005".
            text_value_array = Split(single_coordinate_data.code, " ", , CompareMethod.Text)
            starting_base_code = text_value_array(0)
            tempallixstring = checkifstring(starting_base_code)

            ' curcodeonly is set here only for numeric base codes; otherwise it keeps whatever
            ' value it held after checkifstring, which drives the layer lookup below.
            If IsNumeric(starting_base_code) = True Then
                If single_coordinate_data.code.Length >= 3 Then
                    Stringer.curcodeonly = Mid(single_coordinate_data.code, 1, 3)
                End If

            End If

            ' For "005 KERB LEFT" with a matching entry, the layer becomes "005-" plus its
            ' description and the description label is "KERB LEFT"; without a match the label
            ' stays empty.
            If correlation_of_codes.ContainsKey(Stringer.curcodeonly) Then
                correlation_data = correlation_of_codes(Stringer.curcodeonly)
                layer_2 = Stringer.curcodeonly & "-" & correlation_data.description
                layercolour = correlation_data.colour
                If InStr(single_coordinate_data.code, " ", CompareMethod.Text) > 0 Then
                    justn_string = Mid(single_coordinate_data.code, InStr(single_coordinate_data.code, " ", CompareMethod.Text) + 1)
                Else
                    justn_string = ""
                End If
            End If
            ' The return value is ignored; the call only ensures the layer exists before entities
            ' are put on it.
            checklayer_exists(layer_2, layercolour)
            ReDim listofpoints(2)
            listofpoints(0) = single_coordinate_data.easting
            listofpoints(1) = single_coordinate_data.northing
            ' -999 is the "no elevation" value set by coordinate_data's constructor; such points
            ' sit at z 0 and get no elevation label.
            If single_coordinate_data.elevation > -998 Then
                listofpoints(2) = single_coordinate_data.elevation
            Else
                listofpoints(2) = 0
            End If
            'interogate flattendown
            If flatten_text = True Then
                listofpoints(2) = 0
            End If
            list_of_strung_pts = New List(Of Double())
            ' When the current code is strung, the point is appended to its string's list, which
            ' is created on first use.
            If join_by_code.isstring = True Then

                If strung_pts.ContainsKey(tempallixstring) Then
                    list_of_strung_pts = strung_pts(tempallixstring)
                    list_of_strung_pts.Add(listofpoints)
                    strung_pts(tempallixstring) = list_of_strung_pts
                Else
                    list_of_strung_pts.Add(listofpoints)
                    strung_pts.Add(tempallixstring, list_of_strung_pts)
                End If
            End If
            ' If adding the point fails, the error is swallowed and the point is skipped, but its
            ' labels are still placed.
            Try

                acadpoint = App.ActiveDocument.ModelSpace.AddPoint(listofpoints)
                If extended_layers = True Then
                    checklayer_exists(layer_2 & "_SYM", layercolour)
                    acadpoint.Layer = layer_2 & "_SYM"
                Else
                    acadpoint.Layer = layer_2
                End If
            Catch
            End Try

            ' Label offset from the point and label height are both 2 × this factor, e.g. a factor
            ' of 50 gives 100 drawing units.
            local_1100currentscale = Stringer.currentscale()
            'keep text size annotative
            If ptnum_text.place_text = True And single_coordinate_data.ptnum <> "-" Then

                ' Turns the setting, read as a bearing in degrees clockwise from north, into
                ' radians counterclockwise from the x-axis: 0 gives π/2 (text runs up) and 90
                ' gives 0 (text runs east).
                text_angle = ((90 - ptnum_text.text_angle) * Math.PI / 180)
                ' Right-justified labels are offset the opposite way (angle + π) and aligned
                ' middle-right, so the text ends short of the point instead of starting beyond it.
                If ptnum_text.justification = "R" Then
                    empty_aidedobject = listofpoints
                    userinput_point = import_text_polar(empty_aidedobject, (text_angle + Math.PI), (2 * local_1100currentscale))
                    listofpoints = empty_aidedobject
                    empty_point = userinput_point
                    acadtext = App.ActiveDocument.ModelSpace.AddText(single_coordinate_data.ptnum, empty_point, 2 * local_1100currentscale)
                    acadtext.Alignment = AcAlignment.acAlignmentMiddleRight
                Else
                    empty_aidedobject = listofpoints
                    userinput_point = import_text_polar(empty_aidedobject, text_angle, (2 * local_1100currentscale))
                    empty_point = userinput_point
                    listofpoints = empty_aidedobject
                    acadtext = App.ActiveDocument.ModelSpace.AddText(single_coordinate_data.ptnum, empty_point, 2 * local_1100currentscale)
                    acadtext.Alignment = AcAlignment.acAlignmentMiddleLeft
                End If
                acadtext.Height = 2 * local_1100currentscale
                acadtext.Rotation = text_angle
                ' With a non-default alignment the text is positioned by TextAlignmentPoint, so it
                ' is set to the offset point after the alignment changes.
                acadtext.TextAlignmentPoint = empty_point

                ' Extended layers split each entity kind onto its own suffixed layer, created in
                ' the same colour as the code's main layer.
                If extended_layers = True Then
                    checklayer_exists(layer_2 & "_PtNo", layercolour)
                    acadtext.Layer = layer_2 & "_PtNo"
                Else
                    acadtext.Layer = layer_2
                End If

            End If
            If elevation_text.place_text = True And single_coordinate_data.elevation > -998 Then
                ' Rounds to NUM_DECIMALS places, e.g. 12.3456 at 3 gives "12.346".
                Select Case NUM_DECIMALS
                    Case 0
                        textval = Format(single_coordinate_data.elevation, "0")
                    Case 1
                        textval = Format(single_coordinate_data.elevation, "0.0")
                    Case 2
                        textval = Format(single_coordinate_data.elevation, "0.00")
                    Case 3
                        textval = Format(single_coordinate_data.elevation, "0.000")
                End Select
                text_angle = ((90 - elevation_text.text_angle) * Math.PI / 180)
                If elevation_text.justification = "R" Then
                    empty_aidedobject = listofpoints
                    userinput_point = import_text_polar(empty_aidedobject, (text_angle + Math.PI), (2 * local_1100currentscale))
                    listofpoints = empty_aidedobject
                    empty_point = userinput_point
                    acadtext = App.ActiveDocument.ModelSpace.AddText(textval, empty_point, 2 * local_1100currentscale)
                    acadtext.Alignment = AcAlignment.acAlignmentMiddleRight
                Else
                    empty_aidedobject = listofpoints
                    userinput_point = import_text_polar(empty_aidedobject, text_angle, (2 * local_1100currentscale))
                    empty_point = userinput_point
                    listofpoints = empty_aidedobject
                    acadtext = App.ActiveDocument.ModelSpace.AddText(textval, empty_point, 2 * local_1100currentscale)
                    acadtext.Alignment = AcAlignment.acAlignmentMiddleLeft
                End If
                acadtext.Height = 2 * local_1100currentscale
                acadtext.Rotation = text_angle
                acadtext.TextAlignmentPoint = empty_point
                If extended_layers = True Then
                    checklayer_exists(layer_2 & "_Elev", layercolour)
                    acadtext.Layer = layer_2 & "_Elev"
                Else
                    acadtext.Layer = layer_2
                End If
            End If
            ' The description label needs both the setting turned on and a text part after the
            ' code, which exists only for codes in correlation_of_codes.
            If code_text.place_text = True And justn_string <> "" Then

                text_angle = ((90 - code_text.text_angle) * Math.PI / 180)
                If code_text.justification = "R" Then
                    empty_aidedobject = listofpoints
                    userinput_point = import_text_polar(empty_aidedobject, (text_angle + Math.PI), (2 * local_1100currentscale))
                    listofpoints = empty_aidedobject
                    empty_point = userinput_point
                    acadtext = App.ActiveDocument.ModelSpace.AddText(justn_string, empty_point, 2 * local_1100currentscale)
                    acadtext.Alignment = AcAlignment.acAlignmentMiddleRight
                Else
                    empty_aidedobject = listofpoints
                    userinput_point = import_text_polar(empty_aidedobject, text_angle, (2 * local_1100currentscale))
                    empty_point = userinput_point
                    listofpoints = empty_aidedobject
                    acadtext = App.ActiveDocument.ModelSpace.AddText(justn_string, empty_point, 2 * local_1100currentscale)
                    acadtext.Alignment = AcAlignment.acAlignmentMiddleLeft
                End If
                acadtext.Height = 2 * local_1100currentscale
                acadtext.Rotation = text_angle
                acadtext.TextAlignmentPoint = empty_point

                If extended_layers = True Then
                    checklayer_exists(layer_2 & "_Desc", layercolour)
                    acadtext.Layer = layer_2 & "_Desc"
                Else
                    acadtext.Layer = layer_2
                End If
            End If
        Next single_coordinate_data
        Dim acad3dpolyline As Acad3DPolyline
        Dim acadpolyline As AcadLWPolyline
        Dim newpoint_list() As Double
        Dim current_numberofpolypoints As Integer
        Dim current_point As Double()
        Dim colorindex As Integer
        Dim templist_of_all As String
        If strung_pts.Keys.Count > 0 Then
            For Each templist_of_all In strung_pts.Keys
                list_of_strung_pts = strung_pts(templist_of_all)
                ' A string needs at least two vertices to form a polyline; single points are left
                ' as points only.
                If list_of_strung_pts.Count > 1 Then
                    current_numberofpolypoints = 0
                    ReDim current_point(2)
                    ' Vertices are packed flat, two values each when flattened and three
                    ' otherwise, e.g. three vertices give 6 or 9 values; the index restarts at 0,
                    ' so the first ReDim Preserve trims values left from the previous string.
                    For Each current_point In list_of_strung_pts
                        If flatten_text = True Then
                            ReDim Preserve newpoint_list((current_numberofpolypoints * 2) + 1)
                            newpoint_list(current_numberofpolypoints * 2) = current_point(0)
                            newpoint_list((current_numberofpolypoints * 2) + 1) = current_point(1)
                        Else
                            ReDim Preserve newpoint_list((current_numberofpolypoints * 3) + 2)
                            newpoint_list(current_numberofpolypoints * 3) = current_point(0)
                            newpoint_list((current_numberofpolypoints * 3) + 1) = current_point(1)
                            newpoint_list((current_numberofpolypoints * 3) + 2) = current_point(2)
                        End If
                        current_numberofpolypoints = current_numberofpolypoints + 1
                    Next current_point
                    Dim cur_layer As String = defaultlayer
                    colorindex = 7
                    ' The string's layer comes from Stringer.curcodeonly as it stands after this
                    ' call; the layer is not created here.
                    tempallixstring = checkifstring(templist_of_all)
                    If correlation_of_codes.ContainsKey(Stringer.curcodeonly) Then
                        correlation_data = correlation_of_codes(Stringer.curcodeonly)
                        cur_layer = Stringer.curcodeonly & "-" & correlation_data.description
                        colorindex = correlation_data.colour
                    End If
                    ' A lightweight polyline takes x,y pairs and a 3D polyline takes x,y,z
                    ' triples, matching the packing above.
                    If flatten_text = True Then
                        acadpolyline = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(newpoint_list)
                        acadpolyline.Layer = cur_layer
                    Else
                        acad3dpolyline = App.ActiveDocument.ModelSpace.Add3DPoly(newpoint_list)
                        acad3dpolyline.Layer = cur_layer
                    End If
                End If
            Next templist_of_all
        End If

    End Sub

    ''' <summary>
    ''' One imported survey point; the constructor sets elevation to the -999 "no elevation" value
    ''' and code to "".
    ''' </summary>
    Structure coordinate_data
        Dim ptnum As String
        Dim easting As Double
        Dim northing As Double
        Dim elevation As Double
        Dim code As String
        Dim entityID As Long
        Dim blockref As AcadBlockReference
        Sub New(ByVal pn As String, ByVal e As Double, ByVal n As Double)
            ptnum = pn
            easting = e
            northing = n
            elevation = -999
            code = ""
        End Sub
    End Structure
    ''' <summary>
    ''' Label settings for one label kind: whether to place it, "R" for right justification, and an
    ''' angle in degrees read as a bearing from north.
    ''' </summary>
    Structure text_values
        Dim place_text As Boolean
        Dim justification As String
        Dim text_angle As Double
        Sub New(ByVal place As Boolean, ByVal j As String, ByVal a As Double)
            place_text = place
            justification = j
            text_angle = a
        End Sub
    End Structure
    ''' <summary>
    ''' Layer description and ACI colour for one code in correlation_of_codes.
    ''' </summary>
    Structure correlation
        Dim description As String
        Dim colour As Long
    End Structure
End Module

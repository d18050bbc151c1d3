' Bridges CAD data and the transformation code. It copies survey points into control-point and
' observed-point structures, lets the user pick either kind from the screen, and lists and
' switches open drawings. It also applies transformation_parameters to every block point in the
' drawing. transform_drawing_points reloads the points with get_all_blockpts before and after
' writing, so all_pointsarray matches the drawing when it returns.
Option Compare Text

Imports BricscadApp
Imports BricscadDb

Module Module_Transformation_interface_for_cad

    ''' <summary>
    ''' Copies position, description and number from the survey point, taking elevation from
    ''' True_elevation. Weight 1 and use_for_transformation "All" are the defaults given to each
    ''' converted control point.
    ''' </summary>
    Public Function convert_between_point_styles(ByVal passed_currentpoint As surveypoint) As structure_control_point

        Dim new_control_point As New structure_control_point

        With passed_currentpoint
            new_control_point.easting = .Easting
            new_control_point.northing = .Northing
            new_control_point.elevation = .True_elevation
            new_control_point.rawdescription = .Rawdescription
            new_control_point.number = .Number
            new_control_point.weight = 1
            new_control_point.use_for_transformation = "All"
        End With

        convert_between_point_styles = new_control_point


    End Function
    ''' <summary>
    ''' Makes the same copy for an observed point; no weight or usage flag is set.
    ''' </summary>
    Public Function convert_between_point_styles_observed(ByVal passed_currentpoint As surveypoint) As structure_transformed_point

        Dim new_control_point As New structure_transformed_point

        With passed_currentpoint
            new_control_point.easting = .Easting
            new_control_point.northing = .Northing
            new_control_point.elevation = .True_elevation
            new_control_point.rawdescription = .Rawdescription
            new_control_point.number = .Number
        End With


        convert_between_point_styles_observed = new_control_point

    End Function

    ''' <summary>
    ''' The active drawing is added first so it heads the list. List.Contains compares names
    ''' case-sensitively, so only exact repeats are skipped.
    ''' </summary>
    Public Function get_list_of_drawings() As List(Of String)

        'we try to get all the open bricscad drawings here to populate a list in a dialog


        get_list_of_drawings = New List(Of String)

        Dim tmp_documents As AcadDocuments = app.Documents()
        Dim tmp_c_document As AcadDocument = app.ActiveDocument()

        get_list_of_drawings.Add(tmp_c_document.Name)          'immediate add of the current drawing

        For Each target_drawing As AcadDocument In tmp_documents
            If get_list_of_drawings.Contains(target_drawing.Name) Then
                'DONT ADD AS ITS ALREADY In
            Else
                get_list_of_drawings.Add(target_drawing.Name)
            End If
        Next


    End Function
    ''' <summary>
    ''' Names are compared with = under Option Compare Text, so the match ignores case. An unknown
    ''' name leaves the active drawing unchanged.
    ''' </summary>
    Public Sub change_drawing(ByVal nametobeset As String)

        Dim tmp_documents As AcadDocuments = app.Documents()
        Dim tmp_c_document As AcadDocument = app.ActiveDocument()

        If tmp_c_document.Name = nametobeset Then Exit Sub

        For Each target_drawing As AcadDocument In tmp_documents
            If target_drawing.Name = nametobeset Then
                app.ActiveDocument = target_drawing
                Exit Sub
            End If
        Next

    End Sub
    Public Function get_point_from_mouse() As structure_control_point



        ' Gives the drawing view focus so the point prompt is answered in the drawing.
        Bricscad.Internal.Utils.SetFocusToDwgView()
        Dim new_control_point As New structure_control_point With {.number = 0, .weight = 1, .use_for_transformation = "All"}


        ' A cancelled or failed pick is swallowed, and the default point with number 0 is
        ' returned. A successful pick is marked with number -999, elevation -999 and the "Point
        ' from Screen" description, and only X and Y of the pick are kept.
        Try
            Dim base_point As Double() = app.ActiveDocument.Utility.GetPoint(, "Select Point on Screen :")
            new_control_point.easting = base_point(0)
            new_control_point.northing = base_point(1)
            new_control_point.elevation = -999.0#
            new_control_point.rawdescription = "Point from Screen"
            new_control_point.number = -999

        Catch
        End Try

        Return (new_control_point)
    End Function

    Public Function get_obs_point_from_mouse() As structure_transformed_point

        Dim new_control_point As New structure_transformed_point With {.number = 0}

        Try
            Dim base_point As Double() = app.ActiveDocument.Utility.GetPoint(, "Select Point on Screen :")
            new_control_point.easting = base_point(0)
            new_control_point.northing = base_point(1)
            new_control_point.elevation = -999.0#
            new_control_point.rawdescription = "Point from Screen"
            new_control_point.number = -999

        Catch
        End Try

        Return (new_control_point)
    End Function

    Public Sub transform_drawing_points()

        Call get_all_blockpts()
        Dim i_target_point As Integer
        Dim new_transformed_point As structure_transformed_point
        Dim temp_points As New List(Of structure_transformed_point)
        Dim temp_pointx As New List(Of surveypoint)

        ' Points are copied into a list first, so the loop walks a fixed snapshot rather than the
        ' dictionary itself.
        For Each aecpoint In all_pointsarray.Values
            temp_pointx.Add(aecpoint)
        Next

        For i_target_point = 0 To temp_pointx.Count - 1
            aecpoint = temp_pointx(i_target_point)
            With aecpoint
                ' Each point's easting, northing and Elevation go through the transformation. The
                ' computed values replace easting and northing and are written to True_elevation
                ' before UPDATEPOINT is called with the changed point.
                new_transformed_point = New structure_transformed_point(transformation_parameters, .Number, .Easting, .Northing, .Elevation, .Rawdescription)

                .Easting = new_transformed_point.comp_easting
                .Northing = new_transformed_point.comp_northing
                .True_elevation = new_transformed_point.comp_elevation
                Call UPDATEPOINT(aecpoint)
            End With

        Next
        Call get_all_blockpts()

    End Sub

End Module

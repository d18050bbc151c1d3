' Fits a two-dimensional similarity transformation (shift, rotation and scale) plus a mean height
' shift that carries observed points onto control points, both read from comma-separated files.
' get_points_from_file and get_observed_points_from_file load the two lists, which
' transformation_results must hold paired by list position. performtransformation seeds centroids,
' height shift and rotation. It then rebuilds the transformed coordinates with
' perform_centroid_transformation and applies weighted least-squares corrections from
' check_transformation until they become negligible. All steps share transformation_results and
' weight_matrix, and Option Compare Text makes every Select Case on letters and use flags
' case-insensitive.
Option Compare Text

Module Mod_transformation
    ' *****************************************************************************************************
    ' *****************************************************************************************************
    ' * MODULE CONTAINS SUBS FOR DOING COORDINATE TRANSFORMS
    ' * each point on the list of control points and observations is read and processed one point at a time 
    ' *****************************************************************************************************
    ' *****************************************************************************************************

    Public file_format As String = "PENZD" ' <-- default file format



    ''' <summary>
    ''' A control point in the target system; its easting and northing are what the fitted
    ''' transformation must reproduce.
    ''' </summary>
    Public Structure structure_control_point ' <-- represents a control point
        Dim number As Long
        Dim handle As String
        Dim easting As Double
        Dim northing As Double
        Dim elevation As Double
        Dim rawdescription As String
        ''' <summary>
        ''' Copied onto both diagonal entries of weight_matrix for this point, so easting and
        ''' northing get equal weight.
        ''' </summary>
        Dim weight As Integer
        ''' <summary>
        ''' "All" puts the point into the plan and height fit, "Hz" into the plan fit only, and any
        ''' other value keeps it out of the sums and least-squares rows, though it still enters the
        ''' longest-baseline search.
        ''' </summary>
        Public use_for_transformation As String
        Dim use As String

        ''' <summary>
        ''' Points built here default to "All", so they take part in the full fit unless changed
        ''' later.
        ''' </summary>
        Sub New(ByVal number As Long, ByVal e As Double, ByVal n As Double, ByVal z As Double, ByVal c As String, ByVal w As Integer)
            Me.number = number
            Me.easting = e
            Me.northing = n
            Me.elevation = z
            Me.rawdescription = c
            Me.weight = w
            Me.use_for_transformation = "All"
        End Sub
    End Structure

    ''' <summary>
    ''' An observed point keeping its raw coordinates and, in the comp_ fields, those coordinates
    ''' after the transformation given to the constructor.
    ''' </summary>
    Public Structure structure_transformed_point ' <-- represents an observed point
        Implements IComparable
        Dim number As Long
        Dim handle As String
        Dim easting As Double
        Dim northing As Double
        Dim elevation As Double
        Dim comp_easting As Double
        Dim comp_northing As Double
        Dim comp_elevation As Double
        Dim rawdescription As String

        ''' <summary>
        ''' Subtracts the observed centroid, rotates counterclockwise by rotation radians, scales,
        ''' then adds the control centroid; e.g. obse=100, obsn=200, cone=1000, conn=2000,
        ''' rotation=pi/2, scale 1, point (110,200) gives be=10, bn=0 and comp (1000,2010).
        ''' </summary>
        Sub New(ByVal tpi As structure_transformation_parameters, ByVal number As Long, ByVal e As Double, ByVal n As Double, ByVal z As Double, ByVal c As String)
            Me.number = number
            Me.easting = e
            Me.northing = n
            Me.elevation = z
            Me.rawdescription = c
            Dim be As Double = e - tpi.obse
            Dim bn As Double = n - tpi.obsn
            Me.comp_easting = tpi.cone + tpi.scalefactor * ((Math.Cos(tpi.rotation) * be) - (Math.Sin(tpi.rotation) * bn))
            Me.comp_northing = tpi.conn + tpi.scalefactor * ((Math.Sin(tpi.rotation) * be) + (Math.Cos(tpi.rotation) * bn))
            ' Height is only shifted by deltaz; rotation and scale apply in plan.
            Me.comp_elevation = z + tpi.deltaz
        End Sub

        ''' <summary>
        ''' Orders points by their number.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Dim othercont As structure_transformed_point = CType(obj, structure_transformed_point)
            ' The Long numbers are converted to text before comparing, so the order is textual: 10
            ' sorts before 9.
            Return String.Compare(Me.number, othercont.number)
        End Function

    End Structure

    ''' <summary>
    ''' Holds the control centroid (cone, conn), the observed centroid used as the pivot (obse,
    ''' obsn), the height shift, the rotation in radians and the scale factor.
    ''' </summary>
    Public Structure structure_transformation_parameters
        Dim cone As Double ' <-- constant - easting (usually negative value)
        Dim conn As Double ' <-- constant - northing (usually negative value)
        Dim obse As Double ' <-- constant - easting (usually negative value)
        Dim obsn As Double ' <-- constant - northing (usually negative value)
        Dim deltaz As Double
        Dim rotation As Double
        Dim scalefactor As Double
    End Structure

    ''' <summary>
    ''' The state the fit works on: control and observed lists that must line up by index, plus the
    ''' current parameters.
    ''' </summary>
    Public Structure transform_master_info
        Dim control_point_data As List(Of structure_control_point)
        Dim observed_point_data As List(Of structure_transformed_point)
        Dim parameter_info As structure_transformation_parameters
    End Structure

    ''' <summary>
    ''' Reads one control point per line, taking fields in the positions given by coordinate_order;
    ''' returns Nothing if any error occurs, including a line with fewer fields than
    ''' coordinate_order has letters.
    ''' </summary>
    Public Function get_points_from_file(full_filename As String, coordinate_order As String) As List(Of structure_control_point)
        ' *****************************************************************************************************
        ' this function reads the input file and returns the list to the application
        ' ***************************************************************************************************** 
        Dim inline As String
        Dim inchar As String
        Dim fields() As String
        ' One structure is reused for every line, so a field not named in coordinate_order keeps
        ' the value from the previous line.
        Dim current_control_point As structure_control_point = New structure_control_point
        Dim control_list As List(Of structure_control_point) = New List(Of structure_control_point)

        Try
            ' Uses legacy file number 1, which must not be held open elsewhere during the read.
            FileOpen(1, full_filename, OpenMode.Input)
            While Not EOF(1)
                inline = LineInput(1)
                fields = Split(inline, ",", , vbTextCompare)
                ' Lines with fewer than five comma-separated fields are skipped silently.
                If UBound(fields) > 3 Then
                    current_control_point.use_for_transformation = "All"
                    current_control_point.weight = 1
                    Dim currentlimit As Integer = coordinate_order.Length
                    ' The nth letter of coordinate_order selects field n-1; letters other than P,
                    ' E, N, Z and D leave that field unread.
                    For currentchar As Integer = 1 To currentlimit
                        inchar = Mid(coordinate_order, currentchar, 1)
                        Select Case inchar
                            Case "P"
                                ' Val reads leading numeric text and yields 0 when there is none.
                                current_control_point.number = Val(fields(currentchar - 1))
                            Case "E"
                                current_control_point.easting = Val(fields(currentchar - 1))
                            Case "N"
                                current_control_point.northing = Val(fields(currentchar - 1))
                            Case "Z"
                                current_control_point.elevation = Val(fields(currentchar - 1))
                            Case "D"
                                current_control_point.rawdescription = fields(currentchar - 1)
                        End Select
                    Next
                    ' The structure is a value type, so the list stores a copy and reusing
                    ' current_control_point is harmless.
                    control_list.Add(current_control_point)
                End If
            End While
            FileClose(1)
            Return control_list
        Catch
            FileClose(1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same parsing as get_points_from_file, but builds transformed points; locals also carry over
    ''' between lines when coordinate_order omits a letter.
    ''' </summary>
    Public Function get_observed_points_from_file(full_filename As String, coordinate_order As String) As List(Of structure_transformed_point)
        ' *****************************************************************************************************
        ' this function reads the input file and returns the list to the application
        ' ***************************************************************************************************** 
        Dim inline As String
        Dim inchar As String
        Dim fields() As String
        Dim point_number As Long
        Dim east, north, elev As Double
        Dim desc As String
        Dim current_control_point As structure_transformed_point
        Dim control_list As List(Of structure_transformed_point) = New List(Of structure_transformed_point)

        Try
            FileOpen(1, full_filename, OpenMode.Input)
            While Not EOF(1)
                inline = LineInput(1)
                fields = Split(inline, ",", , vbTextCompare)
                If UBound(fields) > 3 Then
                    Dim currentlimit As Integer = coordinate_order.Length
                    For currentchar As Integer = 1 To currentlimit
                        inchar = Mid(coordinate_order, currentchar, 1)
                        Select Case inchar
                            Case "P"
                                point_number = Val(fields(currentchar - 1))
                            Case "E"
                                east = Val(fields(currentchar - 1))
                            Case "N"
                                north = Val(fields(currentchar - 1))
                            Case "Z"
                                elev = Val(fields(currentchar - 1))
                            Case "D"
                                desc = fields(currentchar - 1)
                        End Select
                    Next
                    ' The comp_ fields use transformation_parameters as they stand at load time;
                    ' perform_centroid_transformation later rebuilds them from the raw
                    ' coordinates.
                    current_control_point = New structure_transformed_point(transformation_parameters, point_number, east, north, elev, desc)
                    control_list.Add(current_control_point)
                End If
            End While
            FileClose(1)
            Return control_list
        Catch
            FileClose(1)
            Return Nothing
        End Try
    End Function

    Public control_list As List(Of structure_control_point)
    Public applied_transformation As List(Of structure_transformed_point)
    Public transformation_parameters As structure_transformation_parameters
    ''' <summary>
    ''' Scratch values reused by the loops below; perform_centroid_transformation also uses
    ''' current_observed_point as its loop variable.
    ''' </summary>
    Private current_control_point As structure_control_point
    Private current_observed_point As structure_transformed_point
    ''' <summary>
    ''' Shared by performtransformation, perform_centroid_transformation and check_transformation;
    ''' it must be filled with both point lists before performtransformation runs.
    ''' </summary>
    Public transformation_results As transform_master_info
    ''' <summary>
    ''' Diagonal weight matrix with two slots per usable control point: easting at 2k and northing
    ''' at 2k+1.
    ''' </summary>
    Public weight_matrix(,) As Double
    Public play_weight As Double

    ''' <summary>
    ''' Seeds the parameters from centroids and the longest control baseline, then iterates
    ''' least-squares corrections for at most 501 passes and shows the results or a failure message.
    ''' </summary>
    Public Sub performtransformation()
        ' this subroutine performs the transform calculation
        Dim current_observed As List(Of structure_transformed_point) = transformation_results.observed_point_data
        Dim current_control As List(Of structure_control_point) = transformation_results.control_point_data
        Dim lst_conecontrol As Double
        Dim lst_conncontrol As Double
        Dim lst_conneobs As Double
        Dim lst_connobs As Double
        Dim lst_deltaz As Double
        Dim cc As Long = 0
        Dim cco As Integer = 0

        Dim tmploopvar As Long = 0
        Dim cbadistance As Integer = -1
        Dim curbadistance As Integer = current_control.Count - 1

        ' Counts control points flagged All or Hz; cbadistance ends at that count minus one.
        For tmploopvar = 0 To current_control.Count - 1
            current_control_point = current_control(tmploopvar)
            Select Case current_control_point.use_for_transformation
                Case "All", "Hz"
                    cbadistance = cbadistance + 1
            End Select
        Next

        ' With 3 usable points cbadistance is 2, so the bounds are (5,5), giving a 6 by 6 matrix.
        ReDim weight_matrix(cbadistance * 2 + 1, cbadistance * 2 + 1)


        cbadistance = -1

        For tmploopvar = 0 To current_control.Count - 1
            current_control_point = current_control(tmploopvar)
            ' Observed points are paired with control points by index, so the observed list must
            ' be at least as long as the control list.
            current_observed_point = current_observed(tmploopvar)

            Select Case current_control_point.use_for_transformation
                Case "All"
                    cbadistance = cbadistance + 1
                    weight_matrix(cbadistance * 2, cbadistance * 2) = current_control_point.weight
                    weight_matrix(cbadistance * 2 + 1, cbadistance * 2 + 1) = current_control_point.weight
                    lst_conecontrol = lst_conecontrol + current_control_point.easting
                    lst_conncontrol = lst_conncontrol + current_control_point.northing
                    lst_conneobs = lst_conneobs + current_observed_point.easting
                    lst_connobs = lst_connobs + current_observed_point.northing
                    ' An elevation of -999 or less marks a missing height, and that point is left
                    ' out of the height shift.
                    If current_control_point.elevation > -999 And current_observed_point.elevation > -999 Then
                        lst_deltaz = lst_deltaz + (current_control_point.elevation - current_observed_point.elevation)
                        cco = cco + 1
                    End If
                Case "Hz"
                    cbadistance = cbadistance + 1
                    weight_matrix(cbadistance * 2, cbadistance * 2) = current_control_point.weight
                    weight_matrix(cbadistance * 2 + 1, cbadistance * 2 + 1) = current_control_point.weight
                    lst_conecontrol = lst_conecontrol + current_control_point.easting
                    lst_conncontrol = lst_conncontrol + current_control_point.northing
                    lst_conneobs = lst_conneobs + current_observed_point.easting
                    lst_connobs = lst_connobs + current_observed_point.northing
            End Select
        Next

        ' *****************************************************************************************************
        ' STEP 4:  calculate constants name constant east, constant north, constant z
        ' ***************************************************************************************************** 

        Dim lst_constantceast As Double, lst_constantcnorth As Double, lst_constantcz As Double
        Dim lst_constantoeast As Double, lst_constantonorth As Double
        Dim i As Long

        ' The sums are divided by the full control count, not by the number of usable points; cone
        ' and conn are only starting values, since the loop below adds fitted translation
        ' corrections to them.
        i = current_control.Count
        lst_constantceast = lst_conecontrol / i
        lst_constantcnorth = lst_conncontrol / i
        lst_constantoeast = lst_conneobs / i
        lst_constantonorth = lst_connobs / i
        ' With no usable heights the vertical shift is zero, which avoids dividing by zero.
        If cco = 0 Then
            lst_constantcz = 0
        Else
            lst_constantcz = lst_deltaz / cco
        End If
        transformation_results.parameter_info.cone = lst_constantceast
        transformation_results.parameter_info.conn = lst_constantcnorth
        transformation_results.parameter_info.obse = lst_constantoeast
        transformation_results.parameter_info.obsn = lst_constantonorth
        transformation_results.parameter_info.deltaz = lst_constantcz

        Dim startcontrol As structure_control_point, endcontrol As structure_control_point
        Dim controlcontrol As Double, controlobs As Double, greatestcbadistance As Double
        Dim startcontrolid As Integer, endcontrolid As Integer
        Dim Xc As Double, Yc As Double, Xo As Double, Yo As Double
        Dim dyc As Double, dxc As Double, dyo As Double, dxo As Double
        Dim controlangle As Double, obsangle As Double, deltatheta As Double

        ' Finds the most distant pair of control points; starting at -999 means the first pair
        ' always sets the indices. With fewer than two points the indices stay 0.
        greatestcbadistance = -999
        For tmploopvar = 0 To current_control.Count - 2
            startcontrol = current_control(tmploopvar)
            For tmploopvar2 = tmploopvar + 1 To current_control.Count - 1
                endcontrol = current_control(tmploopvar2)
                controlcontrol = (((startcontrol.easting - endcontrol.easting) ^ 2.0# + (startcontrol.northing - endcontrol.northing) ^ 2.0#) ^ 0.5)
                If controlcontrol > greatestcbadistance Then
                    greatestcbadistance = controlcontrol
                    startcontrolid = tmploopvar
                    endcontrolid = tmploopvar2
                End If
            Next
        Next

        ' The same pair is taken in both systems; easting and northing differences go in as the
        ' east and north deltas.
        dyc = current_control(startcontrolid).easting - current_control(endcontrolid).easting
        dxc = current_control(startcontrolid).northing - current_control(endcontrolid).northing
        dyo = current_observed(startcontrolid).easting - current_observed(endcontrolid).easting
        dxo = current_observed(startcontrolid).northing - current_observed(endcontrolid).northing
        controlangle = ANGLEFROMXAXIS_bydelta(dyc, dxc)
        obsangle = ANGLEFROMXAXIS_bydelta(dyo, dxo)
        ' E.g. a control baseline with deltas (0,10) has angle pi/2 and the observed one (10,0)
        ' has angle 0, so the starting rotation is pi/2.
        deltatheta = controlangle - obsangle
        'deltatheta is a rotation
        transformation_results.parameter_info.rotation = deltatheta
        transformation_results.parameter_info.scalefactor = 1.0#
        Dim cur_transf_scale As Double

        Dim tmploop As Integer
        ' Each pass rebuilds comp_ coordinates with the current parameters and then solves for the
        ' remaining corrections.
        For tmploop = 0 To 500
            perform_centroid_transformation(0)
            Dim bestguess_parameters() As Double
            bestguess_parameters = check_transformation()
            ' The second unknown is scale times the sine of the residual rotation; adding it as an
            ' angle is only close when it is small, which is why passes repeat.
            transformation_results.parameter_info.rotation = transformation_results.parameter_info.rotation + bestguess_parameters(1)
            ' The first unknown is scale times the cosine of the residual rotation and is near 1
            ' when the scale already fits, so it multiplies the scale.
            transformation_results.parameter_info.scalefactor = bestguess_parameters(0) * transformation_results.parameter_info.scalefactor
            transformation_results.parameter_info.cone = transformation_results.parameter_info.cone + bestguess_parameters(2)
            transformation_results.parameter_info.conn = transformation_results.parameter_info.conn + bestguess_parameters(3)
            ' Converged when the scale and rotation terms are within 1e-7 and both translations
            ' are within 1e-4.
            If (Math.Abs(bestguess_parameters(0) - 1) < 0.0000001 And Math.Abs(bestguess_parameters(1)) < 0.0000001 And Math.Abs(bestguess_parameters(2)) < 0.0001 And Math.Abs(bestguess_parameters(3)) < 0.0001) Then
                Exit For
            End If
        Next
        ' A loop that runs to the end leaves tmploop at 501; an Exit For keeps the index of the
        ' converging pass.
        If tmploop > 499 Then
            MsgBox("There was no solution", , "Failed Transformation")
        Else
            ' Rebuilds once more because the last pass applied corrections after its own rebuild.
            perform_centroid_transformation(0)
            display_results_data()
        End If


    End Sub

    ''' <summary>
    ''' Replaces the observed list with points recomputed from their raw coordinates, so repeated
    ''' calls never compound; a scale_override of zero or less keeps the fitted scale.
    ''' </summary>
    Public Sub perform_centroid_transformation(scale_override As Double)
        Dim tmp_observed_point As structure_transformed_point
        Dim tmp_control_point As structure_control_point
        Dim newobsarray As List(Of structure_transformed_point) = New List(Of structure_transformed_point)
        Dim newcntonarray As List(Of structure_control_point) = New List(Of structure_control_point)
        Dim current_parameters As structure_transformation_parameters = transformation_results.parameter_info
        ' current_parameters is a copy, so the override never changes transformation_results.
        If scale_override > 0 Then current_parameters.scalefactor = scale_override
        For Each current_observed_point In transformation_results.observed_point_data
            tmp_observed_point = New structure_transformed_point(current_parameters, current_observed_point.number, current_observed_point.easting, current_observed_point.northing, current_observed_point.elevation, current_observed_point.rawdescription)
            newobsarray.Add(tmp_observed_point)
        Next
        transformation_results.observed_point_data = newobsarray
    End Sub

    Public Sub perform_transformation(current_scalefactor As Double)

    End Sub

    ''' <summary>
    ''' Builds the linear similarity model for the usable control points and returns the weighted
    ''' least-squares solution: scale term, rotation term, easting shift and northing shift.
    ''' </summary>
    Private Function check_transformation() As Double()
        Dim newobsarray As List(Of structure_transformed_point) = New List(Of structure_transformed_point)
        Dim newcntonarray As List(Of structure_control_point) = New List(Of structure_control_point)

        ' Rows are kept only for the control points marked All or Hz, two per point, in the order of
        ' their slots in weight_matrix.
        Dim currentbadistance As Double = weight_matrix.GetUpperBound(0) \ 2
        ' With weight_matrix bounds (5,5) this gives 5\2=2 and a limit of 5, so six rows, two per
        ' usable point, matching the weight slots.
        Dim currentlimit As Long = (currentbadistance * 2) + 1
        Dim new_coef_matrix(currentlimit, 3) As Double
        Dim new_observation_vector(currentlimit) As Double
        Dim new_parameters(3) As Double
        Dim currentcheckpoint As Long = 0
        Dim currentstartpoint As Long = 0

        newobsarray = transformation_results.observed_point_data
        newcntonarray = transformation_results.control_point_data
        For currentcheckpoint = 0 To newcntonarray.Count - 1
            Select Case newcntonarray(currentcheckpoint).use_for_transformation
                Case "All", "Hz"
                Case Else
                    Continue For
            End Select

            'Build Coefficient Matrix
            new_coef_matrix(currentstartpoint, 0) = newobsarray(currentcheckpoint).comp_easting - transformation_results.parameter_info.cone
            ' With u and v as comp_ offsets from (cone, conn), the rows model E-cone = a*u - b*v +
            ' tE and N-conn = b*u + a*v + tN; e.g. u=10, v=5 gives rows [10,-5,1,0] and
            ' [5,10,0,1].
            new_coef_matrix(currentstartpoint, 1) = transformation_results.parameter_info.conn - newobsarray(currentcheckpoint).comp_northing
            new_coef_matrix(currentstartpoint, 2) = 1
            new_coef_matrix(currentstartpoint, 3) = 0

            new_coef_matrix(currentstartpoint + 1, 0) = newobsarray(currentcheckpoint).comp_northing - transformation_results.parameter_info.conn
            new_coef_matrix(currentstartpoint + 1, 1) = newobsarray(currentcheckpoint).comp_easting - transformation_results.parameter_info.cone
            new_coef_matrix(currentstartpoint + 1, 2) = 0
            new_coef_matrix(currentstartpoint + 1, 3) = 1

            'Build Observation Vector 
            new_observation_vector(currentstartpoint) = newcntonarray(currentcheckpoint).easting - transformation_results.parameter_info.cone
            ' The observations are the control coordinates relative to the same centroid, so the
            ' solution gives increments on the current fit.
            new_observation_vector(currentstartpoint + 1) = newcntonarray(currentcheckpoint).northing - transformation_results.parameter_info.conn
            currentstartpoint = currentstartpoint + 2
        Next

        Dim matrix_poweroftwo As Double(,)            'A'
        Dim matrix_weighted_A_T_P_A_inv As Double(,)  '(A'PA)^-1
        Dim matrix_A_T_P As Double(,)                 'A'P
        Dim matrix_xhat As Double()

        ' Solves xhat = (A'PA)^-1 A'P l; with four unknowns and two rows per point, at least two
        ' usable points are needed for A'PA to be invertible.
        matrix_poweroftwo = Matrix_Library.Transpose(new_coef_matrix)
        matrix_weighted_A_T_P_A_inv = Matrix_Library.Multiply(Matrix_Library.Multiply(matrix_poweroftwo, weight_matrix), new_coef_matrix)
        matrix_weighted_A_T_P_A_inv = Matrix_Library.Inv(matrix_weighted_A_T_P_A_inv)
        matrix_weighted_A_T_P_A_inv = Matrix_Library.Multiply(matrix_weighted_A_T_P_A_inv, matrix_poweroftwo)
        matrix_weighted_A_T_P_A_inv = Matrix_Library.Multiply(matrix_weighted_A_T_P_A_inv, weight_matrix)
        matrix_xhat = Matrix_Library.Multiply_single(matrix_weighted_A_T_P_A_inv, new_observation_vector)

        Return matrix_xhat
    End Function

    ''' <summary>
    ''' Shows a one- or two-dimensional array in a modal grid, one cell per element.
    ''' </summary>
    Private Sub display_matrix(supplied_matrix)
        Dim nr As Integer = supplied_matrix.GetUpperBound(0)
        Dim nc As Integer
        Try
            ' A one-dimensional array throws here, and the catch then treats it as a single
            ' column.
            nc = supplied_matrix.GetUpperBound(1)
            If nc < 0 Then nc = 0
        Catch
            nc = 0
        End Try
        Dim currentrow As Integer, currentcol As Integer
        Dim this_form As New Form_display_matrix
        With this_form.DataGridView_data
            .Refresh()
            .RowCount = nr + 1
            .ColumnCount = nc + 1
            For currentcol = 0 To nc
                .Columns(currentcol).Width = 80
            Next
            For currentrow = 0 To nr
                If nc > 0 Then
                    For currentcol = 0 To nc
                        .Item(currentcol, currentrow).Value = supplied_matrix(currentrow, currentcol)
                    Next
                Else
                    .Item(0, currentrow).Value = supplied_matrix(currentrow)
                End If
            Next
        End With
        this_form.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the results form modally once its fill_form call has run.
    ''' </summary>
    Private Sub display_results_data()
        Dim this_form As New Form_display_transformation
        this_form.fill_form()
        this_form.ShowDialog()
    End Sub


    ''' <summary>
    ''' Returns the angle of the delta vector measured counterclockwise from the east axis in
    ''' radians, in the range 0 to 2pi except that a due-south delta gives -pi/2; rotation is used
    ''' only through sine and cosine, where a 2pi offset makes no difference.
    ''' </summary>
    Public Function ANGLEFROMXAXIS_bydelta(ByRef deast As Double, ByRef dnorth As Double) As Double
        ' *****************************************************************************************************
        ' Angle From Xaxis By Delta
        ' ***************************************************************************************************** 
        Dim dangle As Double

        ' A zero north delta gives 0 for a positive east delta and pi otherwise, including a
        ' zero-length delta.
        If dnorth = 0 Then
            If deast > 0 Then
                dangle = 0
            Else
                dangle = 3.14159265358979
            End If
        ElseIf deast = 0 Then
            If dnorth > 0 Then
                dangle = 3.14159265358979 / 2.0#
            Else
                dangle = -3.14159265358979 / 2.0#
            End If
        Else
            ' Atan only covers -pi/2 to pi/2, so the signs pick the quadrant below; e.g. deast=-1,
            ' dnorth=1 gives -pi/4+pi = 3pi/4.
            dangle = Math.Atan(dnorth / deast)
            If deast < 0 And dnorth > 0 Then
                dangle = dangle + 3.14159265358979
            ElseIf deast > 0 And dnorth < 0 Then
                ' Fourth-quadrant results are moved from negative values into 3pi/2 to 2pi.
                dangle = (2 * 3.14159265358979) + dangle
            ElseIf deast < 0 And dnorth < 0 Then
                dangle = dangle + 3.14159265358979
            End If
        End If

        ANGLEFROMXAXIS_bydelta = dangle

    End Function

    ''' <summary>
    ''' Returns the first number at or above startnumber that no control point uses; e.g. numbers
    ''' {5,6,8} and a start of 5 give 7, and an empty list returns startnumber unchanged.
    ''' </summary>
    Public Function next_available_number(currentlist As List(Of structure_control_point), startnumber As Long) As Long
        Dim firstpoint As Long = 1
        Dim lastpoint As Long = 0
        Dim availablenumberfound As Boolean = False
        If currentlist.Count = 0 Then Return startnumber
        Dim tmpcontrolpoint As structure_control_point
        Dim listofnumbers As List(Of Long) = New List(Of Long)
        For Each tmpcontrolpoint In currentlist
            listofnumbers.Add(tmpcontrolpoint.number)
        Next
        ' A linear Contains on each step, so the cost grows with list size times the length of the
        ' run of used numbers.
        Do Until Not listofnumbers.Contains(startnumber)
            startnumber = startnumber + 1
        Loop
        Return startnumber
    End Function

    ''' <summary>
    ''' Same search as next_available_number, run over observed points.
    ''' </summary>
    Public Function next_available_obs_number(currentlist As List(Of structure_transformed_point), startnumber As Long) As Long
        Dim firstpoint As Long = 1
        Dim lastpoint As Long = 0
        Dim availablenumberfound As Boolean = False
        If currentlist.Count = 0 Then Return startnumber
        Dim tmpcontrolpoint As structure_transformed_point
        Dim listofnumbers As List(Of Long) = New List(Of Long)
        For Each tmpcontrolpoint In currentlist
            listofnumbers.Add(tmpcontrolpoint.number)
        Next
        Do Until Not listofnumbers.Contains(startnumber)
            startnumber = startnumber + 1
        Loop
        Return startnumber
    End Function

End Module

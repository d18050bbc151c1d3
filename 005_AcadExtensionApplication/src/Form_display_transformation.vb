''' <summary>
''' Shows the solved transformation: its parameters, and for each control point the computed
''' position of the observed point paired with it and the differences.
''' </summary>
Public Class Form_display_transformation

    Public Sub fill_form()
        With transformation_results.parameter_info
            Label_parameters.Text = "Rotation " & Format(.rotation * 180.0# / Math.PI, "0.000000") & " deg   Scale " & Format(.scalefactor, "0.00000000") & "   Height shift " & Format(.deltaz, "0.000")
        End With
        Dim control As List(Of structure_control_point) = transformation_results.control_point_data
        Dim observed As List(Of structure_transformed_point) = transformation_results.observed_point_data
        With DataGridView_data
            .ColumnCount = 7
            Dim headers() As String = {"Point", "Control E", "Control N", "Computed E", "Computed N", "dE", "dN"}
            For c As Integer = 0 To 6
                .Columns(c).HeaderText = headers(c)
            Next
            .Rows.Clear()
            ' Control and observed points pair by list position, as performtransformation pairs them.
            For i As Integer = 0 To Math.Min(control.Count, observed.Count) - 1
                .Rows.Add(control(i).number, Format(control(i).easting, "0.000"), Format(control(i).northing, "0.000"),
                          Format(observed(i).comp_easting, "0.000"), Format(observed(i).comp_northing, "0.000"),
                          Format(control(i).easting - observed(i).comp_easting, "0.000"), Format(control(i).northing - observed(i).comp_northing, "0.000"))
            Next
        End With
    End Sub

End Class

Option Compare Text

''' <summary>
''' Shows the legs of the traverse polyline that fulltraverse picked (polycoords_TRAV, x,y pairs)
''' with their bearings and distances, and makes a survey point carrying the traverse data at each
''' vertex, reusing a point already there.
''' </summary>
Public Class FORM_LinzTRAVERSE

    Private Function vertex(ByVal index As Integer) As Double()
        Return New Double() {polycoords_TRAV(index * 2), polycoords_TRAV(index * 2 + 1), 0}
    End Function

    Private Sub FORM_LinzTRAVERSE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With DataGridView_legs
            .ColumnCount = 3
            .Columns(0).HeaderText = "Leg"
            .Columns(1).HeaderText = "Bearing"
            .Columns(2).HeaderText = "Distance"
            For leg As Integer = 1 To (UBound(polycoords_TRAV) + 1) \ 2 - 1
                .Rows.Add(leg, radians_to_DMS(calcbearing(vertex(leg - 1), vertex(leg))), Format(calcdistance(vertex(leg - 1), vertex(leg)), "0.000"))
            Next
        End With
    End Sub

    Private Sub Button_points_Click(sender As Object, e As EventArgs) Handles Button_points.Click
        For index As Integer = 0 To (UBound(polycoords_TRAV) + 1) \ 2 - 1
            searchforpt(vertex(index))
        Next
    End Sub

    Private Sub Button_close_Click(sender As Object, e As EventArgs) Handles Button_close.Click
        Me.Close()
    End Sub

End Class

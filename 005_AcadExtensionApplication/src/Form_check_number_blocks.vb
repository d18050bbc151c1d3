Option Compare Text

''' <summary>
''' Checks the point numbers held by the survey point blocks of the drawing and lists every number
''' that more than one block carries, since points are kept by number.
''' </summary>
Public Class Form_check_number_blocks

    Private Sub Form_check_number_blocks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim counts As New SortedDictionary(Of Long, Integer)
        Dim blocks As Integer = 0
        For Each blockref As Object In getselection_of_surveypoints(True, "surveypoint*")
            Dim attributes As Object = blockref.GetAttributes
            For J As Integer = 0 To UBound(attributes)
                If attributes(J).TagString = "point_number" Then
                    Dim number As Long = Val(attributes(J).TextString)
                    If counts.ContainsKey(number) Then counts(number) += 1 Else counts.Add(number, 1)
                    blocks += 1
                End If
            Next
        Next
        With DataGridView_numbers
            .ColumnCount = 2
            .Columns(0).HeaderText = "Point Number"
            .Columns(1).HeaderText = "Blocks"
            For Each number As KeyValuePair(Of Long, Integer) In counts
                If number.Value > 1 Then .Rows.Add(number.Key, number.Value)
            Next
            Label_result.Text = blocks & " points checked, " & .Rows.Count & " numbers used more than once"
        End With
    End Sub

End Class

Option Compare Text

''' <summary>
''' Lists every code of the key file with its description and the number of points in the drawing
''' that use it, then the codes used in the drawing that the key file lacks.
''' </summary>
Public Class Form_keycode_summary

    Private Sub Form_keycode_summary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If all_pointsarray Is Nothing Then get_all_blockpts()
        Dim counts As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        If all_pointsarray IsNot Nothing Then
            For Each point As surveypoint In all_pointsarray.Values
                checkifstring(point.Rawdescription)
                If counts.ContainsKey(curcodeonly) Then counts(curcodeonly) += 1 Else counts.Add(curcodeonly, 1)
            Next
        End If
        With DataGridView_codes
            .ColumnCount = 3
            .Columns(0).HeaderText = "Code"
            .Columns(1).HeaderText = "Description"
            .Columns(2).HeaderText = "Points"
            If KEYRECORDS IsNot Nothing Then
                For Each record As keyrecord_structure In KEYRECORDS
                    If Len(record.code) > 0 Then
                        .Rows.Add(record.code, record.descr, If(counts.ContainsKey(record.code), counts(record.code), 0))
                        counts.Remove(record.code)
                    End If
                Next
            End If
            For Each unknown As KeyValuePair(Of String, Integer) In counts
                .Rows.Add(unknown.Key, "(not in key file)", unknown.Value)
            Next
        End With
    End Sub

End Class

''' <summary>
''' Dialog that loads its icon from an embedded resource when it opens and returns OK when the
''' insert-points button is clicked; the coordinate list's selection handler does nothing.
''' </summary>
Public Class Form_display_xml_data
    Private Sub Form_display_xml_data_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = New Icon(Me.GetType(), "StringerSurveyS.ico")

    End Sub

    Private Sub ListView_COORDINATES_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView_COORDINATES.SelectedIndexChanged

    End Sub

    Private Sub Button_InsertPoints_Click(sender As Object, e As EventArgs) Handles Button_InsertPoints.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it and returns OK to
        ' the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
End Class

''' <summary>
''' A form whose list box selection handler performs no action when the selection changes.
''' </summary>
Public Class form_listdata_form

    Private Sub Listbox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Listbox1.SelectedIndexChanged
    End Sub
End Class

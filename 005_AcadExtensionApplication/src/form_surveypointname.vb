''' <summary>
''' Hides itself after Button4 sets the shared flag proceedwithcopy to True or Button3 sets it to
''' False, so the caller reads that flag afterwards.
''' </summary>
Public Class form_surveypointname

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        proceedwithcopy = True
        Me.Hide()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        proceedwithcopy = False
        Me.Hide()
    End Sub
End Class

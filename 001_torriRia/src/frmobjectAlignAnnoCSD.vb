''' <summary>
''' The controller clsfrmobjectAlignAnnoCSD fills the lists, writes its data class into the controls by name
''' (getcontrollist), handles the buttons and reads the controls back.
''' </summary>
Public Class frmobjectAlignAnnoCSD
    Private Sub frmobjectAlignAnnoCSD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub
End Class

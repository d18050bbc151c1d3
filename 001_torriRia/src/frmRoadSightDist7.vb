''' <summary>
''' The controller clsfrmRoadSightDist7 fills the lists, writes its data class into the controls by name
''' (getcontrollist), handles the buttons and reads the controls back.
''' </summary>
Public Class frmRoadSightDist7
    Private Sub frmRoadSightDist7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub
End Class

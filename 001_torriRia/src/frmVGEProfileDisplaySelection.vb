''' <summary>
''' The controller clsfrmVGEProfileDisplaySelection writes one row per selected profile; only column 0
''' is read back.
''' </summary>
Public Class frmVGEProfileDisplaySelection
    Private Sub frmVGEProfileDisplaySelection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub
End Class

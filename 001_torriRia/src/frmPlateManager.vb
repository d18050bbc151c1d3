''' <summary>
''' The controller clsfrmPlateManager fills the site list and handles Add, Edit and Delete.
''' </summary>
Public Class frmPlateManager
    Private Sub frmPlateManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' The controller clsFRMRotateLabels fills the style list and handles Create, Pick and Draw.
''' </summary>
Public Class frmRotateLabels
    Private Sub frmRotateLabels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

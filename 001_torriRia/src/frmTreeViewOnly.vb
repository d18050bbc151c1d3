''' <summary>
''' clsfrmObjectPlanCSD builds the tree and the right-click menu and handles their events.
''' </summary>
Public Class frmTreeViewOnly
    Private Sub frmTreeViewOnly_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' The controller clsfrmpolylot fills the lists, writes the current lot and handles the buttons;
''' it saves the site when the form closes.
''' </summary>
Public Class frmPolyLot
    Private Sub frmPolyLot_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

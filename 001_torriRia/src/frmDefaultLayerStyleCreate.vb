Public Class frmDefaultLayerStyleCreate
    ' The settings class writes its values in (writeToForm) and reads them back (readFromForm).

    Private Sub frmDefaultLayerStyleCreate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>The parts a layer name can be built from; fills both order lists (terms not yet translated are left out).</summary>
    Public Sub New()
        InitializeComponent()
        For Each cbo As ComboBox In New ComboBox() {cboDIsplayOrderOne, cboDisplayOrderTwo}
            cbo.Items.AddRange(New String() {ts(111).t, ts(112).t, ts(113).t, "ModelName", "Road-Model", "Model-Road"}.Where(Function(s) s <> "").ToArray)
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

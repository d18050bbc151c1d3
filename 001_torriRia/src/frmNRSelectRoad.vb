''' <summary>
''' Load lists the given names and preselects the first, so OK works at once whenever a name exists.
''' OK does nothing without a selection, and a double-click goes through that same check.
''' </summary>
Public Class frmNRSelectRoad
    ''' <summary>The names to choose from; the caller reads ListBox1.SelectedItem after OK.</summary>
    Public list As List(Of String)

    Private Sub frmNRSelectRoad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        If list IsNot Nothing Then ListBox1.Items.AddRange(list.ToArray)
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        cmdOK.PerformClick()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

Public Class frmSideBdyClosest
    ''' <summary>
    ''' The lots near the picked point. On OK the selected one is moved to the front, since the
    ''' caller takes the first entry.
    ''' </summary>
    Public nearest As List(Of clsNearCodeLine)

    Private Sub frmSideBdyClosest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        lstNearest.Items.Clear()
        For Each item As clsNearCodeLine In nearest
            lstNearest.Items.Add(item.roadDisplayName & "   " & Trim(Format(item.offsetDistToPoint, "#####0.000")))
        Next
        If lstNearest.Items.Count > 0 Then lstNearest.SelectedIndex = 0
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim i As Integer = lstNearest.SelectedIndex
        If i < 0 Then Exit Sub
        Dim chosen As clsNearCodeLine = nearest(i)
        nearest.RemoveAt(i)
        nearest.Insert(0, chosen)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lstNearest_DoubleClick(sender As Object, e As EventArgs) Handles lstNearest.DoubleClick
        cmdOK.PerformClick()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

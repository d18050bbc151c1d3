''' <summary>
''' Dialog that answers OK or Cancel through DialogResult; its Zoom button zooms the drawing window
''' to extents and leaves the dialog open.
''' </summary>
Public Class frmZoomPanQuestion
    ''' <summary>The extents of the items the question is about; Zoom shows them.</summary>
    Public extents As clsMaxMin

    Private Sub cmdZoom_Click(sender As Object, e As EventArgs) Handles cmdZoom.Click
        ' With extents unset, Zoom does nothing.
        If extents Is Nothing Then Exit Sub
        clsACW.ZoomWindow(extents.xmin, extents.ymin, extents.xmax, extents.ymax)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

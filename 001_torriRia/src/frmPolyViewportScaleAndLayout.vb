''' <summary>
''' The controller clsfrmPolyViewportScaleAndLayout fills the lists and hides the form from its
''' Add and Cancel handlers, so the caller can still read it.
''' </summary>
Public Class frmPolyViewportScaleAndLayout
    Private Sub frmPolyViewportScaleAndLayout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub
End Class

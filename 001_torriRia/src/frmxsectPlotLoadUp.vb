''' <summary>
''' Form class whose Load event handler is empty, so loading adds no behavior.
''' </summary>
Public Class frmxsectPlotLoadUp

    Private Sub frmxsectPlotLoadUp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class

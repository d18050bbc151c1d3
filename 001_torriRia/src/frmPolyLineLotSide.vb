''' <summary>
''' Defines a Windows Form whose Load event handler runs no statements.
''' </summary>
Public Class frmPolyLineLotSide
    Private Sub frmPolyLineLotSide_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

End Class

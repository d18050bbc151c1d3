''' <summary>
''' The controller clsfrmPitToRoadData fills the lists, writes its data class into the controls by name
''' (getcontrollist), handles the buttons and reads the controls back.
''' </summary>
Public Class frmPitToRoadData
    Private Sub frmPitToRoadData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Set while the grid is changed from code, so CellEnter does not zoom.</summary>
    Public ignoreEvents As Boolean
End Class

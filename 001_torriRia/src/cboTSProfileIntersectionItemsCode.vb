Public Class cboTSProfileIntersectionItemsCode

    Private heads() As String
    Sub fillCombo(ByRef cbo As ComboBox)
        Dim x As Integer
        cbo.Items.Clear()
        ' The blank first item makes the combo index equal the heads slot, so index 4 is
        ' Elevation.
        cbo.Items.Add("    ")
        For x = 1 To UBound(heads)
            On Error Resume Next
            cbo.Items.Add(heads(x))
        Next
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' this is the size of the array, so we must match the number of fields!!!!!!
        ReDim heads(4)
        ' These labels are fixed text, not taken from ts, and slot 0 is never read.
        heads(1) = "Side road name"
        heads(2) = "Side road chainage"
        heads(3) = "Main road chainage"
        heads(4) = "Elevation"
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

End Class

''' <summary>
''' Only the list of road combos is used from this form: comboType names the comboDict entry
''' that holds the roads (entry 2, the one the other lot panels fill their road lists from).
''' </summary>
Public Class frmComboRoadPick
    Inherits System.Windows.Forms.Form

    Public Enum comboType
        roadChoice = 2
    End Enum
End Class

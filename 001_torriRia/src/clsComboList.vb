''' <summary>
''' The combo option lists of a form, each named by the control it fills.
''' </summary>
Public Class clsComboList
    Public list As New List(Of clsComboOptions)

    ''' <summary>The options of the named control (case ignored), or Nothing.</summary>
    Public Function find(ByVal controlName As String) As clsComboOptions
        For Each combo As clsComboOptions In list
            If String.Equals(Trim(combo.controlName), Trim(controlName), StringComparison.OrdinalIgnoreCase) Then Return combo
        Next
        Return Nothing
    End Function
End Class

''' <summary>
''' Holds a shared list; count gives its last index, -1 when empty.
''' </summary>
Public Class class_to_remove_forms
    Public Shared stringerform As ArrayList = New ArrayList
    Public Shared Function count() As Integer
        Return class_to_remove_forms.stringerform.Count - 1
    End Function
End Class

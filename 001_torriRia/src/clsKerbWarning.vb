''' <summary>
''' Process-wide shared kerb update list; clear swaps in a new empty list.
''' </summary>
Public Class clsKerbWarning
    Public Shared kerbupdatelist As New ArrayList

    Public Shared Function Count() As Integer
        Count = kerbupdatelist.Count
    End Function

    Public Shared Sub clear()
        kerbupdatelist = New ArrayList
    End Sub


End Class

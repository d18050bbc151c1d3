''' <summary>
''' Shared, process-wide list of error forms, with Count reporting its size.
''' </summary>
Public Class clsErrorFormsCollection

    Public Shared ErrorForms As ArrayList = New ArrayList

    Sub New()

    End Sub


    Shared Function Count() As Integer
        Count = ErrorForms.Count
    End Function

End Class

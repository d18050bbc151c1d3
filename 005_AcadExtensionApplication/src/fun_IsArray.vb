Module fun_IsArray

    ''' <summary>
    ''' Returns True only when UBound succeeds; for Nothing or a non-array, it returns False.
    ''' </summary>
    Public Function IsArrayInitialized(ByRef AnArray As Object) As Boolean
        On Error Resume Next

        ' Attempt to get the UBound of the array.
        Dim ub As Integer
        ub = UBound(AnArray)

        ' See if there was an error.
        IsArrayInitialized = (Err.Number = 0)

    End Function

End Module

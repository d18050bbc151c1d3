''' <summary>
''' Holds text inserts and finds the first one that matches a profile number. The positional search
''' returns the first insert whose point lies below the given y; it does not use x.
''' </summary>
Public Class clsLayoutText1
    Public inserts As New List(Of clsLayoutText0)
    Public Function search(ByVal x As Double, ByVal y As Double) As clsLayoutText0
        For Each j In inserts
            If y > j.insertPoint.y Then
                Return j
            End If
        Next
        Return Nothing
    End Function
    Public Function search(ByVal profileNum As Integer) As clsLayoutText0
        For Each j In inserts
            If profileNum = j.profileID Then
                Return j
            End If
        Next
        Return Nothing
    End Function

End Class

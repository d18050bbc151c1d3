' Groups layer rows into named templates and looks a template up by name.
Option Compare Text
Public Class clsUnstableTemplate1
    Public unstable As New List(Of clsUnstableTemplate0)
    Public name As String
    Public cutCode As String = ""
    Public fillCode As String = ""

End Class
Public Class clsUnstableTemplate2
    Public unstableList As New List(Of clsUnstableTemplate1)

    ''' <summary>
    ''' Returns the first template whose name matches, ignoring case, or Nothing when none does.
    ''' </summary>
    Public Function findTemplate(ByVal name As String) As clsUnstableTemplate1

        name = UCase(name)

        For Each ta In unstableList
            If name = ta.name Then
                findTemplate = ta
                Exit Function
            End If
        Next ta
        Return Nothing
    End Function

End Class

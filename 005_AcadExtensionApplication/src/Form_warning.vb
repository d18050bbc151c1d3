''' <summary>
''' Declares an empty form class with no members of its own.
''' </summary>
Friend Class Form_warning
End Class

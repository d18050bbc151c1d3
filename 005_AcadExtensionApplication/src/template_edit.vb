''' <summary>
''' Declares an empty Friend class that holds no members or behaviour.
''' </summary>
Friend Class template_edit
End Class

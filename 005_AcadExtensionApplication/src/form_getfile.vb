''' <summary>
''' Declares the form_getfile class with an empty body.
''' </summary>
Friend Class form_getfile
End Class

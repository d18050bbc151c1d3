''' <summary>
''' An empty class that declares no members or behaviour.
''' </summary>
Public Class licenceClass

End Class

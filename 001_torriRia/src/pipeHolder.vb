''' <summary>
''' Pairs one pipe size with the name of its class.
''' </summary>
Public Class pipeHolder
    Public dClass As String
    Public pipe As IPipeType
End Class

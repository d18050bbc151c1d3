''' <summary>
''' Holds a list of pipes, which the constructor creates empty.
''' </summary>
Public Class clsDrPipeCollectionDISCARD
    Public dspipes As List(Of clsDrPipeDISCARD)

    Sub New()
        dspipes = New List(Of clsDrPipeDISCARD)
    End Sub
End Class

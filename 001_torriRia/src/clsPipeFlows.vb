''' <summary>
''' Holds a pipe's flow, velocity and owner, and the constructor creates all four hgl points so that
''' none starts as Nothing.
''' </summary>
Public Class clsPipeFlows
    Public parent As clsDrainPipes
    Public flow As Double
    Public velocity As Double
    Public hgl(3) As clsXYPoint
    Public Sub New()
        Dim idx As Integer
        For idx = 0 To 3 Step 1
            hgl(idx) = New clsXYPoint
        Next
    End Sub
End Class

''' <summary>
''' Holds one joining pipe and where it meets the host pipe.
''' </summary>
Public Class clsConnections
    Public distanceFromDS As Double
    Public chainage As Double
    Public pipe As clsDrainPipeOnBranch
End Class

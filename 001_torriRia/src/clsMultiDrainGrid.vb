''' <summary>
''' Holds a multi-leg drain profile as rows of leg width, depth, check, minimum depth, label and
''' plot flag.
''' </summary>
Public Class clsMultiDrainGrid
    Public drainGrid(0) As clsMultiDrainGridOneLine
End Class

Public Class clsMultiDrainGridOneLine
    Public width As Double
    Public depth As Double
    Public check As Integer
    Public minDepth As Double
    Public Label As String
    Public plot As String
End Class

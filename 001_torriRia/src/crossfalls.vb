''' <summary>
''' Holds one crossfall object, an initially empty crossfall list, and a date stamp.
''' </summary>
Public Class crossfalls
    Public xfall As clsfrmxsectplotXfalls15
    Public xfallList As List(Of clsfrmXsectPlotXfall1) = New List(Of clsfrmXsectPlotXfall1)
    Public dateStamp As String

End Class

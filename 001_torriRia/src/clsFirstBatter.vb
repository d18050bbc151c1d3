''' <summary>
''' The first batter of a section side. Sections only hold it so far; nothing reads it.
''' </summary>
Public Class clsFirstBatter
End Class

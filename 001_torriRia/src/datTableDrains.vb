''' <summary>
''' The table drain and the verge of a section side. Sections only hold them so far; nothing reads
''' a field of either.
''' </summary>
Public Class datTableDrains
End Class

Public Class datVerges
End Class

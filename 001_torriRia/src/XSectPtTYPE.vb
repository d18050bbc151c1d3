''' <summary>
''' A cross-section point (left, right or centre) and the extents of a section, as the section
''' report routines declare them. Nothing reads a field of either yet.
''' </summary>
Public Class XSectPtTYPE
End Class

Public Class maxMinTYPE
End Class

''' <summary>
''' Wraps an array of coordinate records, unallocated until assigned.
''' </summary>
Public Class clsSubGradeArrayXYZ
    Public pts() As xyzCodeTYPE
End Class

' Groups a name with found, old and new alignment objects; holds no behaviour.
Option Strict Off
Option Explicit On

Public Class clsAlignmentUpdates
    Public name As String
    Public foundAlignment As clsMyAlignment
    Public oldAlignment As clsMyAlignment
    Public newAlignment As clsMyAlignment
End Class

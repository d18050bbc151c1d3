' Holds one label entity's handle, layer, type code, text, point and linked cache record.
Imports Teigha.DatabaseServices

Public Class clsLabelObjects0
    Public handle As Int64
    Public layer As String
    Public oType As String
    Public textString As String
    Public x As Double
    Public y As Double
    Public isCSDLabel As Boolean
    Public CSDRecord As clsTalriLor
End Class

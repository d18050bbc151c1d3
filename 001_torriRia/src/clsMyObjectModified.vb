''' <summary>
''' Plain holder for a modified entity's handle, type, layout and cache.
''' </summary>
Public Class clsMyObjectModified
    Public hanldeId As Long
    Public Etype As String
    Public layoutname As String
    Public csdVPID As String

    Public cache As clsAutocadEntities
End Class

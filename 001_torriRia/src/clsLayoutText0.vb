''' <summary>
''' Records one text insert with its road, profile, page, point and object.
''' </summary>
Public Class clsLayoutText0
    Public roadID As Integer
    Public profileID As Integer
    Public pageNum As Integer
    Public insertPoint As New clsXYPoint
    Public objid As clsTalriLor

End Class

''' <summary>
''' Plain record for one surface: its name, a clsDelaunay surface, DTM labelling, file path, GUID
''' and status flags, with no methods.
''' </summary>
Public Class clsSurfaceType
    Public name As String
    Public deleted As Boolean

    Public surface As clsDelaunay
    Public dataRead As Boolean
    Public dtmLabels As clsDTMLabelling
    Public isC3d As Boolean
    Public c3dNum As Integer
    Public GUID As String
    Public baseFilePath As String
    Public isReadOnly As Boolean
    Public isImported As Boolean
    Public isDummy As Boolean
End Class

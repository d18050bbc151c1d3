''' <summary>
''' Record of one drawing entity's tag: position, text, layer, extents, type, handle and Teigha
''' ObjectId.
''' </summary>
Public Class clsTags
    Public x As Double
    Public y As Double
    Public tagText As String
    Public layer As String
    Public ext As Teigha.DatabaseServices.Extents3d
    Public objectType As String
    Public objectHandle As String
    Public objectID As Teigha.DatabaseServices.ObjectId
End Class

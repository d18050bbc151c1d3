''' <summary>
''' Builds per-drawing folder paths under rootFolder and creates each level if it is absent.
''' dataFolder returns rootFolder followed by the drawing name plus "-CSDData". roadFolder adds
''' ROADS beneath that. Each segment passes through pbFixed before it is extended or returned.
''' </summary>
Public Class clsFileNames
    Public rootFolder As String
    Public commonFolder As String
    Public Function roadFolder(drawingName As String) As String
        Dim retval As String

        retval = dataFolder(drawingName)
        retval = pbFixed(retval) & "ROADS"
        retval = pbFixed(retval)
        My.Computer.FileSystem.CreateDirectory(retval)

        Return retval
    End Function
    Public Function dataFolder(drawingName As String)
        Dim retval As String

        retval = pbFixed(rootFolder)
        My.Computer.FileSystem.CreateDirectory(retval)
        retval &= drawingName & "-CSDData"
        retval = pbFixed(retval)
        My.Computer.FileSystem.CreateDirectory(retval)

        Return retval
    End Function
End Class

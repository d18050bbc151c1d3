''' <summary>
''' The special pipe fittings, one stored line each, kept in the drawing's data folder or, when
''' isGlobal, in the common folder.
''' </summary>
Public Class clsFittingSpecial1
    Public isGlobal As Boolean
    Public list As New List(Of String)

    Public Function filename() As String
        If isGlobal Then Return pbFixed(zdat.filePaths.commonFolder) & "PipeFittingSpecials.fit"
        Return pbFixed(zdat.filePaths.datafolder) & "PipeFittingSpecials.fit"
    End Function

    ''' <summary>A blank name reads the global or drawing file, chosen by isGlobal.</summary>
    Public Sub READ(ByVal readName As String)
        If Trim(readName) = "" Then readName = filename()
        list.Clear()
        If Not PBFileExists(readName) Then Exit Sub
        For Each line In System.IO.File.ReadAllLines(readName)
            If Trim(line) <> "" Then list.Add(line)
        Next
    End Sub

    Public Sub write(ByVal saveName As String)
        If Trim(saveName) = "" Then saveName = filename()
        System.IO.File.WriteAllLines(saveName, list)
    End Sub
End Class

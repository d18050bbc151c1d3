' Writes four fixed build-description lines to VersionDetails.txt in the temp directory, adding
' them to the same list on each call.
Imports System.IO
Public Class clsCurrentVersionDetails
    Dim verdetails As List(Of String) = New List(Of String)
    Public Sub writedetails()
        verdetails.Add("-64")
        verdetails.Add("Build 64-2000")
        verdetails.Add("c3d-mars-2015")
        verdetails.Add("Compiled 28-5-2018 a new day")
        System.IO.File.WriteAllLines(pbFixed(zdat.filePaths.tempDirectory) & "VersionDetails.txt", verdetails.ToArray)
    End Sub
End Class

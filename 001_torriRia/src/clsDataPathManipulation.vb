' Derives a job's container, data and temp folders from a path that may or may not end in
' AdvRoads-10. passInPath must run first: it splits the path into segments that end with
' AdvRoads-10, and each getter joins all but that last segment.
Option Compare Text

Imports torriRia.modPublics

Public Class clsDataPathManipulation
    Private passedInDataPath As String
    Private advRoadsFolderInPath As Boolean
    Private dataSplit() As String
    Public Function returnDataFolder() As String
        ' Until passInPath runs, the field is Nothing, which VB treats as equal to "", so each
        ' getter returns an empty string.
        If passedInDataPath = "" Then
            Return ""
        End If
        Dim retVal As String = returnContainerFolder()
        retVal &= "AdvRoads-10\"
        Return retVal
    End Function
    Public Function returnTempPath() As String
        If passedInDataPath = "" Then Return ""
        Dim retVal As String = returnContainerFolder()
        retVal &= "Temp\"
        Return retVal
    End Function

    Public Function returnContainerFolder() As String
        Dim retVal As String = ""
        If passedInDataPath = "" Then
            Return ""
        End If
        ' Skips the final AdvRoads-10 segment and blank ones; e.g. C:\Jobs\Road1\AdvRoads-10 gives
        ' C:\Jobs\Road1\.
        For i = 0 To UBound(dataSplit) - 1
            If Trim(dataSplit(i)) <> "" Then retVal &= dataSplit(i) & "\"
        Next i
        Return retVal
    End Function
    Public Sub passInPath(ByRef pathName As String)
        passedInDataPath = pathName
        passedInDataPath = Replace(passedInDataPath, "/", "\")
        dataSplit = Split(passedInDataPath, "\")
        Dim endinteger As Integer

        ' Drops trailing empty segments left by a closing slash, so the name check below sees the
        ' last real folder.
        Do
            endinteger = UBound(dataSplit)
            If Trim(dataSplit(endinteger)) <> "" Then Exit Do
            endinteger -= 1
            ReDim Preserve dataSplit(endinteger)
        Loop

        advRoadsFolderInPath = True
        If UCase(dataSplit(endinteger)) <> "ADVROADS-10" Then
            ReDim Preserve dataSplit(endinteger + 1)
            dataSplit(endinteger + 1) = "AdvRoads-10"
            advRoadsFolderInPath = False
        End If
    End Sub
End Class

' Returns the label for a road from SuperCode.txt lines of the form road,label, matched
' case-insensitively. "C.L." is returned when the file is missing or empty, or when no line
' matches.
Option Compare Text
Public Class clsProfileSuperLabel
    Public Function returnLabel(ByRef roadName As String) As String
        Dim source As New clsReadTextFile
        Dim result(0) As String
        Dim i As Integer
        Dim testAR() As String


        source.fileName = zdat.filePaths.datafolder & "SuperCode.txt"

        If Not PBFileExists(source.fileName) Then Return "C.L."

        Call source.readInFile(result)

        If UBound(result) = 0 Then
            Return "C.L."
        End If


        ' Starts at 1, so result(0) is never tested; the first matching line wins.
        For i = 1 To UBound(result)
            testAR = Split(result(i), ",")
            If UBound(testAR) >= 1 AndAlso UCase(roadName) = Trim(UCase(testAR(0))) Then
                Return UCase(Trim(testAR(1)))
            End If
        Next

        Return "C.L."
    End Function

End Class

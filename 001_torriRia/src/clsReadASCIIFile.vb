' Reads the text file named by fileName into a String array. Each line goes in its own element,
' starting at index 1, and lines that are empty or only whitespace can be dropped.
Option Compare Text

Public Class clsReadASCIIFile
    Public fileName As String
    Public ignoreBlankLines As Boolean

    Private Sub Class_Initialize_Renamed()
        fileName = "AAA.garbage"
        ignoreBlankLines = False
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub readInFile(ByRef data() As String)
        Dim fl As clsMyFileRead, s As String, index As Integer

        ' A missing file leaves data with one empty element at index 0, the same shape an empty
        ' file gives.
        ReDim data(0)
        If PBFileExists(fileName) Then
            fl = New clsMyFileRead(fileName)
        Else
            Exit Sub
        End If

        fl.setEof = True
        index = 0
        ReDim data(500)
        Do Until fl.eof()
            s = fl.lineInput
            If ignoreBlankLines Then
                If Trim(s) = "" Then
                    GoTo nextone
                Else
                    GoTo notBlank
                End If
            End If
notBlank:
            index = index + 1
            If index > UBound(data) Then ReDim Preserve data(index + 500)
            data(index) = s
nextone:
        Loop
        ' Trims the 500-slot growth buffer so that UBound(data) equals the number of lines kept.
        ReDim Preserve data(index)
    End Sub
End Class

' Reads a text file line by line into a string array through clsMyFileRead, optionally dropping
' blank lines. fileName must be set before readInFile, since the constructor only puts in a
' placeholder. If the file is missing, a message is shown and data is left untouched.
Option Compare Text

Public Class clsReadTextFile
    Public fileName As String
    Public ignoreBlankLines As Boolean
    Private Sub Class_Initialize_Renamed()
        fileName = "AAA.garbage"
        ignoreBlankLines = False
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    '************************************************************************************
    Public Sub readInFile(ByRef data() As String)
        ' reads in file into an array 
        Dim fred As clsMyFileRead
        Dim wirra As String
        Dim noLines As Integer

        If Not PBFileExists(fileName) Then
            getMess1 = GETTEXT(3427, "Can't find file")
            MsgBox(getMess1 & " " & fileName)
            Exit Sub
        End If

        fred = New clsMyFileRead(fileName)
        fred.setEof = True
        noLines = 0
        ' Lines go in from index 1, so data(0) stays empty. The array grows by 500 slots whenever
        ' it fills and is trimmed to noLines after the loop, so three lines give UBound 3.
        ReDim data(500)
        Do While fred.eof = False
            wirra = fred.lineInput
            If ignoreBlankLines Then
                If Trim(wirra) = "" Then
                    Continue Do
                End If
            End If
            noLines = noLines + 1
            If noLines > UBound(data) Then
                ReDim Preserve data(noLines + 500)
            End If
            data(noLines) = wirra
        Loop
        ReDim Preserve data(noLines)

    End Sub
End Class

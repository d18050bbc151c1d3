' Loads a whole text file into memory as an array of lines, then hands lines out one by one
' through lineInput and readDouble, which share one cursor that starts before the first line. open
' first asks lookupLockFile for a lock handle and reads under clsLockFileHelper when one is
' returned; otherwise, like openNoLock, it reads directly. useANSIIFileRead must be set before
' opening to choose readFileAsUtf8 over File.ReadAllLines, and setEof decides whether running out
' of lines raises the eof flag or throws.
Option Compare Text
Imports System.IO
Public Class clsMyFileRead
    Private data() As String
    Private counter As Integer
    Dim _eof As Boolean
    Public setEof As Boolean
    Public useANSIIFileRead As Boolean

    Sub New()
        counter = -1
        ReDim data(0)
        _eof = False
    End Sub
    Sub New(fileName As String)
        counter = -1
        ReDim data(0)
        _eof = False

        Call open(fileName)
    End Sub

    Public Sub open(fName As String)
        Dim tHandle As String
        Try
            ' Any failure while looking up the lock counts as no lock, so the file is then read
            ' without one.
            tHandle = lookupLockFile(fName, "")
        Catch ex As Exception
            tHandle = ""
        End Try
        If Trim(tHandle) <> "" Then
            ' Loops until LockAcquire succeeds. Exit Do runs after a successful read; a failed
            ' read throws out of the loop.
            Do
                Using utility As New clsLockFileHelper(tHandle)
                    If utility.LockAcquire(16) Then


                        Try
                            If useANSIIFileRead = True Then
                                data = readFileAsUtf8(fName)
                            Else
                                data = System.IO.File.ReadAllLines(fName)
                            End If
                        Catch ex As Exception
                            ' In the locked path a read error is shown and then passed on to the
                            ' caller.
                            MsgBox("File read error " & fName, MsgBoxStyle.OkOnly, "Civil Site Design")
                            debugPrintException(ex)
                            Throw
                        End Try
                        Exit Do


                    End If
                End Using
            Loop
        Else

            Try
                If useANSIIFileRead = True Then
                    data = readFileAsUtf8(fName)
                Else
                    data = System.IO.File.ReadAllLines(fName)
                End If
            Catch ex As Exception
                Throw
            End Try
        End If
    End Sub
    Public Sub openNoLock(fName As String)
        Try
            If useANSIIFileRead = True Then
                data = readFileAsUtf8(fName)
            Else
                data = System.IO.File.ReadAllLines(fName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' With setEof on, eof turns true as the last line is returned, not on the call after: for
    ''' three lines, the third call returns data(2) and sets it. Past the end it returns an empty
    ''' string, or throws when setEof is off.
    ''' </summary>
    Function lineInput() As String
        counter += 1
        If counter <= UBound(data) Then
            lineInput = data(counter)
            If counter = UBound(data) Then
                If setEof = True Then
                    _eof = True
                End If
            End If
        Else
            lineInput = ""
            If setEof = True Then
                _eof = True
            Else
                Throw New Exception("File error")
            End If
        End If
    End Function

    Public Function eof() As Boolean
        eof = _eof
    End Function
    Function readDouble() As Double
        counter += 1
        If counter <= UBound(data) Then
            ' Val turns non-numeric text into 0; unlike lineInput, this never sets eof, even on
            ' the last line.
            readDouble = Val(data(counter))
        Else
            Throw New Exception("File error")
        End If
    End Function
End Class

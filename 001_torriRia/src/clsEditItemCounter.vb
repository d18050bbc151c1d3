''' <summary>
''' Hands out a rising edit number that survives restarts. The first read loads the last value from
''' EditCounter.txt in the data folder. Every read then adds one, returns the new value and writes
''' it back. A missing, empty or unreadable file, or a failed write, is ignored, so counting starts
''' again from 1.
''' </summary>
Public Class clsEditItemCounter
    Private _counter As Integer
    Private dataRead As Boolean = False
    Public ReadOnly Property itemCounter As Integer
        Get
            If dataRead = False Then
                dataRead = True
                Try
                    Dim rLines() As String = System.IO.File.ReadAllLines(pbFixed(zdat.filePaths.datafolder) & "EditCounter.txt")
                    _counter = Val(rLines(0))
                Catch ex As Exception

                End Try

            End If

            _counter += 1
            itemCounter = _counter

            Dim wLines(0) As String
            wLines(0) = _counter.ToString

            Try
                System.IO.File.WriteAllLines(pbFixed(zdat.filePaths.datafolder) & "EditCounter.txt", wLines)
            Catch ex As Exception

            End Try


        End Get
    End Property
End Class

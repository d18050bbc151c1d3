''' <summary>
''' Records named time intervals in milliseconds with GetTickCount. start sets the name and clock,
''' and endEvent logs "name  elapsed". endEvent also restarts the clock, so repeated calls log
''' back-to-back intervals under the same name. saveTimeToFile writes the log to a file named with a
''' shared counter and then empties it.
''' </summary>
Public Class clsTiming
    Private timeList As List(Of String) = New List(Of String)
    Private startTime As Integer
    Private aname As String

    Private Declare Function GetTickCount Lib "kernel32" () As Integer

    Public Sub New()
        startTime = GetTickCount()
    End Sub
    Public Sub clear()
        timeList = New List(Of String)
    End Sub

    Public Sub start(ByVal name As String)
        aname = name
        startTime = GetTickCount()
    End Sub
    Public Sub endEvent()
        Dim elapsed As Integer = GetTickCount() - startTime
        startTime = GetTickCount()
        timeList.Add(aname + "  " + elapsed.ToString)
    End Sub

    Public Sub saveTimeToFile(ByVal prefix As String)
        zdat.insideCounter += 1
        Dim fnum As String = pbFixed(zdat.filePaths.datafolder) + "A-" + prefix + "-timing-" + zdat.insideCounter.ToString + ".txt"
        IO.File.WriteAllLines(fnum, timeList.ToArray)
        timeList = New List(Of String)

    End Sub
End Class

' Keeps a watch list of road and chainage entries, which it loads once from WatchList.ard in the
' data folder, writes back to that file, and queries through chainageWatched. Entries sit in data
' from index 1 onward and index 0 is unused, so UBound(data) equals the entry count. Each entry is
' a comma-separated line whose first three fields are road name, chainage and a YES flag.
Option Compare Text
Public Class clsChainageWatch

    Public checkOn As Boolean

    Private Sub Class_Initialize_Renamed()
        ' Initialize the variables

        checkOn = False
        dataRead = False
        ReDim data(0)

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Public data() As String
    Dim dataRead As Boolean
    Public Sub readFromFile()
        ' dataRead is set before the file check, so a missing file is not looked for again on
        ' later calls.
        If dataRead = True Then Exit Sub
        dataRead = True
        Dim mySet As clsMyFileRead
        Dim fileName As String
        Dim rangeStart As Double
        Dim nrRows As Integer
        Dim i As Integer
        Dim read As String
        fileName = zdat.filePaths.datafolder & "WatchList.ard"
        If PBFileExists(fileName) = False Then Exit Sub
        mySet = New clsMyFileRead(fileName)
        ' The header order (range start, row count, checkOn) must match writeToFile. The range
        ' start read here is discarded.
        fileGetASC(mySet, rangeStart)
        fileGetASC(mySet, nrRows)
        fileGetASC(mySet, checkOn)

        ReDim data(nrRows)

        For i = 1 To nrRows
            getFromfile(mySet, read)
            data(i) = read
        Next
    End Sub
    Public Sub writeToFile()
        Dim i As Integer
        Dim fileName As String = zdat.filePaths.datafolder & "WatchList.ard"
        Dim mySet As New List(Of String)
        Dim rangeStart As Double

        Dim nrRows As Integer
        ' The range start is always written as 50. The header follows the order that readFromFile
        ' expects.
        rangeStart = 50
        filePutASC(mySet, rangeStart)


        nrRows = UBound(data)
        filePutASC(mySet, nrRows)

        filePutASC(mySet, checkOn)

        For i = 1 To UBound(data)
            putToFile(mySet, data(i))
        Next

        ' WriteAllLines replaces any existing file completely.
        System.IO.File.WriteAllLines(fileName, mySet.ToArray())

    End Sub
    Public Function chainageWatched(ByRef roadName As String,
                                    ByRef chainage As Double) As Boolean
        Dim i As Integer
        Dim read As String
        Dim bits() As String
        ' Each entry needs at least three fields, otherwise bits(2) throws. An empty list (UBound
        ' 0) skips the loop and returns False.
        For i = 1 To UBound(data)
            read = data(i)
            bits = Split(read, ",")
            If UCase(bits(2)) = "YES" Then
                If UCase(bits(0)) = UCase(roadName) Then
                    ' Chainages match within 0.002. For example, 100.0015 matches an entry of 100
                    ' but 100.002 does not. The road name comparison ignores case.
                    If Math.Abs(chainage - Val(bits(1))) < 0.002 Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
End Class

' Reads per-road cross-section numbering tables from the data folder and looks up a section number
' by road name plus either chainage or plan position. readData lists each file matching
' "*.SetOutChNumber.txt" and builds one clsXsectNumOneRoad per file. Each of those takes its road
' name from the file name and parses every line into a clsXsectNumOneItem. Both arrays are used
' from index 1 and slot 0 is left empty, so a lookup before readData returns "". Option Compare
' Text makes road-name matching case-insensitive.
Option Compare Text

Public Class clsXsectNumCollection
    Dim numbering() As clsXsectNumOneRoad
    Sub New()
        ReDim numbering(0)
    End Sub

    Public Sub readData()
        Dim files() As String
        Dim ii As Integer
        Dim tFileName As String
        Dim i As Integer
        Dim filespec As String
        filespec = zdat.filePaths.datafolder + "*.SetOutChNumber.txt"
        loadDirectory(filespec, files)
        ReDim numbering(UBound(files))

        ' Files are taken from index 1, so whatever loadDirectory leaves in files(0) is not read,
        ' which matches the 1-based numbering array.
        For i = 1 To UBound(files)
            numbering(i) = New clsXsectNumOneRoad
            tFileName = zdat.filePaths.datafolder & files(i)
            numbering(i).readInData(tFileName, files(i))
        Next
    End Sub
    Public Function returnNumberByChainage(ByRef roadName As String, ByRef chainage As Double) As String
        Dim i As Integer
        ' The first road whose name matches wins, and its answer is returned even when it is "",
        ' so an unknown road and an unmatched chainage both give "".
        For i = 1 To UBound(numbering)
            If roadName = numbering(i).roadName Then
                Return numbering(i).findXsectNumByChainage(chainage)
            End If
        Next
        Return ""
    End Function
    Public Function returnNumberByXY(ByRef roadName As String, ByRef x As Double, ByRef y As Double) As String
        Dim i As Integer
        For i = 1 To UBound(numbering)
            If roadName = numbering(i).roadName Then
                Return numbering(i).findXsectNumByXY(x, y)
            End If
        Next
        Return ""
    End Function
End Class
Public Class clsXsectNumOneItem
    Public chainage As Double
    Public x As Double
    Public y As Double
    Public z As Double
    Public NumberString As String

    ''' <summary>
    ''' Each line needs at least five comma-separated fields in the order chainage, x, y, z, number;
    ''' Val turns a non-numeric field into 0 rather than failing.
    ''' </summary>
    Public Sub breakString(ByRef tStr As String)
        Dim strBits() As String
        strBits = Split(tStr, ",")
        chainage = Val(strBits(0))
        x = Val(strBits(1))
        y = Val(strBits(2))
        z = Val(strBits(3))
        NumberString = Trim(strBits(4))
    End Sub
End Class
Public Class clsXsectNumOneRoad
    Dim numberingData() As clsXsectNumOneItem
    Public roadName As String
    Public Sub readInData(ByRef fileName As String, ByRef troadName As String)
        Dim inFile As New clsReadTextFile
        Dim ii As Integer
        inFile.fileName = fileName
        inFile.ignoreBlankLines = True
        Dim lines() As String
        Dim i As Integer
        Dim tPos As Integer
        ' InStr follows Option Compare Text, so the upper-cased name still matches the mixed-case
        ' suffix; for "Main.SetOutChNumber.txt" tPos is 5 and roadName becomes "Main".
        tPos = InStr(UCase(troadName), ".SetOutChNumber.txt")
        roadName = Mid(troadName, 1, tPos - 1)
        inFile.readInFile(lines)
        ReDim numberingData(UBound(lines))

        For i = 1 To UBound(lines)
            numberingData(i) = New clsXsectNumOneItem
            numberingData(i).breakString(lines(i))
        Next
    End Sub
    Public Function findXsectNumByChainage(ByRef chainage As Double) As String
        Dim i As Integer
        For i = 1 To UBound(numberingData)
            ' Matching uses an absolute tolerance of 0.001, so a stored chainage of 120.0004
            ' answers a query for 120; the first qualifying line is returned.
            If Math.Abs(numberingData(i).chainage - chainage) < 0.001 Then
                Return numberingData(i).NumberString
            End If
        Next
        Return ""
    End Function
    Public Function findXsectNumByXY(ByRef x As Double, ByRef y As Double) As String
        Dim i As Integer
        For i = 1 To UBound(numberingData)
            If Math.Abs(numberingData(i).x - x) < 0.001 And Math.Abs(numberingData(i).y - y) < 0.001 Then
                Return numberingData(i).NumberString
            End If
        Next
        Return ""
    End Function

    Sub New()
        ReDim numberingData(0)
    End Sub
End Class

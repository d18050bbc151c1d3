' Maps a text size to a circle radius through a 1-based table of size ranges. The constructor
' loads five built-in rows. The first lookup calls readData, which replaces all rows with the
' lines of textCircleSize.txt in the common folder when that file exists.
Option Compare Text

Public Class zclsTextCircleSize
Private Structure sizeLookup
    Dim textSize1 As Double
    Dim textSize2 As Double
    Dim circleRadius2 As Double
End Structure
Dim lookup() As sizeLookup
Dim dataRead As Boolean

Public Sub New()
    Class_Initialize()
End Sub

Private Sub Class_Initialize()
    dataRead = False
    ' Indices 0–5 are created; row 0 stays zero and is never searched.
    ReDim lookup(5)
    With lookup(1)
        .textSize1 = 0
        .textSize2 = 1
        .circleRadius2 = 2.2
    End With
    With lookup(2)
        .textSize1 = 1
        .textSize2 = 2
        .circleRadius2 = 3.2
    End With
    With lookup(3)
        .textSize1 = 2
        .textSize2 = 3
        .circleRadius2 = 4.2
    End With
    With lookup(4)
        .textSize1 = 3
        .textSize2 = 4
        .circleRadius2 = 5.2
    End With
    With lookup(5)
        .textSize1 = 4
        .textSize2 = 100
        .circleRadius2 = 6.2
    End With
End Sub
''' <summary>
''' Returns the radius of the first row that inBetweenWithTolerance accepts for textSize, with a
''' tolerance of 0.001. If no row matches, it falls back to the last row's radius.
''' </summary>
Public Function circleRadiusIs(ByRef textSize As Double) As Double
    readData()
    Dim idx As Integer

    For idx = 1 To UBound(lookup)
        If inBetweenWithTolerance(textSize, lookup(idx).textSize1, lookup(idx).textSize2, 0.001) Then
            Return lookup(idx).circleRadius2
        End If
    Next
    Return lookup(UBound(lookup)).circleRadius2

End Function
Public Sub readData()

    Dim tr() As String
    Dim fileData() As String
    Dim idx As Integer
    Dim trData() As String

    ' The flag is set before the file check, so a missing file is looked for only once and the
    ' current rows stay in use.
    If dataRead = True Then Exit Sub
    dataRead = True

    Dim fileName As String

    fileName = zdat.filePaths.commonFolder & "textCircleSize" & ".txt"

    If PBFileExists(fileName) = False Then Exit Sub
    fileData = System.IO.File.ReadAllLines(fileName)
    ' The lines are shifted into tr starting at index 1 to match the table's 1-based rows. An
    ' empty file leaves only row 0, so every lookup then returns 0.
    ReDim tr(UBound(fileData) + 1)
    For idx = 1 To UBound(tr)
        tr(idx) = fileData(idx - 1)
    Next

    'read in the data
    ReDim lookup(UBound(tr))
    ' Each line becomes one row of size-from, size-to and radius. Because lookup was resized
    ' without keeping its values, a line with fewer than three values leaves the missing ones at
    ' 0.
    For idx = 1 To UBound(tr)
        On Error Resume Next
        trData = Split(tr(idx), ",")
        On Error Resume Next
        With lookup(idx)
            .textSize1 = Val(trData(0))
            .textSize2 = Val(trData(1))
            .circleRadius2 = Val(trData(2))
        End With
    Next idx
End Sub
End Class

' Loads chainage ranges per road from bridges.txt in the data folder, then answers whether a given
' road and chainage falls inside any of those ranges. readInData must run before excludesection
' for the answer to reflect the file. Slot 0 of the range array is never filled or checked.
Option Compare Text
Option Explicit On
Imports rendaRo


Public Class clsBridges

    Private Structure excludeChainTYPE
        Public startChain As Double
        Public endChain As Double
        Public roadName As String

    End Structure

    ''' <summary>
    ''' Index 0 is a placeholder; real ranges start at 1.
    ''' </summary>
    Private exclude() As excludeChainTYPE

    Private Sub Class_Initialize_Renamed()
        ReDim exclude(0)
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub readInData()
        ReDim exclude(0)
        Dim text() As String

        Dim ff As New clsReadASCIIFile

        Dim filepath As String
        filepath = zdat.filePaths.datafolder & "bridges.txt"
        ' With no file the array keeps only the empty slot 0, so excludesection returns False for
        ' every input.
        If Not modStandardRoutines.PBFileExists(filepath) Then Exit Sub
        ff.fileName = filepath
        ff.ignoreBlankLines = True

        ff.readInFile(text)

        ReDim exclude(UBound(text))
        'write out
        Dim i As Integer
        Dim words() As String
        ' Entry 0 of the returned line array is not parsed. Each later line must be
        ' "start,end,road"; Val yields 0 for non-numeric text, and fewer than three fields throws
        ' IndexOutOfRangeException.
        For i = 1 To UBound(text)
            words = Split(text(i), ",")
            With exclude(i)
                .startChain = Val(words(0))
                .endChain = Val(words(1))
                .roadName = Trim(words(2))
            End With
        Next

    End Sub

    Public Function excludesection(ByRef roadName As String, ByRef chainage As Double) As Boolean
        Dim i As Integer
        For i = 1 To UBound(exclude)
            With exclude(i)
                If roadName = .roadName Then
                    ' Strict comparisons: a chainage equal to either end is not excluded. The road
                    ' match ignores case under Option Compare Text.
                    If chainage > .startChain And chainage < .endChain Then
                        Return True
                    End If
                End If
            End With

        Next

        Return False

    End Function


End Class

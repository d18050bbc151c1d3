''' <summary>
''' Reads section numbers and chainages from the file named in the constructor into a 1-based array,
''' count first and then number/chainage pairs. Index 0 is unused. Nothing is loaded when
''' r.CurrentRoadNumber is 0 or the file does not exist.
''' </summary>
Public Class clsPlotSectionNumbers
    Private Structure sectNosTYPE
        Dim chainage As Double
        Dim sectNum As Integer
    End Structure

    Dim sectNos() As sectNosTYPE
    Dim lastPos As Integer
    Dim fName As String
    Private Sub Class_Initialize_Renamed()
        ReDim sectNos(0)
        lastPos = 0

        Dim noOfPages As Integer
        Dim i As Integer
        If r.CurrentRoadNumber = 0 Then Exit Sub
        If PBFileExists(fName) Then
            Dim plotted As New clsMyFileRead(fName)
            fileGetASC(plotted, noOfPages)
            ReDim sectNos(noOfPages)

            For i = 1 To noOfPages
                fileGetASC(plotted, sectNos(i).sectNum)
                fileGetASC(plotted, sectNos(i).chainage)
            Next
        End If

    End Sub

    Public Sub New(ByVal roadname As String)
        MyBase.New()
        fName = roadname
        Class_Initialize_Renamed()

    End Sub
    ''' <summary>
    ''' Scans forward from the position after the last match, restarting at 1 if the chainage lies
    ''' before that position. It returns the array index of the entry matching within 0.001, not its
    ''' sectNum, or 0 when there is no match.
    ''' </summary>
    Public Function findNumber(ByRef chainage As Double) As Integer
        Dim i As Integer
        If lastPos < 1 Then
            lastPos = 1
        End If
        If lastPos > UBound(sectNos) Then
            lastPos = UBound(sectNos)
        End If
        If chainage < sectNos(lastPos).chainage Then
            lastPos = 1
        End If
        For i = lastPos To UBound(sectNos)
            If Math.Abs(chainage - sectNos(i).chainage) < 0.001 Then
                findNumber = i
                lastPos = i + 1
                Exit Function
            End If
        Next
        findNumber = 0
    End Function
    Public Function lastnumber() As Integer
        lastnumber = UBound(sectNos)
    End Function
End Class

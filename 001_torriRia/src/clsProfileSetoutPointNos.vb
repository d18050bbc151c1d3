' Loads, at construction, a per-alignment text file that maps chainages to point names. matchPoint
' then looks up a name by chainage within 0.001.
Option Compare Text
Public Class clsProfileSetoutPointNos
    Private Structure chSetOut
        Dim chainage As Double
        Dim pointName As String
    End Structure
    ''' <summary>
    ''' 1-based: element 0 is unused, so an upper bound of 0 means no file or no lines.
    ''' </summary>
    Dim pArray(0) As chSetOut
    Dim dataRead As Boolean = False
    Public Sub New(alignmentName As String)
        Dim fname As String

        fname = zdat.filePaths.datafolder & alignmentName & ".ProfileChNumber.txt"

        readPoints(fname)
    End Sub
    Private Sub readPoints(fname As String)
        ReDim pArray(0)
        Dim i As Integer
        Dim df() As String
        Dim count As Integer


        If Not PBFileExists(fname) Then
            Exit Sub
        End If

        df = System.IO.File.ReadAllLines(fname)
        ReDim pArray(UBound(df) + 1)

        count = 0

        For i = 0 To UBound(df)
            Dim strSplit() As String

            ' Field 0 gives the chainage and field 3 the name, so every line needs at least four
            ' comma fields.
            strSplit = Split(df(i), ",")
            count = count + 1

            pArray(count).chainage = Val(strSplit(0))
            pArray(count).pointName = strSplit(3)
        Next

        dataRead = True

    End Sub

    Public Function matchPoint(ByRef chainage As Double,   ByRef pointNo As String) As Boolean
        Dim i As Integer
        ' Converts to the string "0", which is what a caller gets when nothing matches.
        pointNo = 0

        matchPoint = False

        If UBound(pArray) = 0 Then Exit Function

        ' The first entry within 0.001 wins.
        For i = 1 To UBound(pArray)
            If Math.Abs(chainage - pArray(i).chainage) < 0.001 Then
                pointNo = pArray(i).pointName
                matchPoint = True
                Exit Function
            End If
        Next

        matchPoint = False
    End Function


End Class

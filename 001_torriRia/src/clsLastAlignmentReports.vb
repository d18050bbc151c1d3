''' <summary>
''' Remembers the last chosen alignment and curve report names by saving them as two lines of a text
''' file in the temp directory. It restores them into two combo boxes, so readLast must run before
''' fillCombo.
''' </summary>
Public Class clsLastAlignmentReports

    Public alignmentTable As String
    Public curveTable As String

    Public Sub New()

    End Sub
    Public Sub readLast()

        Dim fil As String = zdat.filePaths.tempDirectory & "LastAlignReports.txt"
        If Not PBFileExists(fil) Then Exit Sub

        Dim temp() As String = System.IO.File.ReadAllLines(fil)
        ' If the file has only one line, temp(1) fails and is skipped, so only alignmentTable is
        ' set.
        On Error Resume Next
        alignmentTable = temp(0)
        curveTable = temp(1)

    End Sub
    Public Sub writeLast()
        Dim fil As String = zdat.filePaths.tempDirectory & "LastAlignReports.txt"


        Dim lines As New List(Of String)
        ' Line order must match readLast: alignment first, curve second.
        lines.Add(alignmentTable)
        lines.Add(curveTable)

        System.IO.File.WriteAllLines(fil, lines.ToArray)
    End Sub
    Public Sub fillCombo(ByVal cboAlignReport As ComboBox, ByVal cboCurveReport As ComboBox)
        On Error Resume Next
        cboAlignReport.Text = alignmentTable
        cboCurveReport.Text = curveTable

    End Sub


End Class

' Keeps a set of clsAlignmentTable1 tables stored together in one text file. The constructor loads
' the file at once. readData finds each "<#<" marker, copies the lines from it to the next marker,
' and passes each slice to a new table's loadData. writeData joins every table's addToOutput text,
' so the file keeps the same marker layout when written back. Lookups and duplicate checks compare
' names without regard to case.
Option Compare Text
Option Strict Off
Option Explicit On

Public Class clsALignmentTable2
    Dim listOfReports As New List(Of clsAlignmentTable1)
    Public fileName As String

    Public Sub fillCombo(cbo As ComboBox)
        cbo.Items.Clear()

        For Each item In listOfReports
            cbo.Items.Add(item.myTableIDName)
        Next item

    End Sub
    Public Sub New(fileName As String)
        Me.fileName = fileName
        readData()
    End Sub
    Public Sub writeData()
        Dim data As New List(Of String)
        For Each milestone In listOfReports
            milestone.addToOutput(data)
        Next
        System.IO.File.WriteAllLines(fileName, data.ToArray)
    End Sub

    Public Sub readData()
        Dim starts As New List(Of Integer)
        listOfReports = New List(Of clsAlignmentTable1)
        ' If the file is missing, the collection stays empty.
        If PBFileExists(fileName) = False Then Exit Sub

        Dim data() As String = System.IO.File.ReadAllLines(fileName)
        ' The extra end entry makes the loop produce one slice per marker. For 9 lines with
        ' markers at 0 and 5, starts is 0,5,9, giving slices 0..5 and 5..8.
        findStarts(data, starts)

        Dim start As Integer, ending As Integer
        Dim newReport As clsAlignmentTable1
        Dim specData As List(Of String)

        For iP = 0 To starts.Count - 2
            start = starts(iP)
            ending = starts(iP + 1)
            If ending > UBound(data) Then ending = UBound(data)  'this is here in case the file is sloppy
            specData = New List(Of String)
            ' The slice includes the next table's marker line. loadData ignores it, because
            ' readName stops at the first marker and the section readers stop at "<".
            For i = start To ending
                specData.Add(data(i))
            Next i
            newReport = New clsAlignmentTable1
            newReport.loadData(specData)
            listOfReports.Add(newReport)
        Next iP
    End Sub

    Public Sub addReport(report As clsAlignmentTable1)
        ' A report whose name is already present is dropped without any signal.
        If checkName(report.myTableIDName) = True Then Exit Sub
        listOfReports.Add(report)
    End Sub
    Public Function returnReport(name As String, ByRef report As clsAlignmentTable1) As Boolean
        For Each item In listOfReports
            If UCase(name) = UCase(item.myTableIDName) Then
                report = item
                Return True
            End If
        Next

        report = Nothing
        Return False
    End Function

    Public Function checkName(name As String) As Boolean
        ' Only the argument is trimmed. Stored names are compared untrimmed.
        name = Trim(UCase(name))
        For Each report In listOfReports
            If name = UCase(report.myTableIDName) Then Return True
        Next report
        Return False
    End Function
    Public Sub findStarts(data() As String, startList As List(Of Integer))

        For i = 0 To UBound(data)
            If data(i) = "<#<" Then
                startList.Add(i)
            End If
        Next i
        ' The end entry is one past the last line, which closes the final table.
        startList.Add(UBound(data) + 1)
    End Sub
End Class

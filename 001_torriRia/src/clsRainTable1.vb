' Manages a list of rain gauges read from RainTable.txt. When isGlobal is set, the shared copy in
' the common folder is used; otherwise the project copy in the data folder's PIPES folder is used.
' Each non-blank line becomes one gauge through its breakstring, and saveData writes one
' makestring line per gauge. Lookups match gauge names while ignoring case and surrounding spaces.
' The two fill methods list each distinct name only once.
Option Compare Text
Imports System.IO
Imports System.Windows.Forms

Public Class clsRainTable1
    Public raingauges As List(Of clsRainTable0)
    Public isGlobal As Boolean
    Public Sub New(ByVal disGlobal As Boolean)
        isGlobal = disGlobal
        raingauges = New List(Of clsRainTable0)
        readdata()
        ' An empty project table is filled from the shared one. isGlobal is switched on only to
        ' read the common file, then switched back, so saveData writes the copy to the project
        ' file.
        If isGlobal = False Then
            If raingauges.Count = 0 Then
                isGlobal = True
                readdata()
                isGlobal = False
                saveData()

            End If
        End If
    End Sub
    Public Sub fillComboWithName(ByVal cbo As ComboBox, ByVal addblank As Boolean)
        ' Keys are trimmed and upper-cased, so names that differ only in case or spacing show
        ' once, using the spelling of the first gauge found.
        Dim test As New Dictionary(Of String, String)
        Dim key As String
        For Each p As clsRainTable0 In Me.raingauges
            key = Trim(UCase(p.txtsLocation))
            If Not test.ContainsKey(key) Then
                test.Add(key, p.txtsLocation)
            End If
        Next
        cbo.Items.Clear()
        If addblank Then cbo.Items.Add("")
        For Each x As KeyValuePair(Of String, String) In test
            cbo.Items.Add(x.Value)
        Next
    End Sub
    Public Sub readdata()
        ' The list is replaced before the file check, so a missing file leaves an empty list
        ' rather than the old entries.
        raingauges = New List(Of clsRainTable0)

        If Not PBFileExists(Me.filename) Then Exit Sub

        Dim c As String() = File.ReadAllLines(Me.filename)
        Dim d As clsRainTable0

        For Each xx As String In c
            If Trim(xx) <> "" Then
                d = New clsRainTable0
                d.breakstring(xx)
                raingauges.Add(d)
            End If
        Next
    End Sub
    Public Sub saveData()
        Dim c As New List(Of String)
        For Each rp As clsRainTable0 In raingauges
            c.Add(rp.makestring)
        Next
        IO.File.WriteAllLines(filename, c.ToArray)
    End Sub
    Public Function filename() As String
        Dim n As String
        If Me.isGlobal Then
            n = pbFixed(zdat.filePaths.commonFolder) & "PIPEDATA\"
            My.Computer.FileSystem.CreateDirectory(n)
            n = n & "RainTable.txt"
        Else
            n = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
            My.Computer.FileSystem.CreateDirectory(n)
            n &= "RainTable.txt"

        End If
        filename = n
    End Function
    Public Sub fillCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        Dim t As New Dictionary(Of String, String)
        For Each x As clsRainTable0 In Me.raingauges
            ' Keys here are upper-cased but not trimmed, so names that differ only in surrounding
            ' spaces are listed separately.
            If Not t.ContainsKey(UCase(x.txtsLocation)) Then
                t.Add(UCase(x.txtsLocation), UCase(x.txtsLocation))
                cbo.Items.Add(x.txtsLocation)
            End If
        Next
    End Sub
    Public Function findGauge(ByVal name As String) As clsRainTable0
        name = Trim(UCase(name))
        For Each r As clsRainTable0 In Me.raingauges
            If Trim(UCase(r.txtsLocation)) = name Then
                Return r
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the table for return period freq under the first gauge with this name. If that gauge
    ''' lacks the period, the result is Nothing, even when a later gauge has the same name.
    ''' </summary>
    Public Function findGauge(ByVal name As String, ByVal freq As String) As clsRainTable00
        name = Trim(UCase(name))
        For Each r As clsRainTable0 In Me.raingauges
            If Trim(UCase(r.txtsLocation)) = name Then
                For Each rr As clsRainTable00 In r.tables
                    ' freq is compared without trimming, and Option Compare Text makes the
                    ' comparison ignore case.
                    If freq = rr.cboReturnPeriod Then
                        Return rr
                    End If
                Next
                Return Nothing
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns True when any gauge's name matches, using the same trimmed, case-blind rule as
    ''' findGauge.
    ''' </summary>
    Public Function checkName(ByVal testName As String) As Boolean
        testName = Trim(UCase(testName))
        For Each rp As clsRainTable0 In Me.raingauges
            If Trim(UCase(rp.txtsLocation)) = testName Then Return True
        Next
        Return False
    End Function


End Class

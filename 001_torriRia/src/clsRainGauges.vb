' Keeps rainfall gauges as lines of RainData.txt and writes a chosen gauge into SWMM input
' sections. Each line holds the header fields, the separator "\G#@", and then intensities at a
' fixed time step, so makestring and breakstring must agree on that layout. clsRainGauge1 loads
' the list from a global or a local file, seeds an empty local file from the global one, and feeds
' combo boxes and name lookups. Option Compare Text makes = and InStr on strings in this file
' ignore case.
Option Compare Text
Public Class clsRainGauge0
    Public txtsName As String 'name and key
    Public txtdTimeStep As Integer 'in seconds
    Public txtsLocation As String
    Public cboReturnPeriod As String
    Public txtsGroup As String
    Public optVolumeOrPercent As Integer
    Public intensity As List(Of Double)
    ''' <summary>
    ''' Returns False at the first filter the gauge fails, so later filters are not checked. It also
    ''' writes the upper-cased include, exclude and group strings back into the filter and the
    ''' gauge.
    ''' </summary>
    Public Function meetsfilters(filter As clsexporttoswmm) As Boolean
        With filter
            ' A blank location filter matches every gauge.
            If Trim(.locationName) <> "" Then
                If Trim(UCase(txtsLocation)) <> Trim(UCase(.locationName)) Then Return False
            End If
            ' Total storm length in seconds. For example, a 300 s step with 12 intensities gives
            ' 3600, which passes a From of 0 and a To of 0, because a zero To becomes 9999.
            Dim ttime As Integer = txtdTimeStep * intensity.Count
            Dim tt1 As Integer = .txtdFromTime
            Dim tt2 As Integer = .txtDToTime
            If tt2 = 0 Then tt2 = 9999
            If ttime >= tt1 And ttime <= tt2 Then
            Else
                Return False
            End If
            .txtsInclude = UCase(.txtsInclude)
            .txtsExclude = UCase(.txtsExclude)
            txtsGroup = UCase(txtsGroup)
            ' Every character of the gauge group must appear in the include string. Group "AB"
            ' passes include "ABC" but fails include "A". An empty group passes.
            If Trim(.txtsInclude) <> "" Then
                For i As Integer = 1 To Len(txtsGroup)
                    If InStr(.txtsInclude, Mid(txtsGroup, i, 1)) = 0 Then Return False
                Next
            End If
            ' Any group character found in the exclude string rejects the gauge.
            If Trim(.txtsExclude) <> "" Then
                For i As Integer = 1 To Len(txtsGroup)
                    If InStr(.txtsExclude, Mid(txtsGroup, i, 1)) > 0 Then Return False
                Next
            End If
            If .returnChecked Then
                If Not .returnInList(cboReturnPeriod) Then
                    Return False
                End If
            End If
        End With
        Return True
    End Function
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, txtsName)
        appendItem(sb, txtdTimeStep)
        appendItem(sb, txtsLocation)
        appendItem(sb, cboReturnPeriod)
        appendItem(sb, txtsGroup)
        appendItem(sb, optVolumeOrPercent)
        ' Separates the header from the intensities; breakstring splits on the same marker.
        sb.Append("\G#@")
        For Each d As Double In intensity
            appendItem(sb, d.ToString("G17"))
        Next
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Writes the gauge as series TS1, starting with a zero value at 0:0, one row per intensity,
    ''' and a closing zero row one step after the last.
    ''' </summary>
    Public Sub addtimeseries(output As List(Of String))
        output.Add(";" + txtsName)
        output.Add("TS1                     0:0        0")
        Dim st As String
        Dim fmt As String = "#####0.000"
        Dim x, m, sec As Integer
        For i As Integer = 0 To intensity.Count - 1
            st = "TS1                   "
            ' The time is the end of interval i. With a 300 s step, i = 0 gives x = 300, so m = 5
            ' and sec = 0, written as "5:0".
            x = (i + 1) * txtdTimeStep
            m = x \ 60
            sec = x - m * 60
            st += m & ":" & sec & "      "
            st += Format(intensity(i), fmt)
            output.Add(st)
        Next
        ' One extra step past the data, with intensity 0 closing the series.
        x = (intensity.Count + 1) * txtdTimeStep
        m = x \ 60
        sec = x - m * 60
        st = "TS1                   "
        st += m & ":" & sec & "      "
        st += Format(0.0, fmt)
        output.Add(st)
        output.Add(" ")
    End Sub
    ''' <summary>
    ''' The gauge row names series TS1, which must match the name addtimeseries writes.
    ''' </summary>
    Public Sub outputtoswmm(output As List(Of String))
        output.Add("[RAINGAGES]")
        output.Add(";;Name           Format    Interval SCF      Source")
        output.Add(";;-------------- --------- ------ ------ ----------")

        Dim st As String = "Gage1            VOLUME "
        st += "    0:" & txtdTimeStep
        st += "  1.0      TIMESERIES TS1"
        output.Add(st)
        output.Add(" ")
    End Sub
    Public Sub breakstring(data As String)
        Dim ss() As String
        ss = Split(data, "\G#@")
        Dim ss2() As String
        ss2 = Split(ss(0), "|")
        txtsName = ss2(0)
        txtdTimeStep = Val(ss2(1))
        ' Fields after the name and time step are optional. A header that is too short leaves them
        ' unset instead of throwing.
        On Error Resume Next
        txtsLocation = ss2(2)
        cboReturnPeriod = ss2(3)
        txtsGroup = ss2(4)
        optVolumeOrPercent = Val(ss2(5))
        On Error GoTo 0
        ' Errors are live again here, so a line without "\G#@" throws.
        ss2 = Split(ss(1), "|")

        intensity = New List(Of Double)
        For Each dataout As String In ss2
            ' Empty pieces, such as one after a trailing separator, are skipped.
            If Trim(dataout) <> "" Then
                intensity.Add(myUVal(dataout))
            End If
        Next
    End Sub
    Public Sub New()
        intensity = New List(Of Double)
    End Sub
End Class
Public Class clsRainGauge1
    Public raingauges As List(Of clsRainGauge0)
    Public isGlobal As Boolean
    ''' <summary>
    ''' A local list that loads empty is filled from the global file. isGlobal is flipped only for
    ''' that read, so saveData then writes the copy to the local file.
    ''' </summary>
    Public Sub New(dGlobal As Boolean)
        isGlobal = dGlobal
        raingauges = New List(Of clsRainGauge0)
        readdata()
        If Not isGlobal Then
            If raingauges.Count = 0 Then
                isGlobal = True
                readdata()
                isGlobal = False
                saveData()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists each location once. The key is trimmed and upper-cased, so "North " and "north"
    ''' collapse to the first spelling seen.
    ''' </summary>
    Public Sub fillComboWithName(cbo As ComboBox, addblank As Boolean)
        Dim tds1 As New Dictionary(Of String, String)
        Dim t1 As String
        For Each raing As clsRainGauge0 In raingauges
            t1 = Trim(UCase(raing.txtsLocation))
            If Not tds1.ContainsKey(t1) Then
                tds1.Add(t1, raing.txtsLocation)
            End If
        Next
        cbo.Items.Clear()
        If addblank Then
            cbo.Items.Add("")
        End If
        For Each kvp As KeyValuePair(Of String, String) In tds1
            cbo.Items.Add(kvp.Value)
        Next
    End Sub
    Public Sub readdata()
        ' Each call discards the current list before reading, and a missing file leaves it empty.
        raingauges = New List(Of clsRainGauge0)
        If Not PBFileExists(filename) Then Exit Sub
        Dim f() As String = IO.File.ReadAllLines(filename)
        Dim pur As clsRainGauge0
        For Each fff As String In f
            If Trim(fff) <> "" Then
                pur = New clsRainGauge0
                pur.breakstring(fff)
                raingauges.Add(pur)
            End If
        Next
    End Sub
    Public Sub saveData()
        Dim output As New List(Of String)
        For Each item As clsRainGauge0 In raingauges
            output.Add(item.makestring)
        Next
        IO.File.WriteAllLines(filename, output.ToArray)
    End Sub
    Public Function filename() As String
        Dim s As String
        If isGlobal Then
            s = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
            ' Creating the PIPES folder on each call means later writes never find it missing; an
            ' existing folder is left as is.
            My.Computer.FileSystem.CreateDirectory(s)
            s &= "RainData.txt"
        Else
            s = pbFixed(zdat.filePaths.commonFolder) & "PIPES\"
            My.Computer.FileSystem.CreateDirectory(s)
            s &= "RainData.txt"
        End If
        Return s
    End Function
    Public Sub fillCombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each item As clsRainGauge0 In raingauges
            cbo.Items.Add(item.txtsName)
        Next
    End Sub
    Public Function findGauge(name As String) As clsRainGauge0
        For Each gg As clsRainGauge0 In raingauges
            ' Under Option Compare Text this match ignores case but not surrounding spaces, and
            ' Nothing is returned when no name matches.
            If gg.txtsName = name Then Return gg
        Next
        Return Nothing
    End Function
    Public Function checkName(testName As String) As Boolean
        ' Trims both sides, so a name that differs only in case or padding is reported as taken.
        testName = Trim(UCase(testName))
        For Each gg As clsRainGauge0 In raingauges
            If Trim(UCase(gg.txtsName)) = testName Then Return True
        Next
        Return False
    End Function
End Class

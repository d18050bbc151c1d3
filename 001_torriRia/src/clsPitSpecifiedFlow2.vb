' Stores the specified flows for each pit of a drainage network in specifiedflow.flow, inside the
' network's folder. The first line lists the return periods, separated by "|". Each later line
' holds one pit: its ID and override flow, then "\G#@", then its flows, each followed by "\#@".
' Flows are found by position, so a pit's n-th flow belongs to the n-th return period.
' returnReturnPeriodSpot turns a period name into that position, and returnSpecifiedFlow uses it.
Option Compare Text
Imports System.Text

Public Class clsPitSpecifiedFlow1
    Public pitID As Integer
    Public overrideFlow As Double
    Public flows As List(Of clsPitSpecifiedFlow0)
    Public Function makestring() As String
        Dim b As New StringBuilder
        appendItem(b, Me.pitID)
        appendItem(b, Me.overrideFlow.ToString("G17"))
        ' This marker separates the pit header from the flow list; breakstring splits on it and
        ' reads the flows from the second part.
        b.Append("\G#@")
        For Each f As clsPitSpecifiedFlow0 In flows
            appendItem(b, f.makestring)
            b.Append("\#@")
        Next
        makestring = b.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim bits As String()
        bits = Split(data, "\G#@")
        Dim pitbits As String()
        pitbits = Split(bits(0), "|")
        Me.pitID = Val(pitbits(0))
        Me.overrideFlow = myUVal(pitbits(1))

        Me.flows = New List(Of clsPitSpecifiedFlow0)
        Dim flowbits As String()
        flowbits = Split(bits(1), "\#@")
        For Each flow As String In flowbits
            ' The "\#@" after every flow leaves an empty last piece, and this check drops it.
            If Trim(flow) <> "" Then
                Dim t As New clsPitSpecifiedFlow0
                t.breakstring(flow)
                flows.Add(t)
            End If
        Next
    End Sub

End Class
Public Class clsPitSpecifiedFlow2
    Public returnPeriod As New List(Of String)
    Public pitflows As New List(Of clsPitSpecifiedFlow1)

    Public parentNetwork As clsDrainNetwork1

    Public Sub read()
        ' Both lists are cleared first, so reading again does not add duplicate entries.
        returnPeriod.Clear()
        pitflows.Clear()

        If Not PBFileExists(fileName) Then Exit Sub

        Dim contents As String() = IO.File.ReadAllLines(Me.fileName)

        Dim bits As String()
        bits = Split(contents(0), "|")
        For Each s As String In bits
            Me.returnPeriod.Add(s)
        Next

        Dim a1 As clsPitSpecifiedFlow1
        For n As Integer = 1 To UBound(contents)
            If Trim(contents(n)) <> "" Then
                a1 = New clsPitSpecifiedFlow1
                a1.breakstring(contents(n))
                Me.pitflows.Add(a1)
            End If
        Next


    End Sub


    Public Sub write()
        Dim list As New List(Of String)
        Dim str As New StringBuilder
        For Each rp As String In returnPeriod
            appendItem(str, rp)
        Next
        list.Add(str.ToString)

        For Each p As clsPitSpecifiedFlow1 In pitflows
            list.Add(p.makestring)
        Next

        IO.File.WriteAllLines(Me.fileName, list.ToArray)

    End Sub
    Public Function fileName() As String
        ' parentNetwork must be set before read or write, because both use this path.
        Dim n As String = pbFixed(parentNetwork.folderName)
        n &= "specifiedflow.flow"
        fileName = n
    End Function
    Public Function returnSpecifiedFlow(ByVal pitNo As Integer, ByVal returPeriodEntry As Integer) As clsPitSpecifiedFlow0
        ' A value of -1 from returnReturnPeriodSpot means the period was not found, so Nothing is
        ' returned.
        If returPeriodEntry < 0 Then Return Nothing
        For Each p As clsPitSpecifiedFlow1 In Me.pitflows
            If p.pitID = pitNo Then
                ' Only the first pit with this ID is used. An entry index past that pit's flow
                ' count raises an error.
                Return p.flows(returPeriodEntry)
            End If
        Next
        Return Nothing
    End Function
    Public Function returnReturnPeriodSpot(ByVal returnPeriod As String) As Integer
        For n As Integer = 0 To Me.returnPeriod.Count - 1
            ' Option Compare Text makes this comparison ignore case.
            If Me.returnPeriod(n) = returnPeriod Then
                Return n
            End If
        Next
        Return -1
    End Function
End Class

' Reads and writes a line-based, comma-separated subgrade specification in which the first field
' of each line is a numeric record ID. A chainage-range record opens a group, and each slope or
' width record that follows is attached to the most recently opened group; a default-layer record
' sets one collection-wide value. Writing reverses this by emitting each range line followed by
' its change lines. returnExtras then picks every group whose range covers a given chainage, and
' clsBelrezaSubGrList turns its codes into left- or right-side forms.
Option Compare Text
Imports System.Text
''' <summary>
''' One chainage range with two codes and the slope/width records that belong to it, kept in file
''' order.
''' </summary>
Public Class clsBelrezaSubgradeExtendChainages1
    Public startCh As Double
    Public endCh As Double
    Public code1 As String
    Public code2 As String
    Public changes As New List(Of clsBelrezaSubgradeExtendBoth0)
    ''' <summary>
    ''' Writes the range line before its changes so that read reattaches them to this range.
    ''' </summary>
    Public Sub makestring(ByVal output As List(Of String))
        output.Add(makestring)
        For Each chng In changes
            output.Add(chng.makestring)
        Next
    End Sub
    Public Function makestring() As String

        Dim this As Text.StringBuilder = New Text.StringBuilder

        appendItem(this, fid, ",")
        ' G17 with the invariant culture keeps every digit of the double and a period decimal
        ' separator, so the value reads back unchanged.
        appendItem(this, startCh.ToString("G17", Globalization.CultureInfo.InvariantCulture), ",")
        appendItem(this, endCh.ToString("G17", Globalization.CultureInfo.InvariantCulture), ",")

        appendItem(this, code1, ",")
        appendItem(this, code2, ",")

        Return this.ToString
    End Function
    ''' <summary>
    ''' Field 0 holds the record ID and is skipped. A short line throws inside the Try and keeps
    ''' what was set so far: "4000,10,20" assigns both chainages and leaves code1 and code2 Nothing.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim pieces() As String = Split(data, ",")
        Try
            startCh = myUVal(pieces(1))
            endCh = myUVal(pieces(2))
            code1 = pieces(3)
            code2 = pieces(4)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returned as the enum's numeric text, which is what read parses back with Val.
    ''' </summary>
    Public Function fid() As String
        fid = modUtilStandard.DataID.subgradeChainageRange4000
    End Function
End Class
Public Class clsBelrezaSubgradeExtendCollection2
    Public allchanges As New List(Of clsBelrezaSubgradeExtendChainages1)
    Public defaultLayer As String

    Public Sub New(ByVal filename As String)
        read(filename)
    End Sub
    Public Sub read(ByVal filename As String)
        ' Clearing first makes a second read replace rather than append; a missing file leaves the
        ' list empty but keeps defaultLayer.
        allchanges.Clear()

        If PBFileExists(filename) = False Then Exit Sub

        Dim lines() As String = IO.File.ReadAllLines(filename)
        ' Stays Nothing until the first range line, so change records above it are dropped.
        Dim chs As clsBelrezaSubgradeExtendChainages1
        Dim fields() As String
        Dim cline2 As String
        For Each line As String In lines

            cline2 = Trim(line)
            If Trim(cline2) = "" Then Continue For
            If Mid(cline2, 1, 1) = "#" Then Continue For
            ' Splitting into at most two pieces only isolates the ID; each record parses the whole
            ' line itself. A non-numeric ID gives Val 0 and matches no case, so the line is
            ' ignored.
            fields = Split(line, ",", 2)
            Select Case CType(Val(fields(0)), modUtilStandard.DataID)
                Case modUtilStandard.DataID.subgradeChainageRange4000
                    chs = New clsBelrezaSubgradeExtendChainages1
                    chs.breakstring(line)
                    allchanges.Add(chs)
                Case modUtilStandard.DataID.subgradeSlopeSpecBoth4001

                    Dim c1 As New clsBelrezaSubgradeExtendBoth0
                    c1.breakstring(line)
                    If chs Is Nothing = False Then chs.changes.Add(c1)
                Case modUtilStandard.DataID.subgradeSlopeSpecLeft4002
                    Dim c1 As New clsBelrezaSubgradeExtendLeft0
                    c1.breakstring(line)
                    If chs Is Nothing = False Then chs.changes.Add(c1)
                Case modUtilStandard.DataID.subgradeSlopeSpecRight4003
                    Dim c1 As New clsBelrezaSubgradeExtendright0
                    c1.breakstring(line)
                    If chs Is Nothing = False Then chs.changes.Add(c1)
                Case modUtilStandard.DataID.subgradeDefaultLineLayer4004
                    Try
                        ' Takes everything after the first comma, later commas included; a line
                        ' with no comma leaves defaultLayer unchanged.
                        defaultLayer = fields(1)
                    Catch ex As Exception

                    End Try
                Case modUtilStandard.DataID.subgradeWidthSpecBoth4005
                    Dim c1 As New clsBelrezaSubgradeWidthBoth
                    c1.breakstring(line)
                    If chs Is Nothing = False Then chs.changes.Add(c1)
                Case modUtilStandard.DataID.subgradeWidthSpecLeft4006
                    Dim c1 As New clsBelrezaSubgradeWidthLeft
                    c1.breakstring(line)
                    If chs Is Nothing = False Then chs.changes.Add(c1)
                Case modUtilStandard.DataID.subgradeWidthSpecRight4007
                    Dim c1 As New clsBelrezaSubgradeWidthRight
                    c1.breakstring(line)
                    If chs Is Nothing = False Then chs.changes.Add(c1)
            End Select

        Next

    End Sub
    Public Function returnExtras(ByVal ch As Double) As List(Of clsBelrezaSubGrList)
        returnExtras = New List(Of clsBelrezaSubGrList)
        For Each chng In allchanges
            With chng
                ' Overlapping ranges each contribute an entry, in file order.
                If inBetweenWithTolerance(ch, .startCh, .endCh, 0.001) Then
                    Dim nE As New clsBelrezaSubGrList
                    nE.code1 = chng.code1
                    nE.code2 = chng.code2
                    ' Shares the range's own list, so changes made through the result affect the
                    ' collection.
                    nE.items = chng.changes
                    returnExtras.Add(nE)
                End If
            End With
        Next
        Exit Function
    End Function
End Class


Public Class clsBelrezaSubGrList
    Public code1 As String
    Public code2 As String
    Public items As List(Of clsBelrezaSubgradeExtendBoth0)
    Public Sub codeLeft(ByRef lcode1 As String, ByRef lCode2 As String)
        lcode1 = subsFirst(code1, "L")
        lCode2 = subsFirst(code2, "L")
    End Sub
    Public Sub codeRight(ByRef rCode1 As String, ByRef rCode2 As String)
        rCode1 = subsFirst(code1, "R")
        rCode2 = subsFirst(code2, "R")
    End Sub
    ''' <summary>
    ''' Forces a code to the given side letter: blank gives "", "C.L." is kept, a code already
    ''' starting with the letter is kept (case-insensitively under Option Compare Text), otherwise
    ''' the first character is replaced, so "R3" with "L" becomes "L3".
    ''' </summary>
    Public Function subsFirst(ByVal code As String, ByVal sideStr As String) As String
        If Trim(code) = "" Then Return ""
        If Trim(code) = "C.L." Then Return "C.L."
        If Mid(code, 1, 1) = sideStr Then Return code
        Return sideStr & Mid(code, 2)
    End Function
End Class

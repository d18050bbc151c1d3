' Loads a comma-separated code table from the common folder into a dictionary, then resolves codes
' by exact match or else by their longest matching prefix. Call readTable before lookupCode,
' because the constructor leaves the table empty.
Option Compare Text
Imports rr = torriRia.modStandardRoutines
Imports rp = torriRia.modMxRoutines
Imports rf = torriRia.modMxFileRoutines
Imports pp = torriRia.modPublics
Imports cn = torriRia.modConstants
Imports xx = torriRia.modXsectionConstants
Imports xl = torriRia.modLicence
Imports rw = torriRia.modShpWrite
Imports col = System.Drawing.Color
Public Class clsMXLookUP1

    '0=MxDescription,1=contour,2=breakline, 3=2dDraw

    Dim table As Dictionary(Of String, clsMXLookUP0)

    Public Sub New()
        table = New Dictionary(Of String, clsMXLookUP0)
    End Sub

    Public Sub readTable()
        Dim vals() As String, fname As String
        Dim vItem As clsMXLookUP0
        Dim skip1stLine As Boolean = True

        fname = pbFixed(zdat.filePaths.commonFolder) + "MxLookUp.txt"

        Dim lines() As String = System.IO.File.ReadAllLines(fname)

        ' Each call rebuilds the table, discarding earlier entries.
        table = New Dictionary(Of String, clsMXLookUP0)

        For Each oneLine In lines
            ' The first line is a header.
            If skip1stLine Then skip1stLine = False : Continue For
            If Trim(oneLine) = "" Then Continue For

            vals = Split(oneLine, ",")
            vItem = New clsMXLookUP0
            ' A line with fewer than four fields throws, and the empty Catch drops it.
            Try
                vItem.code = UCase(Trim(vals(0)))
                If UCase(Trim(vals(1))) = "C" Then vItem.contourable = True Else vItem.contourable = False
                If UCase(Trim(vals(2))) = "B" Then vItem.breakline = True Else vItem.breakline = False
                vItem.draw2d = UCase(Trim(vals(3)))
                ' The fifth field (symbol) is optional.
                If UBound(vals) >= 4 Then vItem.symbol = Trim(vals(4)) Else vItem.symbol = ""

                Dim key = vItem.code
                ' If a code repeats, the first line's entry is kept.
                If Not table.ContainsKey(key) Then
                    table.Add(key, vItem)
                End If
            Catch ex As Exception
            End Try
        Next oneLine


    End Sub

    Public Function lookupCode(code As String) As clsMXLookUP0
        Dim j As Integer, part As String
        code = UCase(Trim(code))
        If table.ContainsKey(code) Then

            Return table.Item(code)
        Else

            ' For "ABC12" with no exact match, it tries "ABC1", "ABC", "AB" and "A", so the
            ' longest stored prefix wins.
            For j = Len(code) - 1 To 1 Step -1
                part = Mid(code, 1, j)
                If table.ContainsKey(part) Then Return table.Item(part)
            Next

        End If
        Return Nothing

    End Function



End Class

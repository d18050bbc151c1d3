Option Compare Text
Imports System.Text
Public Class clsObjPageSettings
    Public bandsCheck As String
    Public annocheck As String
    Public extraCheck As String
    Public topCheck As String
    Public chkApplyStartEnd As String
    Public cboChainageList As String
    Public Mode As String
    Public endCh As Double
    Public startCh As Double
    Public plotRange As String
    Public chainage As Double
    Public pageNo As Integer
    Public range As Double
    Public justChangeTheStart As Boolean
    Public xstart As Double
    Public ystart As Double
    ''' <summary>
    ''' Restored from the part after "\G#@"; breakstring replaces it with a new list on every call.
    ''' </summary>
    Public previousPlotID As New List(Of Integer)

    Public Function makestring() As String
        Dim b As New StringBuilder

        b.Append(CStr(objectDraw.page202)) : b.Append("/*\")
        appendItem(b, bandsCheck)
        appendItem(b, annocheck)
        appendItem(b, extraCheck)
        appendItem(b, topCheck)
        appendItem(b, chkApplyStartEnd)
        appendItem(b, cboChainageList)
        appendItem(b, Mode)
        ' G17 keeps enough digits for the Double to parse back to the same value.
        appendItem(b, endCh.ToString("G17"))
        appendItem(b, startCh.ToString("G17"))
        appendItem(b, chainage.ToString("G17"))
        appendItem(b, pageNo.ToString)
        appendItem(b, range.ToString("G17"))
        ' Stored as 1 or 0; breakstring treats only a value of 1 as True.
        If justChangeTheStart Then
            appendItem(b, CStr(1))
        Else
            appendItem(b, CStr(0))
        End If
        appendItem(b, xstart.ToString("G17"))
        appendItem(b, ystart.ToString("G17"))

        b.Append("\G#@")
        For idx As Integer = 0 To previousPlotID.Count - 1
            appendItem(b, CStr(previousPlotID(idx)))
        Next
        Return b.ToString
    End Function

    Public Sub breakstring(ByVal data As String)
        Dim sections() As String
        Dim items() As String
        ' Index 0 holds the settings fields; index 1, when present, holds the ID list.
        sections = Split(data, "\G#@")

        data = sections(0)

        If data.Contains("/*\") Then
            items = Split(data, "/*\")
            data = items(1)
        End If

        ' Fields are read by position, so a string with fewer than fifteen fields throws before
        ' previousPlotID is reset.
        items = Split(data, "|")

        bandsCheck = items(0)         'bands check
        annocheck = items(1)          'annotation check check
        extraCheck = items(2)         'extra  check check
        topCheck = items(3)         'Top   check check
        chkApplyStartEnd = items(4)         'apply start and end
        cboChainageList = items(5)         'combo of start and end chainage
        Mode = items(6)
        endCh = myUVal(items(7))         'end chainage
        startCh = myUVal(items(8))         'start chainage
        chainage = myUVal(items(9))         'single chainage
        ' Val reads leading digits only, so "3a" gives 3 and non-numeric text gives 0.
        pageNo = CInt(Val(items(10)))         'page no
        range = myUVal(items(11))         'range
        If Val(items(12)) = 1 Then
            justChangeTheStart = True
        Else
            justChangeTheStart = False
        End If

        xstart = myUVal(items(13))
        ystart = myUVal(items(14))

        previousPlotID = New List(Of Integer)
        ' A string with no "\G#@" section makes sections(1) throw; the exception is caught and the
        ' list stays empty.
        Try
            data = sections(1)
            items = Split(data, "|")
            Dim codea As Integer
            For Each k In items
                ' Blank entries are skipped; any other non-numeric entry is stored as 0.
                If Trim(k) <> "" Then
                    codea = CInt(Val(k))
                    previousPlotID.Add(codea)
                End If
            Next k
        Catch ex As Exception

        End Try

    End Sub


End Class

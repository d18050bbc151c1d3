' Holds one chainage range (start, end and datum) that can be rebuilt from a text line and written
' back to one, and orders ranges by start chainage so a list of them can be sorted.
Option Compare Text

Public Class clsFrmProfilePlotChRanges0
    Implements IComparable

    Public startCh As Double
    Public endCh As Double
    Public datum As Double

    Public Sub breakstring(ByVal data As String)
        Dim v() As String
        v = Split(data, "|")
        ' If the line has fewer than three '|' fields, the missing assignments are skipped instead
        ' of raising, so those fields keep their previous values.
        On Error Resume Next
        startCh = myUVal(v(0))
        endCh = myUVal(v(1))
        datum = myUVal(v(2))

    End Sub

    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        ' G17 writes enough digits for each Double to read back exactly.
        appendItem(sb, startCh.ToString("G17"))
        appendItem(sb, endCh.ToString("G17"))
        appendItem(sb, datum.ToString("G17"))

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Equal start chainages return 0.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' A Nothing argument is treated as greater than this instance.
        If obj Is Nothing Then Return (-1)
        Dim rhs As clsFrmProfilePlotChRanges0 = obj
        If Me.startCh < rhs.startCh Then Return (-1)
        If Me.startCh = rhs.startCh Then Return (0)
        Return (1)
    End Function


End Class

' Holds one row of a code lookup: a chainage range plus an ARD code and the MX code it maps to.
' breakstring fills it from a pipe-separated line, makeARDstring turns it back into text for the
' lookup file, and writetoflex shows it in a grid row whose four columns are the ones
' clsMXCodePair1.readfromflex reads back.
Option Compare Text
Imports System.Windows.Forms

Public Class clsMXCodePair0
    Implements ILabelling
    Public ardCode As String
    Public mxcode As String
    Public startchainage As Double
    Public endchainage As Double

    Public Sub breakstring(data As String) Implements ILabelling.breakstring
        Dim x() As String
        ' Fields are start|end|ARD code|MX code; a line with fewer than four fields throws on the
        ' index, and Val gives 0 for a chainage that is not numeric.
        x = Split(data, "|")
        startchainage = Val(x(0))
        endchainage = Val(x(1))
        ardCode = Trim(x(2))
        mxcode = Trim(x(3))

    End Sub

    Public Sub computeDataFirstInsert() Implements ILabelling.computeDataFirstInsert

    End Sub

    Public Sub computeDataMoved() Implements ILabelling.computeDataMoved

    End Sub

    Public Function entNumber() As Integer Implements ILabelling.entNumber

    End Function

    Public Function makeARDstring() As String Implements ILabelling.makeARDstring
        Dim sb As New Text.StringBuilder
        ' InvariantCulture always writes a period as the decimal point, which is the only
        ' separator Val reads, whatever the machine's locale.
        appendItem(sb, startchainage.ToString(System.Globalization.CultureInfo.InvariantCulture))
        appendItem(sb, endchainage.ToString(System.Globalization.CultureInfo.InvariantCulture))
        appendItem(sb, ardCode)
        appendItem(sb, mxcode)
        Return sb.ToString
    End Function

    Public Sub readfromflex(flex As DataGridView, rownum As Integer) Implements ILabelling.readfromflex

    End Sub
    Public Sub writetoflex(flex As DataGridView, rownum As Integer) Implements ILabelling.writetoflex
        Dim row As DataGridViewRow = flex.Rows(rownum)
        row.Cells(0).Value = Trim(myUtility.fPbFormat(startchainage, 10, 3))
        row.Cells(1).Value = Trim(myUtility.fPbFormat(endchainage, 10, 3))
        row.Cells(2).Value = ardCode
        row.Cells(3).Value = mxcode
        row = Nothing
    End Sub
End Class

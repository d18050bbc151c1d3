' Keys a label by row ID, entity handle and chainage joined with "^"; makestring and breakstring
' use the same three positions.
Option Compare Text
Option Explicit On

Public Class clsPlotLayers23LabelKey
    Public chainage As Double
    Public entityHandle As String
    Public rowID As Integer

    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(rowID)
        sb.Append("^")
        sb.Append(entityHandle)
        sb.Append("^")
        sb.Append(Trim(modPublics.myUtility.fPbFormat(chainage, 10, 3)))

        ' Unlike the item key, no "^" follows the last field, so Split gives exactly three pieces.
        makestring = sb.ToString
    End Function

    Public Sub breakstring(ByVal data As String)
        Dim s() As String
        s = Split(data, "^")
        rowID = CInt(Val(s(0)))
        entityHandle = Trim(s(1))
        ' Val stops at the first character it cannot read, so "12.5x" gives 12.5.
        chainage = Val(s(2))
    End Sub

End Class

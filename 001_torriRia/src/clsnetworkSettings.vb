' Holds network design settings, written as one field string by appendItem. breakString splits
' that string on "|" and reads the fields back in the same order.
Option Compare Text

''' <summary>
''' settings for networks
''' </summary>
Public Class clsnetworkSettings
    Public txtdMinimumSlopePercen As Double
    Public txtdMinDropm As Double
    Public txtdSumpm As Double
    Public chkAutoZoom As String
    Public txtDWindow As Double
    Public Function makestring() As String
        Dim s As New System.Text.StringBuilder
        ' G17 keeps enough digits for the Double to round-trip through text unchanged.
        appendItem(s, txtdMinimumSlopePercen.ToString("G17"))
        appendItem(s, txtdMinDropm.ToString("G17"))
        appendItem(s, txtdSumpm.ToString("G17"))
        appendItem(s, chkAutoZoom)
        appendItem(s, txtDWindow.ToString("G17"))
        Return s.ToString
    End Function
    Public Sub breakString(data As String)
        Dim sList() As String = Split(data, "|")
        ' A short or malformed line leaves the remaining fields at their prior values instead of
        ' throwing.
        On Error Resume Next
        txtdMinimumSlopePercen = myUVal(sList(0))
        txtdMinDropm = myUVal(sList(1))
        txtdSumpm = myUVal(sList(2))
        chkAutoZoom = sList(3)
        txtDWindow = myUVal(sList(4))
    End Sub
End Class

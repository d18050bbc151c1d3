' Holds one set of level-label settings and converts it to and from a pipe-delimited string.
' makeString writes eight fields, each followed by "|", and breakString reads them back by
' position in the same order. Text height is written with invariant culture so that Val can parse
' it back.
Option Compare Text
Option Explicit On

Public Class clsFrmProfLevelsVC0
    Public itemNo As String
    Public prefix As String
    Public suffix As String
    Public decimals As Integer
    Public overRideLayer As String
    Public textHt As Double
    Public chkActive As String = "1"
    Public chkMerge As String
    Public Function makeString() As String
        Dim s As String = ""

        s = itemNo & "|"
        s = s & prefix & "|"
        s = s & suffix & "|"
        s = s & decimals.ToString.ToString & "|"
        s = s & overRideLayer & "|"
        s = s & textHt.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        s = s & chkActive & "|"
        s = s & chkMerge & "|"
        Return s

    End Function
    Public Sub breakString(ByVal data As String)
        Dim s() As String = Split(data, "|")
        ' If the string has fewer than eight parts, the remaining fields keep their current values
        ' instead of raising an error.
        On Error Resume Next
        itemNo = s(0)
        prefix = s(1)
        suffix = s(2)
        decimals = CInt(Val(s(3)))
        overRideLayer = s(4)
        textHt = Val(s(5))
        chkActive = s(6)
        chkMerge = s(7)
    End Sub
    Public Sub New()
        decimals = zdat.myU.Value(2, 3)
    End Sub
    ''' <summary>
    ''' A height below 0.0001, including zero or a negative value, counts as unset. For example,
    ''' textHt 0 with defaultHt 2.5 returns 2.5.
    ''' </summary>
    Public Function actualHeight(ByVal defaultHt As Double) As Double
        If Me.textHt < 0.0001 Then Return defaultHt

        Return Me.textHt

    End Function
End Class

' Holds one selectable label item and converts it to and from a pipe-delimited record of eight
' fields, in the same positional order both ways. It also builds the label text for a numeric
' value.
Option Compare Text
Option Explicit On

Public Class clsFrmProflevelsItemSelect
    Public item As String
    Public Prefix As String
    Public suffix As String
    Public decimals As Integer
    Public Layer As String
    Public Style As String
    Public textHt As Double
    Public show As String
    Public plottedText As String
    Public Function makeSTring() As String
        Dim s As String = ""

        s = s & Me.item & "|"
        s = s & Me.Prefix & "|"
        s = s & Me.suffix & "|"
        s = s & Me.decimals.ToString & "|"
        s = s & Me.Layer & "|"
        s = s & Me.Style & "|"
        s = s & Me.textHt.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        s = s & Me.show & "|"
        Return s
    End Function
    Public Sub createPlottedText(ByVal value As Double)
        ' Trim strips spaces around the number formatted at width 10 before the prefix and suffix
        ' are joined on. plottedText is not part of the serialized record.
        plottedText = Prefix & Trim(myUtility.fPbFormat(value, 10, decimals)) & suffix

    End Sub
    Public Sub breakString(ByVal data As String)
        ' With no error handling here, a record with fewer than eight parts raises an index error.
        Dim s() As String = Split(data, "|")
        Me.item = s(0)
        Me.Prefix = s(1)
        Me.suffix = s(2)
        Me.decimals = CInt(Val(s(3)))
        Me.Layer = s(4)
        Me.Style = s(5)
        Me.textHt = Val(s(6))
        Me.show = s(7)

    End Sub


End Class

' Holds the cross-fall label settings (display flag, decimals, text style and layer, height,
' maximum, trailing-zero options and placement mode) and saves or restores them as a pipe-split
' string.
Option Compare Text

Imports System.Text

Public Class clsgenericXFalls
    Public chkShowXFalls As String
	Public cboxfalldecimals As String
	Public cboxfalltextstyle As String
	Public cboxfalltextlayer As String
	Public txtdxfallheight As Double
	''' <summary>
	''' Defaults apply to a new instance until breakString replaces them.
	''' </summary>
	Public txtdxfallmax As Double = 10
	Public chkRemoveTrailingZeros, chkRemoveTrailingDecimal As String
	Public optXFallNormal As String = "1"
	Public optMidPoint As String = "0"
	Public optAverage As String = "0"
	Public cboXfallCodesLinesExtents As String
	Public cboFlagSetting As String
	Public cboMidPointText As String

    Public Function makestring() As String
        Dim mystr As New StringBuilder
        appendItem(mystr, chkShowXFalls)
        appendItem(mystr, cboxfalldecimals)
        appendItem(mystr, cboxfalltextstyle)
        appendItem(mystr, cboxfalltextlayer)
        appendItem(mystr, txtdxfallheight.ToString("G17"))
        appendItem(mystr, txtdxfallmax.ToString("G17"))
        appendItem(mystr, chkRemoveTrailingZeros)
        appendItem(mystr, chkRemoveTrailingDecimal)
        appendItem(mystr, optXFallNormal)
        appendItem(mystr, optMidPoint)
        appendItem(mystr, optAverage)
        appendItem(mystr, cboXfallCodesLinesExtents)
        ' A fixed value of 9999 fills field 12, so the fields after it stay at positions 13 and
        ' 14.
        appendItem(mystr, 9999)
        appendItem(mystr, cboFlagSetting)
        appendItem(mystr, cboMidPointText)
        Return mystr.ToString
    End Function

    Public Sub breakString(data As String)
        Dim myitems() As String = Split(data, "|")
        ' With On Error Resume Next, a short string only skips the missing assignments, leaving
        ' those fields at their previous values.
        On Error Resume Next
        chkShowXFalls = myitems(0)
        cboxfalldecimals = myitems(1)
        cboxfalltextstyle = myitems(2)
        cboxfalltextlayer = myitems(3)
        txtdxfallheight = myUVal(myitems(4))
        txtdxfallmax = myUVal(myitems(5))
        chkRemoveTrailingZeros = myitems(6)
        chkRemoveTrailingDecimal = myitems(7)
        optXFallNormal = myitems(8)
        optMidPoint = myitems(9)
        optAverage = myitems(10)
        cboXfallCodesLinesExtents = myitems(11)
        ' Field 12 holds the fixed 9999 written by makestring and is not read back.
        cboFlagSetting = myitems(13)
        cboMidPointText = myitems(14)
    End Sub

  
End Class

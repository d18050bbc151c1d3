' Pairs a plot item with a style name and saves or restores the pair as a two-field pipe-split
' string.
Option Compare Text

Public Class headingandstylePROFILEPLOT
	Public plotItem, styleName As String
	Public Function makeString() As String
		Dim mystring As New Text.StringBuilder
        appendItem(mystring, plotItem)
        appendItem(mystring, styleName)
		Return mystring.ToString
	End Function

    Public Sub breakString(data As String)
        ' Fields 0 and 1 must both be present; a string without a second field raises an
        ' IndexOutOfRangeException.
        Dim items() As String = Split(data, "|")
        plotItem = items(0)
        styleName = items(1)
    End Sub

  
End Class

Public Class clsLabelNo

	'part of label database
	' code$
	' counter
	Public code$
	Public counter As Integer
End Class

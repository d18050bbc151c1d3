' Stores the point-filtering options (grade break, height difference, minimum distance, chord
' offset, each an on/off flag with a value) plus a processing mode, and round-trips them through a
' pipe-split string.
Option Compare Text

Imports System.Text

Public Class clsgenericFilter
	Public chkGradeBreak As String
	Public txtdGradeBreak As Double
	Public chkHeightDifference As String
	Public txtdHeightDifference As Double
	Public chkMinDist As String
	Public txtdMinimumDistance As Double
	Public chkChordOffset As String
	Public txtdChordOffset As Double
    ''' <summary>
    ''' Default processing mode, kept until breakString reads field 8.
    ''' </summary>
    Public cboProcessing As String = "fromCL"

    ''' <summary>
    ''' Each flag is written before its value, and the doubles use "G17" so they read back
    ''' unchanged.
    ''' </summary>
    Public Function makestring() As String
        Dim str As New StringBuilder
        appendItem(str, chkGradeBreak)
        appendItem(str, txtdGradeBreak.ToString("G17"))
        appendItem(str, chkHeightDifference)
        appendItem(str, txtdHeightDifference.ToString("G17"))
        appendItem(str, chkMinDist)
        appendItem(str, txtdMinimumDistance.ToString("G17"))
        appendItem(str, chkChordOffset)
        appendItem(str, txtdChordOffset.ToString("G17"))
        appendItem(str, cboProcessing)
        Return str.ToString
    End Function

    Public Sub breakString(data As String)
        ' Fields 0 to 8 are read in the order makestring writes them; a shorter string raises an
        ' IndexOutOfRangeException.
        Dim myitems() As String = Split(data, "|")
        chkGradeBreak = myitems(0)
        txtdGradeBreak = myUVal(myitems(1))
        chkHeightDifference = myitems(2)
        txtdHeightDifference = myUVal(myitems(3))
        chkMinDist = myitems(4)
        txtdMinimumDistance = myUVal(myitems(5))
        chkChordOffset = myitems(6)
        txtdChordOffset = myUVal(myitems(7))
        cboProcessing = myitems(8)
    End Sub

  
End Class

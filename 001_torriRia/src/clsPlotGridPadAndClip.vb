' Holds a plot grid's border and padding distances, plus its omit-grid and clip settings, and
' turns them to and from one delimited string. makeString appends the twelve fields in a fixed
' order through addToSB. breakString splits on "|" and reads the fields back by position, so the
' two lists must stay in the same order.
Option Compare Text

Public Class clsPlotGridPadAndClip
    Public txtdGridBorderRight As Double
    Public txtdGridBorderLeft As Double
    Public txtdGridBorderBelowLowest As Double
    Public txtdGridBorderAboveHighest As Double
    Public txtdGridPadRight As Double
    Public txtdGridPadLeft As Double
    Public txtdGridPadBelowLowest As Double
    Public txtDGridPadAboveHighest As Double
    Public chkVOmitGridInPaddedRegion As String
    Public optVerticalClip As Integer
    Public chkHOmitGridInPaddedRegion As String
    Public optHorizontalClip As Integer

    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder(120)
        addToSB(txtdGridBorderRight, sb)
        addToSB(txtdGridBorderLeft, sb)
        addToSB(txtdGridBorderBelowLowest, sb)
        addToSB(txtdGridBorderAboveHighest, sb)
        addToSB(txtdGridPadRight, sb)
        addToSB(txtdGridPadLeft, sb)
        addToSB(txtdGridPadBelowLowest, sb)
        addToSB(txtDGridPadAboveHighest, sb)
        addToSB(chkVOmitGridInPaddedRegion, sb)
        addToSB(optVerticalClip, sb)
        addToSB(chkHOmitGridInPaddedRegion, sb)
        addToSB(optHorizontalClip, sb)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' This needs at least twelve "|"-separated fields, because there is no error handling and a
    ''' short string makes the index lookup throw. Val turns non-numeric text into 0.
    ''' </summary>
    Public Sub breakString(param As String)
        Dim items() As String = Split(param, "|")
        txtdGridBorderRight = Val(items(0))
        txtdGridBorderLeft = Val(items(1))
        txtdGridBorderBelowLowest = Val(items(2))
        txtdGridBorderAboveHighest = Val(items(3))
        txtdGridPadRight = Val(items(4))
        txtdGridPadLeft = Val(items(5))
        txtdGridPadBelowLowest = Val(items(6))
        txtDGridPadAboveHighest = Val(items(7))
        chkVOmitGridInPaddedRegion = items(8)
        ' Val returns a Double, and assigning it to the Integer clip option rounds it.
        optVerticalClip = Val(items(9))
        chkHOmitGridInPaddedRegion = items(10)
        optHorizontalClip = Val(items(11))
    End Sub

End Class

' Holds nine option flags for band and heading frame lines and converts them to and from a single
' pipe-split string, with makeString and breakString using the same field order.
Option Compare Text

Imports System.Text

Public Class clsgenericBandLines
    Public chkLineControl As String
    Public chkBandTop As String
    Public chkBandBottom As String
    Public chkBandRight As String
    Public chkBandLeft As String

    Public chkheadleft As String
    Public chkheadbottom As String
    Public chkheadright As String
    Public chkheadtop As String

    ''' <summary>
    ''' The order of appends here fixes the field positions that breakString reads back.
    ''' </summary>
    Public Function makeString() As String
        Dim mystring As New StringBuilder
        appendItem(mystring, chkLineControl)
        appendItem(mystring, chkBandTop)
        appendItem(mystring, chkBandBottom)
        appendItem(mystring, chkBandRight)
        appendItem(mystring, chkBandLeft)
        appendItem(mystring, chkheadleft)
        appendItem(mystring, chkheadbottom)
        appendItem(mystring, chkheadright)
        appendItem(mystring, chkheadtop)
        Return mystring.ToString
    End Function

    Public Sub breakString(data As String)
        ' Reads fields 0 to 8; a string with fewer than nine fields raises an
        ' IndexOutOfRangeException, after the fields before the missing one have already been
        ' overwritten.
        Dim myItems() As String = Split(data, "|")
        chkLineControl = myItems(0)
        chkBandTop = myItems(1)
        chkBandBottom = myItems(2)
        chkBandRight = myItems(3)
        chkBandLeft = myItems(4)
        chkheadleft = myItems(5)
        chkheadbottom = myItems(6)
        chkheadright = myItems(7)
        chkheadtop = myItems(8)
    End Sub

  
End Class

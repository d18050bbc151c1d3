' Holds the contour-label settings and converts them to and from one line of text joined by
' zdat.cSep. makeString writes ten fields in a fixed order and then the colour fields, and
' breakString reads them back by the same positions, so the two must change together. New sets the
' defaults used when nothing has been read.
Imports System.Drawing.ContentAlignment
Imports System.Drawing.Text
Public Class clsContourLabellingSpecification
    'public

    Public chkDraw As String
    Public spacing As Double
    Public chkSTart As String
    Public chkEnd As String
    Public chkMid As String
    Public style As String
    Public size As Double
    Public layerPrefix As String
    Public layerSuffix As String
    Public chkAddName As String
    Public colour As myColourRec
    Public Function makeString() As String
        Dim txt As String
        txt = chkDraw & zdat.cSep & spacing.ToString & zdat.cSep & chkSTart & zdat.cSep & chkEnd & zdat.cSep & chkMid & zdat.cSep
        txt = txt & style & zdat.cSep & size.ToString & zdat.cSep & removeInvalidCharFUN(layerPrefix) & zdat.cSep & removeInvalidCharFUN(layerSuffix) & zdat.cSep & chkAddName & zdat.cSep & stringColours(colour)
        Return txt
    End Function
    Public Sub breakString(ByVal data As String)
        Dim bits() As String
        Dim pos As Integer
        bits = Split(data, zdat.cSep, , vbTextCompare)
        ' With errors resumed, a string with fewer fields leaves the later members at their
        ' previous values instead of failing.
        On Error Resume Next
        chkDraw = bits(0)
        spacing = Val(bits(1))
        chkSTart = bits(2)
        chkEnd = bits(3)
        chkMid = bits(4)
        style = bits(5)
        size = Val(bits(6))
        layerPrefix = bits(7)
        layerSuffix = bits(8)
        chkAddName = bits(9)
        pos = 10
        ' Colour fields start at index 10, right after chkAddName.
        breakColours(colour, pos, bits)
    End Sub
    Public Sub New()
        chkDraw = "1"
        spacing = 100
        chkSTart = "1"
        chkEnd = "1"
        chkMid = "0"
        style = "Standard"
        size = 2.5
        layerPrefix = "LYR-Lab-"
        layerSuffix = ""
        chkAddName = "1"
        makecyan(colour)
    End Sub
End Class

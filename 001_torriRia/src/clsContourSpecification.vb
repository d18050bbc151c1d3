''' <summary>
''' Stores the settings for drawing one contour value and turns them into a zdat.cSep-joined line
''' and back: five fields by position, then colour fields from index 5. Layer prefix and suffix pass
''' through removeInvalidCharFUN only when written, and on read, missing fields keep their current
''' values because errors are resumed.
''' </summary>
Public Class clsContourSpecification
    Public chkDraw As String
    Public value As Double
    Public layerPrefix As String
    Public layerSuffix As String
    Public chkAddName As String
    Public colour As myColourRec

    Public Function makeSTring() As String
        Dim txt As String
        txt = chkDraw & zdat.cSep & value.ToString & zdat.cSep & removeInvalidCharFUN(layerPrefix) & zdat.cSep & removeInvalidCharFUN(layerSuffix) & zdat.cSep
        txt = txt & chkAddName & zdat.cSep & stringColours(colour)
        Return txt
    End Function
    Public Sub breakString(ByVal data As String)
        Dim bits() As String
        Dim pos As Integer
        bits = Split(data, zdat.cSep, , vbTextCompare)
        On Error Resume Next
        chkDraw = bits(0)
        value = Val(bits(1))
        layerPrefix = bits(2)
        layerSuffix = bits(3)
        chkAddName = bits(4)
        pos = 5
        breakColours(colour, pos, bits)
    End Sub
    Public Sub New()
        chkDraw = "1"
        value = 5
        layerPrefix = "LYR-Cont-"
        chkAddName = "1"
        layerSuffix = ""
        makeYellow(colour)

    End Sub

End Class

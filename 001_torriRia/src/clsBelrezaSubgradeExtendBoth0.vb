' Holds one layer's slope and width record, written and read as ID, layer number, slope, layer,
' cut/fill flag and width separated by commas; subclasses change only the ID.
Option Compare Text
Public Class clsBelrezaSubgradeExtendBoth0
    Public layerNo As Integer
    Public slope As Double
    Public layer As String
    Public cutfillflag As String
    Public width As Double
    ''' <summary>
    ''' Overridden by subclasses so that makestring writes the ID that read dispatches on.
    ''' </summary>
    Public Overridable Function fid() As String
        fid = modUtilStandard.DataID.subgradeSlopeSpecBoth4001
    End Function
    Public Function makestring() As String
        Dim this As Text.StringBuilder = New Text.StringBuilder

        appendItem(this, fid, ",")
        appendItem(this, CStr(layerNo), ",")
        appendItem(this, slope.ToString("G17", Globalization.CultureInfo.InvariantCulture), ",")
        appendItem(this, layer, ",")
        appendItem(this, cutfillflag, ",")
        appendItem(this, width.ToString(Globalization.CultureInfo.InvariantCulture), ",")

        Return this.ToString
    End Function
    Public Sub makestring(ByVal output As List(Of String))
        output.Add(makestring)
    End Sub
    ''' <summary>
    ''' A layer number below 1 becomes 1 and a blank flag becomes "B". A short line stops at the
    ''' missing field: "4001,0,1.5,SUB" sets layerNo to 1 and layer to SUB but throws before the
    ''' flag, leaving it unset rather than "B".
    ''' </summary>
    Public Sub breakstring(ByVal data As String)

        Dim pieces() As String = Split(data, ",")
        Try
            layerNo = Val(pieces(1))
            If layerNo < 1 Then layerNo = 1
            slope = myUVal(pieces(2))
            layer = pieces(3)
            cutfillflag = Trim(pieces(4))
            If cutfillflag = "" Then cutfillflag = "B"
            width = myUVal(pieces(5))
        Catch ex As Exception

        End Try
    End Sub

End Class

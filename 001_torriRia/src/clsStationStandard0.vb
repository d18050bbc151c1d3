Option Compare Text
Public Class clsStationStandard0
    Public itemname, selected, override, overridesetting As String
    ''' <summary>
    ''' creates the line of text used in a .gp or .vp file
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function makeString() As String
        ' Each field is followed by a bar, as in "HTP|1|||", so splitting gives five parts.
        Dim ret As New System.Text.StringBuilder
        ret.Append(itemname)
        ret.Append("|")
        ret.Append(selected)
        ret.Append("|")
        ret.Append(override)
        ret.Append("|")
        ret.Append(overridesetting)
        ret.Append("|")

        Return ret.ToString
    End Function
    ''' <summary>
    ''' breaks the line of text used in a .gp or .vp file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub breakstring(ByVal data As String)
        ' The line needs at least three bars or a missing index throws. Extra parts are ignored.
        Dim br() As String
        br = Split(data, "|")
        itemname = Trim(br(0))
        selected = Trim(br(1))
        override = Trim(br(2))
        overridesetting = Trim(br(3))
    End Sub
End Class

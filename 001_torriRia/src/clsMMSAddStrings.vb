' Stores a road name, a chainage range, an on/off flag and a list of row strings in one line made
' of two sections split by "\G#@". The first section is a "|"-delimited header, and the second
' holds the rows, each ended by "\#@". For example, rows "A" and "B" are written as
' "mmAddStrings|R1|0|100|1\G#@A\#@B\#@". Reading that line back splits the second section into
' "A", "B" and "", and the empty tail is then dropped.
Option Compare Text
Public Class clsMMSAddStrings
    Implements torriRia.ImodelManager

    Private _fID As String = "mmAddStrings"
    Public roadName As String
    Public startChain As Double = -1.0E+30
    Public endChain As Double = 1.0E+30
    Public optOnOff As String = "1"
    Public gridData As New List(Of String)

    Public Sub breakString(ByVal data As String)
        Dim DSArray() As String
        Dim dArrayMain() As String
        dArrayMain = Split(data, "\G#@")
        DSArray = Split(dArrayMain(0), "|")
        On Error Resume Next
        _fID = DSArray(0)
        roadName = DSArray(1)
        startChain = Val(DSArray(2))
        endChain = Val(DSArray(3))
        optOnOff = DSArray(4)
        ' If the line has no "\G#@" section, the errors here and in AddRange are resumed, so
        ' gridData ends up as a new empty list.
        Dim glist() As String = Split(dArrayMain(1), "\#@")
        gridData = New List(Of String)
        gridData.AddRange(glist)
        ' Every row is written with a trailing "\#@", so the last split element is not a row.
        If gridData.Count > 0 AndAlso gridData(gridData.Count - 1) = "" Then gridData.RemoveAt(gridData.Count - 1)
    End Sub
    Public Function makeString() As String
        Dim s As String = _fID & "|" & roadName & "|" & startChain.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & endChain.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & optOnOff
        s = s & "\G#@" & makeStringArray(gridData)
        Return s
    End Function
    Private Function makeStringArray(ByVal data As List(Of String)) As String
        Dim s As String = ""
        For Each d As String In data
            s = s & d & "\#@"
        Next
        Return s
    End Function
    Public Function fid() As String Implements ImodelManager.fid
        Return _fID
    End Function
End Class

' Stores a road name, a chainage pair and an on/off flag, and writes them as five "|"-separated
' fields with no trailing separator. breakString reads these back by position, and a field missing
' from the input keeps its earlier value because errors are resumed.
Option Compare Text

Public Class clsMMAddRoad
    Implements torriRia.ImodelManager
    Private _fID As String = "mmRoad"
    Public roadName As String
    Public startChain As Double = -1.0E+30
    Public endChain As Double = 1.0E+30
    Public optOnOff As String = "1"

    Public Sub breakString(ByVal data As String)
        Dim DSArray() As String
        DSArray = Split(data, "|")
        On Error Resume Next
        _fID = DSArray(0)
        roadName = DSArray(1)
        ' Val reads only the leading number, so "12.5m" gives 12.5 and plain text gives 0.
        startChain = Val(DSArray(2))
        endChain = Val(DSArray(3))
        optOnOff = DSArray(4)
    End Sub
    Public Function makeString() As String
        Return _fID & "|" & roadName & "|" & startChain.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & endChain.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & optOnOff
    End Function
    Public Function fid() As String Implements ImodelManager.fid
        Return _fID
    End Function
End Class

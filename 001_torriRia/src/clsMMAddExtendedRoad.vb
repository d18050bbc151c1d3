' Holds one extended-road record and converts it to and from a single "|"-delimited line.
' makeString writes the fid and then twelve values, each followed by "|", and breakString reads
' the same positions back. Numbers are written with the invariant culture and read with Val, and
' both use "." as the decimal mark, so a written line parses back to the same values.
Option Compare Text

Public Class clsMMAddExtendedRoad
    Implements torriRia.ImodelManager

    Private _fID As String = "mmExtend"
    Public roadName As String
    Public startChain As Double = -1.0E+30
    Public endChain As Double = 1.0E+30
    Public leftLabel As String
    Public rightLabel As String
    Public leftExtension As Double
    Public rightExtension As Double
    Public chkAutoUpdate As String
    Public chkExtendLeftSlope As String
    Public chkExtendRightSlope As String
    Public leftSlope As Double
    Public rightSlope As Double

    Public Sub breakString(ByVal data As String)
        Dim DSArray() As String
        DSArray = Split(data, "|")
        ' Because errors are resumed, a line with fewer fields simply stops filling in. For
        ' "mmExtend|R1|10" only the fid, road name and startChain change, and endChain keeps
        ' 1.0E+30 or its earlier value.
        On Error Resume Next
        ' The fid comes from the data, so fid() afterwards returns whatever the first field held.
        _fID = DSArray(0)
        roadName = DSArray(1)
        startChain = Val(DSArray(2))
        endChain = Val(DSArray(3))
        leftLabel = DSArray(4)
        rightLabel = DSArray(5)
        leftExtension = Val(DSArray(6))
        rightExtension = Val(DSArray(7))
        chkAutoUpdate = DSArray(8)
        chkExtendLeftSlope = DSArray(9)
        chkExtendRightSlope = DSArray(10)
        leftSlope = Val(DSArray(11))
        rightSlope = Val(DSArray(12))
    End Sub
    ''' <summary>
    ''' The final "|" leaves an empty fourteenth field when the line is split again, and breakString
    ''' never reads that field.
    ''' </summary>
    Public Function makeString() As String
        Dim ss As System.Text.StringBuilder
        ss = New System.Text.StringBuilder
        ss.Append(_fID)
        ss.Append("|")
        ss.Append(roadName)
        ss.Append("|")
        ss.Append(startChain.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ss.Append("|")
        ss.Append(endChain.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ss.Append("|")
        ss.Append(leftLabel.ToString)
        ss.Append("|")
        ss.Append(rightLabel.ToString)
        ss.Append("|")
        ss.Append(leftExtension.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ss.Append("|")
        ss.Append(rightExtension.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ss.Append("|")
        ss.Append(chkAutoUpdate.ToString)
        ss.Append("|")
        ss.Append(chkExtendLeftSlope.ToString)
        ss.Append("|")
        ss.Append(chkExtendRightSlope.ToString)
        ss.Append("|")
        ss.Append(leftSlope.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ss.Append("|")
        ss.Append(rightSlope.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ss.Append("|")
        Return ss.ToString
    End Function
    Public Function fid() As String Implements ImodelManager.fid
        Return _fID
    End Function
End Class

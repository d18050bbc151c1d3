' Describes one road's entry in a set-out selection: its chainage range, spacing style, table and
' file names, and whether it is switched on. It is serialized as a "newSetOutItem|"-tagged,
' pipe-delimited string whose field order matches the breakString indices, and items sort by their
' order value.
Option Compare Text
Imports System.Text
Imports System.Globalization
Imports torriRia.modPublics
Public Class clsNewSetoutRoadSelectItem
    Implements System.IComparable
    Public order As Double
    Public startPointNumber As Integer
    Public roadName, roadType As String
    Public startCh, endCh As Double
    Public spacingStyle As String
    Public tableName As String
    Public fileName As String
    Public selected As String
    ''' <summary>
    ''' Defaults to "1", so a stored string that lacks field 11 leaves full extents on.
    ''' </summary>
    Public chkFullExtents As String = "1"
    ''' <summary>
    ''' Switched-off items show only "OFF". Otherwise "ON " is padded to the same width, and each
    ''' chainage gets three decimals. For example, selected "1", startCh 0, endCh 150.25 and spacing
    ''' "10m" give "ON 0.000 150.250 10m".
    ''' </summary>
    Public Function makeFormString() As String
        Dim ss As String = ""
        If selected = "1" Then
            ss = "ON "
        Else
            ss = "OFF"
            Return ss
        End If
        ss = ss & Format(startCh, "######0.000") & " "
        ss = ss & Format(endCh, "######0.000") & " "
        ss = ss & spacingStyle
        makeFormString = ss
    End Function
    Public Function makeString() As String
        Dim sb As New StringBuilder
        sb.Append("newSetOutItem")
        sb.Append("|")
        sb.Append(order.ToString)
        sb.Append("|")
        sb.Append(startPointNumber.ToString)
        sb.Append("|")
        sb.Append(roadName)
        sb.Append("|")
        sb.Append(roadType)
        sb.Append("|")
        ' The chainages use the invariant culture so that Val in breakString reads them back
        ' correctly.
        sb.Append(startCh.ToString(CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(endCh.ToString(CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(spacingStyle)
        sb.Append("|")
        sb.Append(tableName)
        sb.Append("|")
        sb.Append(fileName)
        sb.Append("|")
        sb.Append(selected)
        sb.Append("|")
        sb.Append(chkFullExtents)
        sb.Append("|")
        makeString = sb.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        Dim xx() As String = Split(data, "|")
        On Error Resume Next
        ' Missing trailing fields are skipped under On Error Resume Next and keep their earlier or
        ' default values.
        order = Val(xx(1))
        startPointNumber = Val(xx(2))
        roadName = xx(3)
        roadType = xx(4)
        startCh = Val(xx(5))
        endCh = Val(xx(6))
        spacingStyle = xx(7)
        tableName = xx(8)
        fileName = xx(9)
        selected = xx(10)
        chkFullExtents = xx(11)
    End Sub
    ''' <summary>
    ''' Equal orders return 0. Any item sorts before Nothing.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        End If
        ' An object of any other type raises an InvalidCastException here.
        Dim objectUser As clsNewSetoutRoadSelectItem = CType(obj, clsNewSetoutRoadSelectItem)
        If order < objectUser.order Then
            Return -1
        End If
        If order = objectUser.order Then Return 0
        Return 1
    End Function
End Class

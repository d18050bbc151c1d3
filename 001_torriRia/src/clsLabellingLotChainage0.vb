' Holds one lot-chainage label: a number, a polyline id, a road name, a distance along that
' polyline and an offset. The record moves to and from a pipe-separated string and a DataGridView
' row, using the same field order in columns 0 to 4. computeExisting and computeInsert rebuild a
' temporary alignment from the LW polyline, locate the lot point at distance, and project both
' tangent ends of the segment found there onto the named road, letting nearerEnd pick the result.
' Both return 0 on success, 90 if the road is not found, 91 if the polyline is not found, and 92
' if the segment's plotCode is not "T", a test Option Compare Text makes case-insensitive.
Option Compare Text
Imports System.Windows.Forms

Public Class clsLabellingLotChainage0
    Implements ILabelling

    Public number As Integer
    Public polyid As String
    Public roadname As String
    Public distance As Double
    Public offset As Integer
    ''' <summary>
    ''' For example, number 3, polyid A1, road Main, distance 12.5 and offset -1 give
    ''' "3|A1|Main|12.5|-1|", with a trailing pipe. Distance uses the invariant culture, so the
    ''' decimal separator is always ".".
    ''' </summary>
    Public Function makeARDstring() As String Implements ILabelling.makeARDstring
        Dim sb As New Text.StringBuilder
        sb.Append(number)
        sb.Append("|")
        sb.Append(polyid)
        sb.Append("|")
        sb.Append(roadname)
        sb.Append("|")
        sb.Append(distance.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(offset)
        sb.Append("|")
        Return sb.ToString
    End Function
    Public Sub breakstring(data As String) Implements ILabelling.breakstring
        Dim bits() As String = Split(data, "|")
        ' A string with too few fields raises an index error on the first missing field. Resume
        ' Next skips that assignment and the rest, leaving those fields unchanged.
        On Error Resume Next
        ' Val reads the leading number using "." as the decimal point, which matches the invariant
        ' format written by makeARDstring.
        number = Val(bits(0))
        polyid = Trim(bits(1))
        roadname = Trim(bits(2))
        distance = Val(bits(3))
        offset = Val(bits(4))
    End Sub
    Public Sub writetoflex(flex As DataGridView, rownumber As Integer) Implements ILabelling.writetoflex
        With flex.Rows(rownumber)
            .Cells(0).Value = number.ToString
            .Cells(1).Value = polyid
            .Cells(2).Value = roadname
            ' Distance is formatted 12 wide with 3 decimals and then trimmed, so the cell holds,
            ' for example, "12.500".
            .Cells(3).Value = Trim(myUtility.fPbFormat(distance, 12, 3))
            .Cells(4).Value = offset.ToString
        End With
    End Sub
    Public Sub readfromflex(flex As DataGridView, rownumber As Integer) Implements ILabelling.readfromflex
        With flex.Rows(rownumber)
            ' Val turns a non-numeric cell into 0.
            number = Val(.Cells(0).Value)
            polyid = .Cells(1).Value
            roadname = .Cells(2).Value
            distance = Val(.Cells(3).Value)
            offset = Val(.Cells(4).Value)
        End With
    End Sub


    Public Function computeExisting(ByRef linedata As clsLotChainage, ByRef xlot As Double, ByRef ylot As Double) As Integer
        'Identifies the linedata, so that the distance/offset can be then associated with it.
        Dim alignment As Integer = myalign.findAlignment(roadname)
        If (alignment <= 0) Then Return 90
        Dim template As BricscadDb.AcadLWPolyline
        If Not clsACW.returnLWPoly(polyid, template) Then Return 91

        'Populate the new alignment basis for the LAYOUT ID plotting.
        Dim mainAlignFrame As New clsTempAlignmentFrame(template)
        Dim newalignment As New clsMyAlignment(False)
        mainAlignFrame.setUpNewAlignment(newalignment)
        Dim seg As Integer
        ' The temporary alignment is built and expanded before pointLocation and returnSegment
        ' read it.
        newalignment.makeAlign(seg)
        newalignment.expandAlign()
        'find the lot pt
        Dim dist As Double
        ' The lot point lies at the stored distance with zero offset along the polyline, and its
        ' coordinates are returned through xlot and ylot.
        newalignment.pointLocation(distance, 0, xlot, ylot, dist)

        Dim data As AlignmentPtTYP = newalignment.returnSegment
        If data.plotCode <> "T" Then Return 92

        'Originally structured for multiple input, but only one implement 
        Dim pts As New List(Of clsLotChainage)
        Dim ppt As New clsLotChainage
        pts.Add(ppt)
        ' Both entries carry both tangent points. The first projects InTan onto the road and the
        ' second projects OutTan.
        ppt.x1 = data.InTanX
        ppt.y1 = data.InTanY
        ppt.x2 = data.OutTanX
        ppt.y2 = data.OutTanY

        Try
            myalign.stationOffset(alignment, ppt.x1, ppt.y1, ppt.roadchainage, ppt.roadoffset, dist)
        Catch
            ' A failed projection gives chainage -999 and offset 0, and is passed over in the
            ' comparison below when the other point succeeds.
            ppt.roadchainage = -999
            ppt.roadoffset = 0
        End Try

        ppt = New clsLotChainage
        pts.Add(ppt)
        ppt.x1 = data.InTanX
        ppt.y1 = data.InTanY
        ppt.x2 = data.OutTanX
        ppt.y2 = data.OutTanY
        Try
            myalign.stationOffset(alignment, ppt.x2, ppt.y2, ppt.roadchainage, ppt.roadoffset, dist)
        Catch
            ppt.roadchainage = -999
            ppt.roadoffset = 0
        End Try

        Dim stuff As clsLotChainage
        stuff = clsLotChainage.nearerEnd(pts(0), pts(1))

        linedata = stuff
        Return 0
    End Function

    ''' <summary>
    ''' Works like computeExisting, except that the distance is first derived from the picked point
    ''' xpt, ypt. This overwrites the distance field and sets offset to the side of the polyline the
    ''' point lies on.
    ''' </summary>
    Public Function computeInsert(ByRef linedata As clsLotChainage, xpt As Double, ypt As Double, ByRef xlot As Double, ByRef ylot As Double) As Integer
        'Identifies the linedata, so that the distance/offset can be then associated with it.
        Dim alignment As Integer = myalign.findAlignment(roadname)
        If (alignment <= 0) Then Return 90
        Dim template As BricscadDb.AcadLWPolyline
        If Not clsACW.returnLWPoly(polyid, template) Then Return 91

        'Populate the new alignment basis for the LAYOUT ID plotting.
        Dim mainAlignFrame As New clsTempAlignmentFrame(template)
        Dim newalignment As New clsMyAlignment(False)
        mainAlignFrame.setUpNewAlignment(newalignment)
        Dim seg As Integer
        newalignment.makeAlign(seg)
        newalignment.expandAlign()
        Dim dist As Double
        Dim sign As Double
        ' When checkOffsetSeg fails, the lot is placed at distance 0 with a positive side.
        If Not newalignment.checkOffsetSeg(xpt, ypt, distance, sign) Then
            distance = 0
            sign = 1
        End If
        'find the lot pt
        newalignment.pointLocation(distance, 0, xlot, ylot, dist)

        Dim data As AlignmentPtTYP = newalignment.returnSegment
        If data.plotCode <> "T" Then Return 92

        'Originally structured for multiple input, but only one implement 
        Dim pts As New List(Of clsLotChainage)
        Dim ppt As New clsLotChainage
        pts.Add(ppt)
        ppt.x1 = data.InTanX
        ppt.y1 = data.InTanY
        ppt.x2 = data.OutTanX
        ppt.y2 = data.OutTanY

        Try
            myalign.stationOffset(alignment, ppt.x1, ppt.y1, ppt.roadchainage, ppt.roadoffset, dist)
        Catch
            ppt.roadchainage = -999
            ppt.roadoffset = 0
        End Try

        ppt = New clsLotChainage
        pts.Add(ppt)
        ppt.x1 = data.InTanX
        ppt.y1 = data.InTanY
        ppt.x2 = data.OutTanX
        ppt.y2 = data.OutTanY
        Try
            myalign.stationOffset(alignment, ppt.x2, ppt.y2, ppt.roadchainage, ppt.roadoffset, dist)
        Catch
            ppt.roadchainage = -999
            ppt.roadoffset = 0
        End Try

        Dim stuff As clsLotChainage
        stuff = clsLotChainage.nearerEnd(pts(0), pts(1))

        ' Math.Sign reduces the side to -1, 0 or 1. For example, sign -3.2 stores offset -1.
        offset = Math.Sign(sign)
        linedata = stuff
        Return 0


    End Function

    Public Function entNumber() As Integer Implements ILabelling.entNumber
        Return number
    End Function
    Public Sub computeDataFirstInsert() Implements ILabelling.computeDataFirstInsert

    End Sub
    Public Sub computeDataMoved() Implements ILabelling.computeDataMoved

    End Sub


End Class

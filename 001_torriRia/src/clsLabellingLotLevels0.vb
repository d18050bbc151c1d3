' Holds one lot-level label tied to the polyline named by polyid, with a vertex, a distance along
' that polyline and a side offset. The label is moved between a pipe-delimited string, a grid row
' and the drawing. makeARDstring and breakstring are inverse forms for storage, and writetoflex
' and readfromflex exchange the first four fields with a DataGridView. computeExisting and
' computeInsert rebuild an alignment from the polyline, locate the label at distance, and measure
' the located segment's tangent points against myalign. Option Compare Text makes the plotCode
' test case-insensitive, so "t" also passes.
Option Compare Text
Imports BricscadApp
Imports BricscadDb

Public Class clsLabellingLotLevels0
    Implements ILabelling

    Public number As Integer
    Public polyid As String
    Public vertex As Integer
    Public distance As Double

    ''' <summary>
    ''' Set by computeInsert to the sign of si, so it is -1, 0 or 1 there. It is stored in the
    ''' string but never shown in the grid.
    ''' </summary>
    Public offset As Integer


    ''' <summary>
    ''' Fields are written in the order breakstring reads them, each followed by "|". For example
    ''' number 3, polyid "2A", vertex 1, distance 12.5 and offset -1 give "3|2A|1|12.5|-1|".
    ''' </summary>
    Public Function makeARDstring() As String Implements ILabelling.makeARDstring
        Dim ardstring As New System.Text.StringBuilder
        ardstring.Append(number)
        ardstring.Append("|")
        ardstring.Append(polyid)
        ardstring.Append("|")
        ardstring.Append(vertex)
        ardstring.Append("|")
        ' Invariant culture keeps the decimal point as ".", which Val in breakstring reads on any
        ' locale.
        ardstring.Append(distance.ToString(System.Globalization.CultureInfo.InvariantCulture))
        ardstring.Append("|")
        ardstring.Append(offset)
        ardstring.Append("|")

        Return ardstring.ToString()
    End Function
    Public Sub breakstring(data As String) Implements ILabelling.breakstring
        Dim breaks() As String = Split(data, "|")
        ' With fewer than five fields, the index errors are skipped and the missing fields keep
        ' their previous values.
        On Error Resume Next

        ' Val reads only the leading numeric text and gives 0 for text that is not numeric.
        number = Val(breaks(0))
        polyid = Trim(breaks(1))
        vertex = Val(breaks(2))
        distance = Val(breaks(3))
        offset = Val(breaks(4))

    End Sub
    Public Sub writetoflex(flex As DataGridView, rownumber As Integer) Implements ILabelling.writetoflex
        With flex.Rows.Item(rownumber)
            .Cells(0).Value = number.ToString
            .Cells(1).Value = polyid
            .Cells(2).Value = vertex.ToString
            ' Cell 4 is not written, and readfromflex does not read offset back, so offset
            ' survives a grid round trip unchanged.
            .Cells(3).Value = Trim(myUtility.fPbFormat(distance, 12, 3))


        End With

    End Sub
    Public Sub readfromflex(flex As DataGridView, rownumber As Integer) Implements ILabelling.readfromflex
        With flex.Rows.Item(rownumber)
            number = Val(.Cells(0).Value)
            polyid = .Cells(1).Value
            vertex = Val(.Cells(2).Value)
            distance = Val(.Cells(3).Value)


        End With
    End Sub

    ''' <summary>
    ''' Returns 91 when the polyline cannot be obtained and 92 when the located segment's plotCode
    ''' is not "T". Otherwise it returns 0, with xlot and ylot set to the label point and linedata
    ''' holding the in-tangent entry.
    ''' </summary>
    Public Function computeExisting(ByRef linedata As clsLotChainage, ByRef xlot As Double, ByRef ylot As Double) As Integer
        Dim acadPline As AcadLWPolyline
        Dim c As Integer
        If Not clsACW.returnLWPoly(polyid, acadPline) Then Return 91
        Dim myCAF As New clsTempAlignmentFrame(acadPline)
        Dim lotAlign As New clsMyAlignment(False)
        Dim i As Integer

        ' The alignment is filled from the polyline, then built and expanded in this order before
        ' pointLocation places the point at distance with zero offset.
        myCAF.setUpNewAlignment(lotAlign)
        lotAlign.makeAlign(i)
        lotAlign.expandAlign()

        Dim zoffset As Double
        lotAlign.pointLocation(distance, 0, xlot, ylot, zoffset)
        Dim thisSegment As AlignmentPtTYP
        ' The segment returned is the one reached by the preceding pointLocation call.
        thisSegment = lotAlign.returnSegment


        If thisSegment.plotCode <> "T" Then Return 92

        Dim zdat As clsLotChainage
        Dim rc As Double
        Dim zlots As New List(Of clsLotChainage)
        zdat = New clsLotChainage
        zlots.Add(zdat)
        zdat.x1 = thisSegment.InTanX
        zdat.y1 = thisSegment.InTanY
        zdat.x2 = thisSegment.OutTanX
        zdat.y2 = thisSegment.OutTanY
        Try
            myalign.stationOffset(c, zdat.x1, zdat.y1, zdat.roadchainage, zdat.roadoffset, zoffset)
        Catch ex As Exception
            ' -999 marks a chainage that stationOffset could not compute.
            zdat.roadchainage = -999
            zdat.roadoffset = 0
        End Try

        zdat = New clsLotChainage
        zlots.Add(zdat)
        zdat.x1 = thisSegment.InTanX
        zdat.y1 = thisSegment.InTanY
        zdat.x2 = thisSegment.OutTanX
        zdat.y2 = thisSegment.OutTanY
        Try
            myalign.stationOffset(c, zdat.x2, zdat.y2, zdat.roadchainage, zdat.roadoffset, zoffset)
        Catch ex As Exception
            zdat.roadchainage = -999
            zdat.roadoffset = 0
        End Try


        linedata = zlots(0)
        Return 0
    End Function

    Public Function computeInsert(ByRef linedata As clsLotChainage, xpt As Double, ypt As Double, ByRef xlot As Double, ByRef ylot As Double) As Integer
        Dim acadPline As AcadLWPolyline
        Dim c As Integer
        If Not clsACW.returnLWPoly(polyid, acadPline) Then Return 91
        Dim myCAF As New clsTempAlignmentFrame(acadPline)
        Dim lotAlign As New clsMyAlignment(False)
        Dim i As Integer

        myCAF.setUpNewAlignment(lotAlign)
        lotAlign.makeAlign(i)
        lotAlign.expandAlign()
        Dim si As Double

        ' checkOffsetSeg derives distance and si from the picked point. If it fails, the label
        ' falls back to distance 0 on the side si = 1.
        If Not lotAlign.checkOffsetSeg(xpt, ypt, distance, si) Then
            distance = 0
            si = 1
        End If


        Dim zoffset As Double
        lotAlign.pointLocation(distance, 0, xlot, ylot, zoffset)
        Dim thisSegment As AlignmentPtTYP
        thisSegment = lotAlign.returnSegment


        If thisSegment.plotCode <> "T" Then Return 92

        Dim zdat As clsLotChainage
        Dim rc As Double
        Dim zlots As New List(Of clsLotChainage)
        zdat = New clsLotChainage
        zlots.Add(zdat)
        zdat.x1 = thisSegment.InTanX
        zdat.y1 = thisSegment.InTanY
        zdat.x2 = thisSegment.OutTanX
        zdat.y2 = thisSegment.OutTanY
        Try
            myalign.stationOffset(c, zdat.x1, zdat.y1, zdat.roadchainage, zdat.roadoffset, zoffset)
        Catch ex As Exception
            zdat.roadchainage = -999
            zdat.roadoffset = 0
        End Try

        zdat = New clsLotChainage
        zlots.Add(zdat)
        zdat.x1 = thisSegment.InTanX
        zdat.y1 = thisSegment.InTanY
        zdat.x2 = thisSegment.OutTanX
        zdat.y2 = thisSegment.OutTanY
        Try
            myalign.stationOffset(c, zdat.x2, zdat.y2, zdat.roadchainage, zdat.roadoffset, zoffset)
        Catch ex As Exception
            zdat.roadchainage = -999
            zdat.roadoffset = 0
        End Try


        linedata = zlots(0)
        ' Only the side is kept. For example, si = -3.2 stores offset -1.
        offset = Math.Sign(si)
        Return 0
    End Function
    Public Function entNumber() As Integer Implements ILabelling.entNumber
        Return number
    End Function
    ''' <summary>
    ''' These interface members do nothing for this label type.
    ''' </summary>
    Public Sub computeDataFirstInsert() Implements ILabelling.computeDataFirstInsert
    End Sub
    Public Sub computeDataMoved() Implements ILabelling.computeDataMoved
    End Sub

End Class

' Holds one lot label record (number, polyline id, distance, offset) and moves it between a
' pipe-delimited string, a grid row and the drawing. makeARDstring and breakstring use the same
' field order, number|polyid|distance|offset. computeExisting and computeInsert both look up the
' polyline by id, build an alignment from it, and find the point at the stored distance. They
' return that point's coordinates through xlot/ylot and the end points of its tangent segment
' through linedata, and computeInsert first re-derives distance and offset from a picked point.
' Both return 0 on success, 91 when the polyline id does not resolve, and 92 when the segment's
' plot code is not "T".
Option Compare Text
Imports BricscadDb
Public Class clsLabellingLotBearAndDist0
    Implements ILabelling

    'supports labelling of the linear style of the lot bearing and distance, not the original version (clsLabellingLotBearAndDist2
    'that was for the display in model space
    Public number As Integer
    Public polyid As String
    Public distance As Double
    ''' <summary>
    ''' computeInsert sets this to Math.Sign of the side found by checkOffsetSeg, so it holds -1, 0
    ''' or 1.
    ''' </summary>
    Public offset As Integer
    Public Function makeARDstring() As String Implements ILabelling.makeARDstring
        Dim sb As New System.Text.StringBuilder
        sb.Append(number)
        sb.Append("|")
        sb.Append(polyid)
        sb.Append("|")
        ' The invariant culture always writes "." as the decimal point, which Val in breakstring
        ' reads back. For example, 12.5 becomes "12.5" rather than "12,5".
        sb.Append(distance.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(offset)
        sb.Append("|")
        ' Example: number 3, polyid "A7", distance 12.5 and offset -1 give "3|A7|12.5|-1|", with a
        ' trailing pipe.
        Return (sb.ToString)
    End Function
    Public Sub breakstring(ByVal data As String) Implements ILabelling.breakstring
        Dim dataArray() As String
        dataArray = Split(data, "|")
        ' If data has fewer than four fields, the failing index reads are skipped, and those
        ' fields keep their previous values.
        On Error Resume Next
        ' Val takes the leading number and gives 0 for non-numeric text.
        number = Val(dataArray(0))
        polyid = Trim(dataArray(1))
        distance = Val(dataArray(2))
        offset = Val(dataArray(3))
    End Sub
    Public Sub writetoflex(ByVal flex As DataGridView, ByVal rownumber As Integer) Implements ILabelling.writetoflex
        With flex.Rows(rownumber)
            .Cells(0).Value = number.ToString
            .Cells(1).Value = polyid
            ' The distance is formatted by myUtility.fPbFormat and trimmed for display, and
            ' readfromflex parses it back with Val.
            .Cells(2).Value = Trim(myUtility.fPbFormat(distance, 12, 3))
            .Cells(3).Value = offset.ToString
        End With
    End Sub
    Public Sub readfromflex(ByVal flex As DataGridView, ByVal rownumber As Integer) Implements ILabelling.readfromflex
        With flex.Rows(rownumber)
            number = Val(.Cells(0).Value)
            polyid = .Cells(1).Value
            distance = Val(.Cells(2).Value)
            offset = Val(.Cells(3).Value)
        End With
    End Sub
    Public Function computeExisting(ByRef linedata As clsLotChainage, ByRef xlot As Double, ByRef ylot As Double) As Integer
        Dim acpoly As AcadLWPolyline
        Dim retcode As Integer
        ' The method exits with 91 before any alignment is built if the id does not resolve.
        If Not clsACW.returnLWPoly(polyid, acpoly) Then
            'reports missing polyline
            Return 91
        End If
        Dim tempAlignment As New clsTempAlignmentFrame(acpoly)
        Dim a1 As New clsMyAlignment(False)
        tempAlignment.setUpNewAlignment(a1)
        a1.makeAlign(retcode)
        a1.expandAlign()
        Dim theta As Double
        ' The point is placed at the stored distance with zero offset, which fills xlot/ylot.
        a1.pointLocation(distance, 0, xlot, ylot, theta)
        'so now we have the xlot and ylot - not much else to do here.
        'need to return linedata though as we need the bearing of the normal segment
        Dim thisSeg As AlignmentPtTYP = a1.returnSegment
        ' xlot/ylot are already set even when 92 is returned.
        If thisSeg.plotCode <> "T" Then
            'reports lot entity not lot line
            Return 92
        End If
        Dim lineDataList As New List(Of clsLotChainage)
        Dim thischainage As New clsLotChainage
        lineDataList.Add(thischainage)
        With thischainage
            .x1 = thisSeg.InTanX
            .y1 = thisSeg.InTanY
            .x2 = thisSeg.OutTanX
            .y2 = thisSeg.OutTanY
            ' Only the tangent end points come from the segment, while the road chainage is fixed
            ' at -999 and the road offset at 0.
            .roadchainage = -999
            .roadoffset = 0
        End With
        thischainage = New clsLotChainage
        lineDataList.Add(thischainage)
        With thischainage
            .x1 = thisSeg.InTanX
            .y1 = thisSeg.InTanY
            .x2 = thisSeg.OutTanX
            .y2 = thisSeg.OutTanY
            .roadchainage = -999
            .roadoffset = 0
        End With
        ' Only the first list entry is passed back to the caller.
        linedata = lineDataList(0)
        Return 0
    End Function
    Public Function computeInsert(ByRef linedata As clsLotChainage, ByVal xpt As Double, ByVal ypt As Double, ByRef xlot As Double, ByRef ylot As Double) As Integer
        Dim acpoly As AcadLWPolyline
        Dim retcode As Integer
        If Not clsACW.returnLWPoly(polyid, acpoly) Then
            'reports missing polyline
            Return 91
        End If
        Dim tempAlignment As New clsTempAlignmentFrame(acpoly)
        Dim a1 As New clsMyAlignment(False)
        tempAlignment.setUpNewAlignment(a1)
        a1.makeAlign(retcode)
        a1.expandAlign()
        'need to check the offset
        Dim theSign As Double
        ' If checkOffsetSeg fails, distance resets to 0 and the sign to 1, so offset ends up as 1.
        ' This overwrites the stored distance.
        If Not a1.checkOffsetSeg(xpt, ypt, distance, theSign) Then
            distance = 0
            theSign = 1
        End If

        Dim theta As Double
        a1.pointLocation(distance, 0, xlot, ylot, theta)
        'so now we have the xlot and ylot - not much else to do here.
        'need to return linedata though as we need the bearing of the normal segment
        Dim thisSeg As AlignmentPtTYP = a1.returnSegment
        If thisSeg.plotCode <> "T" Then
            'reports lot entity not lot line
            Return 92
        End If
        Dim lineDataList As New List(Of clsLotChainage)
        Dim thischainage As New clsLotChainage
        lineDataList.Add(thischainage)
        With thischainage
            .x1 = thisSeg.InTanX
            .y1 = thisSeg.InTanY
            .x2 = thisSeg.OutTanX
            .y2 = thisSeg.OutTanY
            .roadchainage = -999
            .roadoffset = 0
        End With
        thischainage = New clsLotChainage
        lineDataList.Add(thischainage)
        With thischainage
            .x1 = thisSeg.InTanX
            .y1 = thisSeg.InTanY
            .x2 = thisSeg.OutTanX
            .y2 = thisSeg.OutTanY
            .roadchainage = -999
            .roadoffset = 0
        End With
        linedata = lineDataList(0)
        ' Example: a sign of -2.3 gives offset -1, and a sign of 1 gives offset 1.
        offset = Math.Sign(theSign)
        Return 0
    End Function
    Public Function entNumber() As Integer Implements ILabelling.entNumber
        Return number
    End Function

    ''' <summary>
    ''' Both subs are empty, so these ILabelling calls leave this label unchanged.
    ''' </summary>
    Public Sub computeDataFirstInsert() Implements ILabelling.computeDataFirstInsert
    End Sub

    Public Sub computeDataMoved() Implements ILabelling.computeDataMoved
    End Sub
End Class

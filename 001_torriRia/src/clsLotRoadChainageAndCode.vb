' Gives a lot point a height from a road, located by a road code, an optional chainage and an
' extra code offset. The road level is fetched through roadBridge into a clsRoadLevels request.
' The lift and a percentage grade are applied over the plan distance from the point to the road
' position the request returns. The fields in formVar are saved and loaded as one record that
' starts with fid, in formVar order. Errors are reported through the parent point's zerror and
' zValueCalculateError, not through the return value.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsLotRoadChainageAndCode
    Implements IPolyLotRelate
    Public cboRoadOffset As New clsDataStorage("cboRoadOffset", "", controltype.combo, comboSpecial.roads2)
    Public cboCode As New clsDataStorage("cboCode", "", controltype.combo, comboSpecial.AllCode6)
    Public txtRoadOffsetSlope As New clsDataStorage("txtRoadOffsetSlope", "", controltype.textbox)
    Public txtRoadOffsetDeltaz As New clsDataStorage("txtRoadOffsetDeltaz", "", controltype.textbox)
    Public txtdChainage As New clsDataStorage("txtdChainage", "", controltype.textbox)
    Public txtdRoadOffsetOffset As New clsDataStorage("txtdRoadOffsetOffset", "", controltype.textbox)
    Public chkOmit As clsDataStorage
    ''' <summary>
    ''' The field order here is the record layout read by breakString, so a change in order breaks
    ''' records already saved.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public Sub New()
        formVar.Add(cboRoadOffset)
        formVar.Add(cboCode)
        formVar.Add(txtRoadOffsetSlope)
        formVar.Add(txtRoadOffsetDeltaz)
        formVar.Add(txtdChainage)
        formVar.Add(txtdRoadOffsetOffset)
        chkOmit = New clsDataStorage("chkOmit", "", controltype.check)
        formVar.Add(chkOmit)
    End Sub
    Public Sub makestring(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim txt1 As New System.Text.StringBuilder
        appendItem(txt1, fid())
        For Each v In formVar
            appendItem(txt1, v.text)
        Next
        output.Add(txt1.ToString())
    End Sub
    Public Sub breakString(data As String) Implements IPolyLotRelate.breakString
        Dim elements() As String = Split(data, "|")
        For v = 0 To formVar.Count - 1
            ' Field v takes element v+1 because element 0 holds the fid. Fields past the end of a
            ' short record keep their current values.
            If v + 1 <= UBound(elements) Then
                formVar(v).setTextAndCompute(elements(v + 1))
            End If
        Next
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return 3116
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        zv = -1.0E+30
        Dim rdno As Integer
        rdno = roadBridge.findRoad(cboRoadOffset.text)
        ' findRoad returning zero or less means the road named in the combo is unknown.
        If rdno > 0 Then
            Dim lv As New roadsDrainsCommunicator.clsRoadLevels
            lv.roadname = cboRoadOffset.text
            lv.x = x
            lv.y = y
            lv.code = cboCode.text
            lv.additionalCodeOffset = txtdRoadOffsetOffset.Value
            ' An empty chainage box sends -1 and leaves chainageSpecified unset on the new
            ' request. Any text at all sends its value and sets the flag.
            If txtdChainage.text = "" Then
                lv.chainage = -1
            Else
                lv.chainage = txtdChainage.Value
                lv.chainageSpecified = True
            End If
            roadBridge.returnRoadLevels(lv)
            ' zerror is copied whether or not the lookup worked. On failure zv stays at -1.0E+30
            ' and fromX/fromY stay at the sentinel.
            parent.zerror = lv.errorflag
            If lv.errorflag = ERRORENUMS.ERP_OK Then
                parent.fromX = lv.offx
                parent.fromY = lv.offy
                zv = lv.computedZ + txtRoadOffsetDeltaz.Value
                Dim dst As Double = myutilities.distance(x, y, lv.offx, lv.offy)
                ' With a road level of 50, lift 0.1, slope -2 and a distance of 10 to (offx,
                ' offy), zv = 50 + 0.1 + 10 * 0.01 * -2 = 49.9.
                zv = zv + dst * 0.01 * txtRoadOffsetSlope.Value
            End If
        Else
            parent.zerror = ERRORENUMS.ERP_RoadNotFound
            parent.zValueCalculateError = True
        End If
        Return True
    End Function
    Public Function formString() As String Implements IPolyLotRelate.formString
        Dim rc As String
        rc = GETTEXT(-9999, "Road Code")
        Dim dx As clsALLData
        dx = returnCurrentDrawing()
        Dim nm As String
        ' The combo text is a GUID, so it is turned into a road name for display.
        nm = dx.nameFromGUID(cboRoadOffset.text)
        rc = rc & " " & nm & " " & cboCode.text
        Return rc
    End Function

End Class

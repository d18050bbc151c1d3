' Gives a lot point a height from a road at a fixed offset. The offset is sent to roadBridge in a
' clsRoadLevels request with an empty code. The lift and a percentage grade are applied over the
' plan distance to the road position returned. formvar fixes the order in which makestring writes
' the fields after fid and breakString restores them. zval returns True on every path and reports
' problems only through the parent point's error fields.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsLotRoadOffset
    Implements IPolyLotRelate
    Public cboRoadOffset As New clsDataStorage("cboRoadOffset", "", controltype.combo, comboSpecial.roads2)
    Public txtdRoadOffsetOffset As New clsDataStorage("txtdRoadOffsetOffset", "", controltype.textbox)
    Public txtRoadOffsetSlope As New clsDataStorage("txtRoadOffsetSlope", "", controltype.textbox)
    Public txtRoadOffsetDeltaz As New clsDataStorage("txtRoadOffsetDeltaz", "", controltype.textbox)
    Public chkOmit As clsDataStorage
    ''' <summary>
    ''' Field positions here are the record layout, so new fields belong at the end if older records
    ''' must still load.
    ''' </summary>
    Public formvar As New List(Of clsDataStorage)
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formvar
    End Function
    Public Sub New()
        formvar.Add(cboRoadOffset)
        formvar.Add(txtdRoadOffsetOffset)
        formvar.Add(txtRoadOffsetSlope)
        formvar.Add(txtRoadOffsetDeltaz)
        chkOmit = New clsDataStorage("chkOmit", "", controltype.check)
        formvar.Add(chkOmit)
    End Sub
    Public Sub makestring(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim txt1 As New System.Text.StringBuilder
        appendItem(txt1, fid())
        For Each v In formvar
            appendItem(txt1, v.text)
        Next
        output.Add(txt1.ToString())
    End Sub
    Public Sub breakString(data As String) Implements IPolyLotRelate.breakString
        Dim elements() As String = Split(data, "|")
        For v = 0 To formvar.Count - 1
            ' Element 0 is the fid, so field v reads element v+1. A short record leaves the
            ' remaining fields unchanged.
            If v + 1 <= UBound(elements) Then
                formvar(v).setTextAndCompute(elements(v + 1))
            End If
        Next
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return 3106
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        parent.zerror = ERRORENUMS.ERP_OK
        zv = -1.0E+30
        Dim rdno As Integer
        rdno = roadBridge.findRoad(cboRoadOffset.text)
        If rdno > 0 Then
            Dim lv As New roadsDrainsCommunicator.clsRoadLevels
            lv.roadname = cboRoadOffset.text
            lv.x = x
            lv.y = y
            ' The code is left empty and only offset is set. No chainage is given, so the request
            ' keeps its defaults for that.
            lv.code = ""
            lv.offset = txtdRoadOffsetOffset.Value
            roadBridge.returnRoadLevels(lv)
            parent.zerror = lv.errorflag
            ' Only a clean lookup sets the origin and zv. Otherwise both stay at -1.0E+30 and
            ' zerror holds the lookup's error.
            If lv.errorflag = ERRORENUMS.ERP_OK Then
                parent.fromX = lv.offx
                parent.fromY = lv.offy
                zv = lv.computedZ + txtRoadOffsetDeltaz.Value
                Dim dst As Double = myutilities.distance(x, y, lv.offx, lv.offy)
                ' With a road level of 30, lift 0.5, slope 2 and a distance of 5, zv = 30 + 0.5 +
                ' 5 * 0.01 * 2 = 30.6.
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
        rc = GETTEXT(-9999, "Road Offset")
        Dim dx As clsALLData
        dx = returnCurrentDrawing()
        Dim nm As String
        nm = dx.nameFromGUID(cboRoadOffset.text)
        ' The offset is shown in a 12-wide field to 3 decimals, then trimmed.
        rc = rc & " " & nm & "  Offset " & Trim(myUtility.fPbFormat(txtdRoadOffsetOffset.Value, 12, 3))
        Return rc
    End Function

End Class

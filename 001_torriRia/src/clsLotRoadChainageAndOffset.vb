' Gives a lot point a height from a road at a stored chainage and offset. A clsRoadLevels request
' goes through roadBridge, and the lift plus a percentage grade are added over the plan distance
' back to the road position it returns. The fields in formVar form a record headed by fid, written
' by makestring and read back by breakString in formVar order. The parent point receives the
' origin used and any error state, and zval itself returns True on every path.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsLotRoadChainageAndOffset
    Implements IPolyLotRelate
    Public cboRoadOffset As New clsDataStorage("cboRoadOffset", "", controltype.combo, comboSpecial.roads2)
    Public txtRoadOffsetSlope As New clsDataStorage("txtRoadOffsetSlope", "", controltype.textbox)
    Public txtRoadOffsetDeltaz As New clsDataStorage("txtRoadOffsetDeltaz", "", controltype.textbox)
    Public txtdChainage As New clsDataStorage("txtdChainage", "", controltype.textbox)
    Public txtdRoadOffsetOffset As New clsDataStorage("txtdRoadOffsetOffset", "", controltype.textbox)
    Public chkOmit As clsDataStorage
    ''' <summary>
    ''' Entries are saved by position, so reordering or inserting fields shifts the values of
    ''' records already saved.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public Sub New()
        formVar.Add(cboRoadOffset)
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
            If v + 1 <= UBound(elements) Then
                ' Element 0 is the fid, so field v reads element v+1. A record with fewer elements
                ' leaves the later fields untouched.
                formVar(v).setTextAndCompute(elements(v + 1))
            End If
        Next
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return 3117
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        parent.zerror = ERRORENUMS.ERP_OK
        zv = -1.0E+30
        Dim rdno As Integer
        rdno = roadBridge.findRoad(cboRoadOffset.text)
        ' A road number of zero or less means the combo names no known road, which is reported as
        ' ERP_RoadNotFound.
        If rdno > 0 Then
            Dim lv As New roadsDrainsCommunicator.clsRoadLevels
            lv.roadname = cboRoadOffset.text
            lv.x = x
            lv.y = y
            lv.chainage = txtdChainage.Value
            ' Both the chainage and its flag are set here, as in clsLotRoadChainageAndCode.
            lv.chainageSpecified = True
            ' The code is cleared and offset is set, as in clsLotRoadOffset. The code-based
            ' classes set code and additionalCodeOffset instead.
            lv.code = ""
            lv.offset = txtdRoadOffsetOffset.Value
            roadBridge.returnRoadLevels(lv)
            ' On any error from the lookup, zv remains -1.0E+30 and the origin remains at the
            ' sentinel. Only zerror records the cause.
            parent.zerror = lv.errorflag
            If lv.errorflag = ERRORENUMS.ERP_OK Then
                parent.fromX = lv.offx
                parent.fromY = lv.offy
                zv = lv.computedZ + txtRoadOffsetDeltaz.Value
                Dim dst As Double = myutilities.distance(x, y, lv.offx, lv.offy)
                ' A slope of 3 over a distance of 20 adds 20 * 0.01 * 3 = 0.6 to the road level
                ' plus lift.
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
        nm = dx.nameFromGUID(cboRoadOffset.text)
        ' The road is shown by name, with chainage and offset each formatted to 3 decimals.
        rc = rc & " " & nm & " " & Trim(myUtility.fPbFormat(txtdChainage.Value, 10, 3)) & "  " & Trim(myUtility.fPbFormat(txtdRoadOffsetOffset.Value, 10, 3))
        Return rc
    End Function

End Class

' Gives a lot point a height from a named road code on a chosen road, shifted by an extra code
' offset. roadBridge fills a clsRoadLevels request. zval then adds a lift and a percentage grade
' over the plan distance to the returned road position. formVar holds the fields in the order
' makestring writes them after fid and breakString reads them back. Failures are carried in the
' parent point's zerror and zValueCalculateError, while zval returns True.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsLotRoadCode
    Implements IPolyLotRelate
    Public cboRoadCode As New clsDataStorage("cboRoadCode", "", controltype.combo, comboSpecial.roads2)
    Public cboCodeToUse As New clsDataStorage("cboCodeToUse", "", controltype.combo, comboSpecial.AllCode6)
    Public txtRoadCodeSlope As New clsDataStorage("txtRoadCodeSlope", "", controltype.textbox)
    Public txtRoadCodeDeltaz As New clsDataStorage("txtRoadCodeDeltaz", "", controltype.textbox)
    ''' <summary>
    ''' This field is created in the constructor, not in an initializer, but it is still added
    ''' fifth. Its position in formVar is what links it to its slot in saved records.
    ''' </summary>
    Public txtdRoadOffsetOffset As clsDataStorage
    Public chkOmit As clsDataStorage
    Public formVar As New List(Of clsDataStorage)
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public Sub New()
        formVar.Add(cboRoadCode)
        formVar.Add(cboCodeToUse)
        formVar.Add(txtRoadCodeSlope)
        formVar.Add(txtRoadCodeDeltaz)
        txtdRoadOffsetOffset = New clsDataStorage("txtdRoadOffsetOffset", "", controltype.textbox)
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
            ' Element 0 is the fid, so field v uses element v+1. Missing trailing elements leave
            ' those fields as they were.
            If v + 1 <= UBound(elements) Then
                formVar(v).setTextAndCompute(elements(v + 1))
            End If
        Next
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return 3107
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        zv = -1.0E+30
        Dim rdno As Integer
        rdno = roadBridge.findRoad(cboRoadCode.text)
        If rdno > 0 Then
            Dim lv As New roadsDrainsCommunicator.clsRoadLevels
            lv.roadname = cboRoadCode.text
            lv.x = x
            lv.y = y
            lv.code = cboCodeToUse.text
            ' No chainage is set, so the request keeps whatever chainage defaults clsRoadLevels
            ' has.
            lv.additionalCodeOffset = Me.txtdRoadOffsetOffset.Value
            roadBridge.returnRoadLevels(lv)
            ' zerror is taken from the lookup even on failure. In that case zv stays -1.0E+30.
            parent.zerror = lv.errorflag
            If lv.errorflag = ERRORENUMS.ERP_OK Then
                parent.fromX = lv.offx
                parent.fromY = lv.offy
                zv = lv.computedZ + txtRoadCodeDeltaz.Value
                Dim dst As Double = myutilities.distance(x, y, lv.offx, lv.offy)
                ' With a code level of 12, lift 0, slope 1.5 and a distance of 8, zv = 12 + 8 *
                ' 0.01 * 1.5 = 12.12.
                zv = zv + dst * 0.01 * txtRoadCodeSlope.Value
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
        nm = dx.nameFromGUID(cboRoadCode.text)
        rc = rc & " " & nm & " " & cboCodeToUse.text
        Return rc
    End Function

End Class

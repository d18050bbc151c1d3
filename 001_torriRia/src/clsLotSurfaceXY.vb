' Gives a lot point a height from a surface sampled at one fixed XY position, not at the point. A
' percentage grade is then applied over the plan distance from that position to the point. Unlike
' the other fields, the two coordinate fields can be stored as full-precision numbers: makestring
' writes them with G17, and breakString parses them back and reformats them. zval always reports
' the fixed position as the parent's origin and signals failures through the parent's error
' fields.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsLotSurfaceXY
    Implements IPolyLotRelate
    Public cboSurfaceXY As New clsDataStorage("cboSurfaceXY", "", controltype.combo, comboSpecial.surfaces8)
    Public txtsurfacexydeltaz As New clsDataStorage("txtsurfacexydeltaz", "", controltype.textbox)
    Public txtDSurfacex As New clsDataStorage("txtDSurfacex", "", controltype.textbox)
    Public txtdSurfacey As New clsDataStorage("txtdSurfacey", "", controltype.textbox)
    Public txtsurfacexySlope As New clsDataStorage("txtsurfacexySlope", "", controltype.textbox)
    Public chkOmit As clsDataStorage
    ''' <summary>
    ''' Saved records are positional, so the order here, with the coordinates third and fourth, must
    ''' not change.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public Sub New()
        formVar.Add(cboSurfaceXY)
        formVar.Add(txtsurfacexydeltaz)
        ' Both coordinate fields get a width of 16 and 3 decimals. breakString reads these back
        ' through fW and dp when it reformats a loaded value.
        txtDSurfacex.setValueOpt(16, 3)
        formVar.Add(txtDSurfacex)
        txtdSurfacey.setValueOpt(16, 3)
        formVar.Add(txtdSurfacey)
        formVar.Add(txtsurfacexySlope)
        chkOmit = New clsDataStorage("chkOmit", "", controltype.check)
        formVar.Add(chkOmit)
    End Sub
    Public Sub makestring(output As List(Of String)) Implements IPolyLotRelate.makestring
        Dim txt1 As New System.Text.StringBuilder
        appendItem(txt1, fid())
        For Each v In formVar
            If v.useValue Then
                ' G17 writes every significant digit of the double, so a coordinate survives a
                ' save and reload even if its display text is rounded.
                appendItem(txt1, v.Value.ToString("G17"))
            Else
                appendItem(txt1, v.text)
            End If

        Next
        output.Add(txt1.ToString())
    End Sub
    Public Sub breakString(data As String) Implements IPolyLotRelate.breakString
        Dim elements() As String = Split(data, "|")
        For v = 0 To formVar.Count - 1
            If v + 1 <= UBound(elements) Then
                If formVar(v).useValue Then
                    Dim fw As Integer = formVar(v).fW
                    Dim dp As Integer = formVar(v).dp
                    ' myUVal parses the stored number. setValueAndText then sets the value and
                    ' rebuilds the text with the field's own width and decimals.
                    Dim val As Double = myUVal(elements(v + 1))
                    formVar(v).setValueAndText(val, fw, dp)
                Else
                    formVar(v).setTextAndCompute(elements(v + 1))
                End If
            End If
        Next
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return 3109
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        ' The origin is set to the fixed position before any check, so it holds even when the
        ' surface is not found.
        parent.fromX = txtDSurfacex.Value
        parent.fromY = txtdSurfacey.Value
        parent.zValueCalculateError = False

        parent.zerror = ERRORENUMS.ERP_OK
        zv = -1.0E+30
        Dim surfno As Integer

        surfno = zdat.mysurface.findSurface(cboSurfaceXY.text)

        If surfno = 0 Then
            parent.zValueCalculateError = True
            parent.zerror = ERRORENUMS.ERP_SurfaceNotFound
            Return True
        End If

        Dim zz As Double
        ' The height is read at the fixed position, so every point using this record starts from
        ' the same surface height.
        zz = zdat.mysurface.getHeight(surfno, txtDSurfacex.Value, txtdSurfacey.Value)

        If zz < -1.0E+29 Then
            parent.zValueCalculateError = True
            parent.zerror = ERRORENUMS.ERP_SurfaceOutOfBounds
            Return True
        End If
        Dim dst As Double
        dst = myUtility.distance(txtDSurfacex.Value, txtdSurfacey.Value, x, y)
        ' With a surface height of 20 at the fixed position, lift 0.3, slope 4 and a distance of
        ' 25, zv = 20 + 0.3 + 25 * 0.01 * 4 = 21.3.
        zv = zz + txtsurfacexydeltaz.Value + dst * 0.01 * txtsurfacexySlope.Value

        Return True


    End Function
    Public Function formString() As String Implements IPolyLotRelate.formString
        Dim rc As String
        rc = GETTEXT(-9999, "Surface XY")
        ' The raw text of the lift and slope fields is shown as typed, without reformatting.
        rc = rc & " " & cboSurfaceXY.text & " " & txtsurfacexydeltaz.text & " " & txtsurfacexySlope.text
        Return rc
    End Function

End Class

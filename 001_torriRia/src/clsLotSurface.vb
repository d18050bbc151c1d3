' Gives a lot point the height of a chosen surface at the point itself, plus a fixed lift, with no
' grade. The surface is looked up by name in zdat.mysurface. fromX and fromY stay at the sentinel
' because no separate origin is involved. formVar fixes the order in which makestring and
' breakString save and restore the fields after fid.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsLotSurface
    Implements IPolyLotRelate
    Public cboSurface As New clsDataStorage("cboSurface", "", controltype.combo, comboSpecial.surfaces8)
    Public txtSurfaceDeltaz As New clsDataStorage("txtSurfaceDeltaz", "", controltype.textbox)
    Public chkOmit As clsDataStorage
    ''' <summary>
    ''' The entry order is the saved record layout, so changing it misreads older records.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formVar
    End Function
    Public Sub New()
        formVar.Add(cboSurface)
        formVar.Add(txtSurfaceDeltaz)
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
            ' Element 0 is the fid, so field v takes element v+1. Extra fields beyond a short
            ' record keep their values.
            If v + 1 <= UBound(elements) Then
                formVar(v).setTextAndCompute(elements(v + 1))
            End If
        Next
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return 3108
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False

        parent.zerror = ERRORENUMS.ERP_OK
        zv = -1.0E+30
        Dim surfno As Integer

        surfno = zdat.mysurface.findSurface(cboSurface.text)

        ' findSurface returns 0 when no surface matches the combo text. That case ends with
        ' ERP_SurfaceNotFound and zv at -1.0E+30.
        If surfno = 0 Then
            parent.zValueCalculateError = True
            parent.zerror = ERRORENUMS.ERP_SurfaceNotFound
            Return True
        End If

        Dim zz As Double
        zz = zdat.mysurface.getHeight(surfno, x, y)

        ' getHeight values below -1.0E+29 are taken as no height, meaning the point lies outside
        ' the surface.
        If zz < -1.0E+29 Then
            parent.zValueCalculateError = True
            parent.zerror = ERRORENUMS.ERP_SurfaceOutOfBounds
            Return True
        End If
        ' With a surface height of 42.3 and a lift of -0.15, zv = 42.15.
        zv = zz + txtSurfaceDeltaz.Value
        Return True


    End Function
    Public Function formString() As String Implements IPolyLotRelate.formString
        Dim rc As String
        rc = GETTEXT(-9999, "Surface")
        rc = rc & " " & cboSurface.text & " " & Trim(myUtility.fPbFormat(txtSurfaceDeltaz.Value, 12, 3))
        Return rc
    End Function

End Class

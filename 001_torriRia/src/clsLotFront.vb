' Gives a lot point a height taken from its computed front point: the front z, plus a fixed lift,
' plus a percentage grade times the plan distance to that point. The fields live in formvar, which
' the form reads through returnFormControls. makestring and breakString walk formvar in the same
' order to save and load one record that starts with fid. zval records its outcome in the parent
' point it is given.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsLotFront
    Implements IPolyLotRelate
    Public txtFrontSlope As New clsDataStorage("txtFrontSlope", "", controltype.textbox)
    Public txtFrontDeltaz As New clsDataStorage("txtFrontDeltaz", "", controltype.textbox)
    Public chkOmit As clsDataStorage
    ''' <summary>
    ''' The order of formvar sets the field order of the saved record, so inserting or reordering
    ''' entries makes older records load into the wrong fields.
    ''' </summary>
    Public formvar As New List(Of clsDataStorage)
    Public Function returnFormControls() As List(Of clsDataStorage) Implements IPolyLotRelate.returnFormControls
        Return formvar
    End Function
    Public Sub New()
        formvar.Add(txtFrontSlope)
        formvar.Add(txtFrontDeltaz)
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
            ' Element 0 is the fid that makestring writes, so field v reads element v+1. A short
            ' record leaves the fields it lacks unchanged.
            If v + 1 <= UBound(elements) Then
                formvar(v).setTextAndCompute(elements(v + 1))
            End If
        Next
    End Sub
    Public Function fid() As String Implements IPolyLotRelate.fid
        Return 3110
    End Function
    Public Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean Implements IPolyLotRelate.zval
        parent.fromX = -1.0E+30
        parent.fromY = -1.0E+30
        parent.zValueCalculateError = False
        parent.zerror = ERRORENUMS.ERP_OK
        zv = -1.0E+30
       
        If parent.frontPoint Is Nothing Then
            parent.zValueCalculateError = True
            parent.zerror = ERRORENUMS.ERP_FrontPointNotFound
            Return True
        Else
            ' Returning False with the flags clear means no height was produced because the front
            ' point has no z yet. A missing front point is a hard error, reported with True.
            If parent.frontPoint.hasBeenComputed = False Then
                Return False
            Else
                Dim dst As Double
                dst = myUtility.distance(parent.frontPoint.x, parent.frontPoint.y, x, y)
                ' The slope is a percentage. With front z 10, lift 0.2, slope 2 and a distance of
                ' 15, zv = 10 + 0.2 + 15 * 0.01 * 2 = 10.5.
                zv = parent.frontPoint.z + Me.txtFrontDeltaz.Value + dst * 0.01 * Me.txtFrontSlope.Value
                Return True
            End If

        End If
    End Function
    Public Function formString() As String Implements IPolyLotRelate.formString
        Dim rc As String
        rc = GETTEXT(-9999, "From front")
        rc = rc & " " & Trim(myUtility.fPbFormat(txtFrontSlope.Value, 10, 2)) & "% " & Trim(myUtility.fPbFormat(txtFrontDeltaz.Value, 10, 3))
        Return rc
    End Function
End Class

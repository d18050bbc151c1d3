Option Compare Text
Imports System.Windows.Forms
''' <summary>
''' The method panels of the lot side editor (clsfrmPolyLineLotSide): each holds its panel form
''' and the panel's controls by name, and fills the panel's lists when the panel is shown.
''' Panels with only text boxes have nothing to fill.
''' </summary>
Public Class clsfrmpolylotSpecLevel
    Implements IFormControls
    Public form As fmrPolyLotByElevation
    Public controldict As Dictionary(Of String, Control)
    ''' <summary>
    ''' dummy has an empty body in every panel class here; it only meets the IFormControls
    ''' interface.
    ''' </summary>
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    ''' <summary>
    ''' Nothing is filled for this panel, so form and controldict are held here but never read by
    ''' this class.
    ''' </summary>
    Public Sub setUpForm() Implements IFormControls.setUpForm
    End Sub
End Class

Public Class clsfrmpolylotFromFront
    Implements IFormControls
    Public form As frmPolyLotFromFront
    Public controldict As Dictionary(Of String, Control)
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
    End Sub
End Class

Public Class clsfrmpolylotFromBack
    Implements IFormControls
    Public form As frmPolyLotFromBack
    Public controldict As Dictionary(Of String, Control)
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
    End Sub
End Class

Public Class clsfrmPolyLotFrontAndBack
    Implements IFormControls
    Public form As frmPolyLotFrontBack
    Public controldict As Dictionary(Of String, Control)
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
    End Sub
End Class

Public Class clsfrmpolylotBlank
    Implements IFormControls
    Public form As frmpolylotBlank
    Public controldict As Dictionary(Of String, Control)
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
    End Sub
End Class

''' <summary>The surface list (combo 8) keeps the chosen surface when it is refilled.</summary>
Public Class clsfrmpolylotSurface
    Implements IFormControls
    ''' <summary>
    ''' Must be assigned before setUpForm runs, since setUpForm reads its cboSurface combo.
    ''' </summary>
    Public form As frmPolyLotFromSurface
    Public controldict As Dictionary(Of String, Control)
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
        fillSurfaces(form.cboSurface)
    End Sub
    ''' <summary>
    ''' Shared and Friend so the XY surface panel can fill its own combo with the same list and the
    ''' same keep-the-choice rule.
    ''' </summary>
    Friend Shared Sub fillSurfaces(ByVal cbo As ComboBox)
        Dim dwg As clsALLData = returnCurrentDrawing()
        ' Called on every fill, before the surfaces8 entry is read, so each refresh goes through
        ' this step first.
        dwg.addSurfaceToCOmboDict()
        Dim current As String = cbo.Text
        dwg.comboDict.combos(CStr(comboSpecial.surfaces8)).fillcombo(cbo, True)
        ' A blank or whitespace-only saved text is not put back, so the combo text stays as
        ' fillcombo leaves it.
        If Trim(current) <> "" Then cbo.Text = current
    End Sub
End Class

Public Class clsfrmpolylotSurfacexy
    Implements IFormControls
    Public form As frmPolyLotSurfaceXY
    Public controldict As Dictionary(Of String, Control)
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
        clsfrmpolylotSurface.fillSurfaces(form.cboSurfaceXY)
    End Sub
End Class

''' <summary>The plate list is the lots of all the drawing's sites, keeping the chosen plate.</summary>
Public Class clsfrmPolyLotFromPlate
    Implements IFormControls
    ''' <summary>
    ''' Read by setUpForm through cboPlateName, so it must be assigned before that call.
    ''' </summary>
    Public form As frmPolyLotFromPlate
    Public controldict As Dictionary(Of String, Control)
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
        Dim current As String = form.cboPlateName.Text
        ' A new options list is built on each call, so lots no longer in the drawing drop out of
        ' the list.
        Dim plates As New clsComboOptions
        For Each site As clsPolylineLotsCollection2 In returnCurrentDrawing().polylots.sites
            For Each lot As clsPolylineLotsOnePoly1 In site.lots
                ' Each lot is added with its guid alongside its name, site by site in collection
                ' order.
                plates.addTRX2(lot.guid, lot.name)
            Next
        Next
        plates.fillcombo(form.cboPlateName, True)
        ' As with the surface lists, only a non-blank previous text is restored.
        If Trim(current) <> "" Then form.cboPlateName.Text = current
    End Sub
End Class

''' <summary>
''' Edits passedInClass itself, with no .data member. It holds three alike groups numbered 1 to 3,
''' each with from, to, make-it-fit, over, size, layer, angle, add-angle, X and Y offsets,
''' horizontal and vertical justification and omit. Two use-for boxes and a drawing ID follow the
''' groups. Load runs neither UserForm_Initialize nor writeToForm, so the caller sets passedInClass,
''' fills the lists, writes the values, shows the dialog and calls readFromForm after OK.
''' </summary>
Public Class frmxsectplotXFallAdjustments12
    ''' <summary>
    ''' Both writeToForm and readFromForm use this in a With block, so it must be set before either
    ''' is called.
    ''' </summary>
    Public passedInClass As clsfrmxsectplotXFallAdjustment12

    Private Sub frmxsectplotXFallAdjustments12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub UserForm_Initialize()
        fillComboWithLayers(cboLayer1)
        ' The justification combos hold fixed words, and each group gets the same three lists.
        cboHoriz1.Items.AddRange(New String() {"Left", "Middle", "Right"})
        cboVert1.Items.AddRange(New String() {"Bottom", "Middle", "Top"})
        fillComboWithLayers(cboLayer2)
        cboHoriz2.Items.AddRange(New String() {"Left", "Middle", "Right"})
        cboVert2.Items.AddRange(New String() {"Bottom", "Middle", "Top"})
        fillComboWithLayers(cboLayer3)
        cboHoriz3.Items.AddRange(New String() {"Left", "Middle", "Right"})
        cboVert3.Items.AddRange(New String() {"Bottom", "Middle", "Top"})
    End Sub

    Public Sub writeToForm()
        With passedInClass
            ' Str always writes a dot decimal and a leading space for non-negative values, so Trim
            ' turns 1.5 into "1.5" and not " 1.5".
            Me.txtDFrom1.Text = Trim(Str(.txtDFrom1))
            Me.txtDTo1.Text = Trim(Str(.txtDTo1))
            SetCheckBox01(.chkMakeItFit1, Me.chkMakeItFit1)
            Me.txtDOver1.Text = Trim(Str(.txtDOver1))
            Me.txtDSize1.Text = Trim(Str(.txtDSize1))
            Me.cboLayer1.Text = .cboLayer1
            Me.txtDAngle1.Text = Trim(Str(.txtDAngle1))
            SetCheckBox01(.chkAddAngle1, Me.chkAddAngle1)
            Me.txtDXOffset1.Text = Trim(Str(.txtDXOffset1))
            Me.txtDYOffset1.Text = Trim(Str(.txtDYOffset1))
            Me.cboHoriz1.Text = .cboHoriz1
            Me.cboVert1.Text = .cboVert1
            SetCheckBox01(.chkOmit1, Me.chkOmit1)
            ' Group 2 repeats group 1 control for control, so a new field must be added to all
            ' three groups in both methods.
            Me.txtDFrom2.Text = Trim(Str(.txtDFrom2))
            Me.txtDTo2.Text = Trim(Str(.txtDTo2))
            SetCheckBox01(.chkMakeItFit2, Me.chkMakeItFit2)
            Me.txtDOver2.Text = Trim(Str(.txtDOver2))
            Me.txtDSize2.Text = Trim(Str(.txtDSize2))
            Me.cboLayer2.Text = .cboLayer2
            Me.txtDAngle2.Text = Trim(Str(.txtDAngle2))
            SetCheckBox01(.chkAddAngle2, Me.chkAddAngle2)
            Me.txtDXOffset2.Text = Trim(Str(.txtDXOffset2))
            Me.txtDYOffset2.Text = Trim(Str(.txtDYOffset2))
            Me.cboHoriz2.Text = .cboHoriz2
            Me.cboVert2.Text = .cboVert2
            SetCheckBox01(.chkOmit2, Me.chkOmit2)
            ' Group 3 spells txtDYoffset3 and ChkOmit3 differently from the other groups, and the
            ' same spellings are used on both the form and data sides.
            Me.txtDFrom3.Text = Trim(Str(.txtDFrom3))
            Me.txtDTo3.Text = Trim(Str(.txtDTo3))
            SetCheckBox01(.chkMakeItFit3, Me.chkMakeItFit3)
            Me.txtDOver3.Text = Trim(Str(.txtDOver3))
            Me.txtDSize3.Text = Trim(Str(.txtDSize3))
            Me.cboLayer3.Text = .cboLayer3
            Me.txtDAngle3.Text = Trim(Str(.txtDAngle3))
            SetCheckBox01(.chkAddAngle3, Me.chkAddAngle3)
            Me.txtDXOffset3.Text = Trim(Str(.txtDXOffset3))
            Me.txtDYoffset3.Text = Trim(Str(.txtDYoffset3))
            Me.cboHoriz3.Text = .cboHoriz3
            Me.cboVert3.Text = .cboVert3
            SetCheckBox01(.ChkOmit3, Me.ChkOmit3)
            SetCheckBox01(.chkUseForCrossfalls, Me.chkUseForCrossfalls)
            SetCheckBox01(.chkUseForDimensions, Me.chkUseForDimensions)
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
    End Sub

    ''' <summary>
    ''' Overwrites every field from the controls whatever DialogResult is, so only the caller's
    ''' choice to call it after OK protects the stored values.
    ''' </summary>
    Public Sub readFromForm()
        With passedInClass
            ' Val stops at the first non-numeric character, so "3.5m" gives 3.5, and a cleared or
            ' non-numeric box stores 0.
            .txtDFrom1 = Val(Me.txtDFrom1.Text)
            .txtDTo1 = Val(Me.txtDTo1.Text)
            .chkMakeItFit1 = readCheckBox01(Me.chkMakeItFit1)
            .txtDOver1 = Val(Me.txtDOver1.Text)
            .txtDSize1 = Val(Me.txtDSize1.Text)
            .cboLayer1 = Me.cboLayer1.Text
            .txtDAngle1 = Val(Me.txtDAngle1.Text)
            .chkAddAngle1 = readCheckBox01(Me.chkAddAngle1)
            .txtDXOffset1 = Val(Me.txtDXOffset1.Text)
            .txtDYOffset1 = Val(Me.txtDYOffset1.Text)
            .cboHoriz1 = Me.cboHoriz1.Text
            .cboVert1 = Me.cboVert1.Text
            .chkOmit1 = readCheckBox01(Me.chkOmit1)
            .txtDFrom2 = Val(Me.txtDFrom2.Text)
            .txtDTo2 = Val(Me.txtDTo2.Text)
            .chkMakeItFit2 = readCheckBox01(Me.chkMakeItFit2)
            .txtDOver2 = Val(Me.txtDOver2.Text)
            .txtDSize2 = Val(Me.txtDSize2.Text)
            .cboLayer2 = Me.cboLayer2.Text
            .txtDAngle2 = Val(Me.txtDAngle2.Text)
            .chkAddAngle2 = readCheckBox01(Me.chkAddAngle2)
            .txtDXOffset2 = Val(Me.txtDXOffset2.Text)
            .txtDYOffset2 = Val(Me.txtDYOffset2.Text)
            .cboHoriz2 = Me.cboHoriz2.Text
            .cboVert2 = Me.cboVert2.Text
            .chkOmit2 = readCheckBox01(Me.chkOmit2)
            .txtDFrom3 = Val(Me.txtDFrom3.Text)
            .txtDTo3 = Val(Me.txtDTo3.Text)
            .chkMakeItFit3 = readCheckBox01(Me.chkMakeItFit3)
            .txtDOver3 = Val(Me.txtDOver3.Text)
            .txtDSize3 = Val(Me.txtDSize3.Text)
            .cboLayer3 = Me.cboLayer3.Text
            .txtDAngle3 = Val(Me.txtDAngle3.Text)
            .chkAddAngle3 = readCheckBox01(Me.chkAddAngle3)
            .txtDXOffset3 = Val(Me.txtDXOffset3.Text)
            .txtDYoffset3 = Val(Me.txtDYoffset3.Text)
            .cboHoriz3 = Me.cboHoriz3.Text
            .cboVert3 = Me.cboVert3.Text
            .ChkOmit3 = readCheckBox01(Me.ChkOmit3)
            .chkUseForCrossfalls = readCheckBox01(Me.chkUseForCrossfalls)
            .chkUseForDimensions = readCheckBox01(Me.chkUseForDimensions)
            ' A non-numeric drawing ID stores 0.
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
    End Sub

    ''' <summary>
    ''' Only sets DialogResult, which closes a modal dialog; the controls are read only by
    ''' readFromForm.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel leaves passedInClass untouched, since nothing here reads the controls.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' A modal dialog for editing the grid settings held in passedInClass: one distance, one flag, and
''' four groups (gridVMajor, gridVS, gridHMajor, gridHS) that share the same fields for rotation,
''' offsets, decimals, tick, interval, layers, text style and size. On load it fills the layer and
''' font combos, copies the object's values into the controls, then hands the populated form to
''' belvetecTrans.evaluateForm. OK copies every control back into the same object before closing,
''' while Cancel closes without copying, so the object keeps its earlier values. passedInClass must
''' be assigned before the form loads, because the Load handler reads from it.
''' </summary>
Public Class frmGridOnly
    ''' <summary>
    ''' The settings object is edited in place rather than copied, so the caller sees the changes
    ''' through its own reference once OK is pressed.
    ''' </summary>
    Public passedInClass As clsSimplePlotGrid

    ''' <summary>
    ''' readfromform runs before DialogResult is set, so the object is already updated when a
    ''' ShowDialog call returns OK.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        readfromform()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Nothing is read back here, so any edits made in the controls are dropped and passedInClass
    ''' is left as it was.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Copies the object into the controls, one block per grid group, where the control suffixes
    ''' VM, VS, HM and HS match gridVMajor, gridVS, gridHMajor and gridHS. Numbers go through
    ''' fPbFormat with 10 and 3 and are then trimmed, while text fields are assigned to the combos
    ''' as they are.
    ''' </summary>
    Public Sub writetoform()
        With Me
            .txtdDistAbove.Text = Trim(myUtility.fPbFormat((passedInClass.txtdDistAbove), 10, 3))
            ' The stored value is trimmed before SetCheckBox01 turns it into the box's checked
            ' state; readCheckBox01 performs the reverse when the form is read back.
            SetCheckBox01(Trim(passedInClass.chkOmitDatumText), .chkOmitDatumText)

            ' The four With blocks that follow are identical apart from the group and the control
            ' suffix, so a field added to one group needs the same change in all four blocks here
            ' and in readfromform.
            With passedInClass.gridVMajor
                cboTextRotateVM.Text = .cboTextRotate
                txtdtextyoffsetVM.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetVM.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsVM.Text = .cboDecimals

                txtdTickVM.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerVM.Text = .cboTickLayer

                txtdIntervalVM.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerVM.Text = .cboGridLineLayer

                cboTextLayerVM.Text = .cboTextLayer
                cboTextStyleVM.Text = .cboTextStyle
                txtdTextSizeVM.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))


            End With
            With passedInClass.gridVS
                cboTextRotateVS.Text = .cboTextRotate
                txtdtextyoffsetVS.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetVS.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsVS.Text = .cboDecimals

                txtdTickVS.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerVS.Text = .cboTickLayer

                txtdIntervalVS.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerVS.Text = .cboGridLineLayer

                cboTextLayerVS.Text = .cboTextLayer
                cboTextStyleVS.Text = .cboTextStyle
                txtdTextSizeVS.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))

            End With
            With passedInClass.gridHMajor
                cboTextRotateHM.Text = .cboTextRotate
                txtdtextyoffsetHM.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetHM.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsHM.Text = .cboDecimals

                txtdTickHM.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerHM.Text = .cboTickLayer

                txtdIntervalHM.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerHM.Text = .cboGridLineLayer

                cboTextLayerHM.Text = .cboTextLayer
                cboTextStyleHM.Text = .cboTextStyle
                txtdTextSizeHM.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))

            End With
            With passedInClass.gridHS
                cboTextRotateHS.Text = .cboTextRotate
                txtdtextyoffsetHS.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetHS.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsHS.Text = .cboDecimals

                txtdTickHS.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerHS.Text = .cboTickLayer

                txtdIntervalHS.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerHS.Text = .cboGridLineLayer

                cboTextLayerHS.Text = .cboTextLayer
                cboTextStyleHS.Text = .cboTextStyle
                txtdTextSizeHS.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))

            End With
        End With
    End Sub
    ''' <summary>
    ''' Copies the controls back into passedInClass, mirroring writetoform field by field. Combo
    ''' text is stored as typed, so a layer or font name that is not in the list is kept.
    ''' </summary>
    Public Sub readfromform()
        With Me
            ' The distance is parsed with myUVal, while every group number below is parsed with
            ' Val.
            passedInClass.txtdDistAbove = myUVal(.txtdDistAbove.Text)
            passedInClass.chkOmitDatumText = readCheckBox01(.chkOmitDatumText)
            With passedInClass.gridVMajor
                .cboTextRotate = cboTextRotateVM.Text
                ' Val reads only the leading number and always treats a period as the decimal
                ' point, so "2.5 mm" stores 2.5 and a blank or non-numeric box stores 0 without
                ' raising an error.
                .txtdtextyoffset = Val(txtdtextyoffsetVM.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetVM.Text)
                .cboDecimals = cboDecimalsVM.Text

                .txtdTick = Val(txtdTickVM.Text)
                .cboTickLayer = cboTickLayerVM.Text

                .txtdInterval = Val(txtdIntervalVM.Text)
                .cboGridLineLayer = cboGridLineLayerVM.Text

                .cboTextLayer = cboTextLayerVM.Text
                .cboTextStyle = cboTextStyleVM.Text
                .txtdTextSize = Val(txtdTextSizeVM.Text)
            End With
            With passedInClass.gridVS
                .cboTextRotate = cboTextRotateVS.Text
                .txtdtextyoffset = Val(txtdtextyoffsetVS.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetVS.Text)
                .cboDecimals = cboDecimalsVS.Text

                .txtdTick = Val(txtdTickVS.Text)
                .cboTickLayer = cboTickLayerVS.Text

                .txtdInterval = Val(txtdIntervalVS.Text)
                .cboGridLineLayer = cboGridLineLayerVS.Text

                .cboTextLayer = cboTextLayerVS.Text
                .cboTextStyle = cboTextStyleVS.Text
                .txtdTextSize = Val(txtdTextSizeVS.Text)

            End With
            With passedInClass.gridHMajor
                .cboTextRotate = cboTextRotateHM.Text
                .txtdtextyoffset = Val(txtdtextyoffsetHM.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetHM.Text)
                .cboDecimals = cboDecimalsHM.Text

                .txtdTick = Val(txtdTickHM.Text)
                .cboTickLayer = cboTickLayerHM.Text

                .txtdInterval = Val(txtdIntervalHM.Text)
                .cboGridLineLayer = cboGridLineLayerHM.Text

                .cboTextLayer = cboTextLayerHM.Text
                .cboTextStyle = cboTextStyleHM.Text
                .txtdTextSize = Val(txtdTextSizeHM.Text)

            End With
            With passedInClass.gridHS
                .cboTextRotate = cboTextRotateHS.Text
                .txtdtextyoffset = Val(txtdtextyoffsetHS.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetHS.Text)
                .cboDecimals = cboDecimalsHS.Text

                .txtdTick = Val(txtdTickHS.Text)
                .cboTickLayer = cboTickLayerHS.Text

                .txtdInterval = Val(txtdIntervalHS.Text)
                .cboGridLineLayer = cboGridLineLayerHS.Text

                .cboTextLayer = cboTextLayerHS.Text
                .cboTextStyle = cboTextStyleHS.Text
                .txtdTextSize = Val(txtdTextSizeHS.Text)

            End With
        End With
    End Sub
    ''' <summary>
    ''' The combos are filled before writetoform, so when a stored layer or font name is written to
    ''' a combo's Text, the list already holds its items.
    ''' </summary>
    Private Sub frmGridOnly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fillcombos()
        writetoform()
        ' evaluateForm runs last and receives the form only after every control holds its loaded
        ' value.
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    ''' <summary>
    ''' Each of the four groups gets the same three layer combos, which are filled from
    ''' fillComboWithLayers, and one text style combo, which is filled from zdat.myFonts. These
    ''' combos are always refilled on load, before any stored values are written into them.
    ''' </summary>
    Public Sub fillcombos()
        With Me
            'HM
            fillComboWithLayers(.cboGridLineLayerHM)
            fillComboWithLayers(.cboTickLayerHM)
            fillComboWithLayers(.cboTextLayerHM)
            zdat.myFonts.fontsAddToCombo(.cboTextStyleHM)
            'HS
            fillComboWithLayers(.cboGridLineLayerHS)
            fillComboWithLayers(.cboTickLayerHS)
            fillComboWithLayers(.cboTextLayerHS)
            zdat.myFonts.fontsAddToCombo(.cboTextStyleHS)
            'VM
            fillComboWithLayers(.cboGridLineLayerVM)
            fillComboWithLayers(.cboTickLayerVM)
            fillComboWithLayers(.cboTextLayerVM)
            zdat.myFonts.fontsAddToCombo(.cboTextStyleVM)
            'VS
            fillComboWithLayers(.cboGridLineLayerVS)
            fillComboWithLayers(.cboTickLayerVS)
            fillComboWithLayers(.cboTextLayerVS)
            zdat.myFonts.fontsAddToCombo(.cboTextStyleVS)
        End With
    End Sub
End Class

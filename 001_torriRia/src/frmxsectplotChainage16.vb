' Dialog for editing the settings of a chainage label on a cross-section plot. writeToForm copies
' the values in passedInClass.data into the controls and readFromForm copies them back, turning
' numeric text into numbers. OK closes the dialog only when checkData passes, and Cancel always
' closes it. Load sets only the captions; userForm_Initialize fills the layer and font combos
' separately.
Option Compare Text
Public Class frmxsectplotChainage16
    ''' <summary>
    ''' Both writeToForm and readFromForm read through this object, so it must be assigned before
    ''' either is called.
    ''' </summary>
    Public passedInClass As clsfrmXsectPlottingChainage16
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' When a check fails, DialogResult stays unset, so the modal dialog stays open for the
        ' user to correct the field named in the message.
        If checkData() = False Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' The checks run in order and stop at the first one that fails, passing its message to the
    ''' helper; the result is True only if all four pass. The offsets, drawing ID and box settings
    ''' are not checked.
    ''' </summary>
    Function checkData() As Boolean
        If torriRia.modStandardRoutines.comboIsBlank(Me.cboChainagePosition, "Please select the position") = True Then
            Return False
        End If
        If torriRia.modStandardRoutines.comboIsBlank(Me.cboHeadingLayer, "Please select the layer") = True Then
            Return False
        End If
        If torriRia.modStandardRoutines.comboIsBlank(Me.cboHeadingStyle, "Please select the text style") = True Then
            Return False
        End If
        If torriRia.modStandardRoutines.textValueIsZero(Me.txtDHeadingHeight, "Please set a text height") = True Then
            Return False
        End If
        Return True
    End Function
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmxsectplotChainage16_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    Sub userForm_Initialize()
        torriRia.modStandardRoutines.fillLayerlistCombo(Me.cboHeadingLayer)
        torriRia.modStandardRoutines.fillLayerlistCombo(Me.cboBoxOffsetLineLayer)
        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        ' Option Compare Text makes this comparison ignore case, so "us" also hides the km/m
        ' choice and its label; the stored value is still written to and read from the combo.
        If zdat.plotFormatSections = "US" Then
            Me.cboPlotAsKmOrM.Visible = False
            Me.Label002_x4.Visible = False
        End If
    End Sub
    Public Sub setupcaptions()
        Me.Label11.Text = "Height " & zdat.drDefaultMMText
        Me.Text = zdat.variableItems.returnString(52, "Chainage Label")
        belvetecTrans.evaluateForm(Me)
    End Sub
    Sub writeToForm()
        With passedInClass.data
            Me.txtSChainagePrefix.Text = .txtSChainagePrefix
            Me.txtsChainageSuffix.Text = .txtsChainageSuffix
            Me.cboChainagePosition.Text = .cboChainagePosition
            Me.cboPlotAsKmOrM.Text = .cboPlotAsKmOrM
            Me.cboChainageDecimals.Text = .cboChainageDecimals
            Me.cboChainageTrailingZero.Text = .cboChainageTrailingZero
            Me.cboChainageTrailingDecimal.Text = .cboChainageTrailingDecimal
            ' The format "#####0.###" keeps at least one integer digit and up to three decimals,
            ' without trailing zeros: 2.5 shows as "2.5" and 0.1234 as "0.123".
            Me.txtDChainageXOffset.Text = Trim(Format(.txtDChainageXOffset, "#####0.###"))
            Me.txtDCHainageYOffset.Text = Trim(Format(.txtDCHainageYOffset, "#####0.###"))
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle
            Me.txtDHeadingHeight.Text = Trim(Format(.txtDHeadingHeight, "#####0.###"))
            ' Str puts a leading space before positive numbers, which Trim removes: 7 becomes "
            ' 7", then "7".
            Me.txtiDrawingID.Text = Trim(Str(.txtiDrawingID))
            modStandardRoutines.SetCheckBox01(.chkBoxAroundLabel, Me.chkBoxAroundLabel)
            Me.txtDBoxOffset.Text = Trim(myUtility.fPbFormat(.txtDBoxOffset, 10, 3))
            Me.cboBoxOffsetLineLayer.Text = .cboBoxOffsetLineLayer
        End With
    End Sub
    Sub readFromForm()
        With passedInClass.data
            .txtSChainagePrefix = Me.txtSChainagePrefix.Text
            .txtsChainageSuffix = Me.txtsChainageSuffix.Text
            .cboChainagePosition = Me.cboChainagePosition.Text
            .cboPlotAsKmOrM = Me.cboPlotAsKmOrM.Text
            .cboChainageDecimals = Me.cboChainageDecimals.Text
            .cboChainageTrailingZero = Me.cboChainageTrailingZero.Text
            .cboChainageTrailingDecimal = Me.cboChainageTrailingDecimal.Text
            ' myUVal reads a decimal comma as a point, then only the leading number, so "12,5"
            ' gives 12.5, "12abc" gives 12 and a blank gives 0.
            .txtDChainageXOffset = myUVal(Me.txtDChainageXOffset.Text)
            .txtDCHainageYOffset = myUVal(Me.txtDCHainageYOffset.Text)
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            .txtDHeadingHeight = myUVal(Me.txtDHeadingHeight.Text)
            ' Val reads only the leading number, and CInt rounds half to even: "2.5" gives 2,
            ' "3.5" gives 4 and a blank gives 0. A value outside the Integer range raises an
            ' overflow error.
            .txtiDrawingID = CInt(Val(Me.txtiDrawingID.Text))
            .chkBoxAroundLabel = modStandardRoutines.readCheckBox01(Me.chkBoxAroundLabel)
            .txtDBoxOffset = myUVal(Me.txtDBoxOffset.Text)
            .cboBoxOffsetLineLayer = Me.cboBoxOffsetLineLayer.Text
        End With
    End Sub
End Class

' Drives a dialog that edits the settings for drawing a vehicle envelope, held in passedInClass,
' which must be assigned before the form loads because Load ends by calling writeToForm. On load
' the layer, text style and vehicle combos are filled, then writeToForm copies the stored values
' into the controls. OK runs checkData and closes the dialog only when every check passes.
' ReadFromForm copies the controls back into passedInClass, turning checkboxes into "1" or "0" and
' numeric text boxes into numbers.
Option Compare Text

Public Class frmProfVehicleEnvelope
    Public passedInClass As clsfrmProfVehicleEnvelope
    Private Sub frmProfVehicleEnvelope_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setupcaptions()
        Dim arlistofLayers As List(Of String)
        Call getLayerlistComboARDColours(arlistofLayers)
        ' One layer list fills both the forwards and the text layer combos, so both offer the same
        ' choices.
        cboForwardsLayer.Items.AddRange(arlistofLayers.ToArray)
        cboTextLayer.Items.AddRange(arlistofLayers.ToArray)

        With zdat.myFonts
            Call .fontsAddToCombo(cboTextStyle)
        End With

        Call zdat.globalVehicleCollection.fillCombo(cboVehicle)
        Call writeToForm()
    End Sub
    Public Sub ReadFromForm()
        With passedInClass
            .cboForwardsLayer = cboForwardsLayer.Text
            .cboVehicle = cboVehicle.Text
            .cboDirection = cboDirection.Text
            .cboLocation = cboLocation.Text
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            .cboVCSegments = cboVCSegments.Text
            ' Checkbox states are kept as the strings "1" and "0"; writeToForm treats only "1" as
            ' checked, so any other stored value reloads as unchecked.
            If chkAddText.Checked = True Then
                .chkAddText = "1"
            Else
                .chkAddText = "0"
            End If

            If chkAddVehicleName.Checked = True Then
                .chkAddVehicleName = "1"
            Else
                .chkAddVehicleName = "0"
            End If
            ' Val reads only the leading numeric part of the text, so "2.5m" stores 2.5 and blank
            ' or "abc" stores 0.
            .txtDChainageIncrement = Val(txtDChainageIncrement.Text)
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            .txtSTextSuffix = txtSTextSuffix.Text

        End With
    End Sub
    Public Sub writeToForm()
        With passedInClass
            cboForwardsLayer.Text = .cboForwardsLayer
            cboVehicle.Text = .cboVehicle
            cboDirection.Text = .cboDirection
            cboLocation.Text = .cboLocation
            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            cboVCSegments.Text = .cboVCSegments
            If .chkAddText = "1" Then
                chkAddText.Checked = True
            Else
                chkAddText.Checked = False
            End If

            If .chkAddVehicleName = "1" Then
                chkAddVehicleName.Checked = True
            Else
                chkAddVehicleName.Checked = False
            End If

            txtDChainageIncrement.Text = Trim(myUtility.fPbFormat(.txtDChainageIncrement, 10, 3))
            txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            txtSTextPrefix.Text = .txtSTextPrefix
            txtSTextSuffix.Text = .txtSTextSuffix

        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a modal form, so returning early here keeps the dialog open
        ' on invalid input.
        If Not checkData() Then Exit Sub
        Me.DialogResult = DialogResult.OK
    End Sub
    Public Function checkData() As Boolean
        If Trim(cboVehicle.Text) = "" Then
            MsgBox("Please specify a vehicle", vbOKOnly, "Civil Site Design")
            Return False
        End If
        ' Blank text is read by Val as 0 and rejected here, as is any value below 1.
        If Val(cboVCSegments.Text) < 1 Then
            MsgBox("Vehicle segments must be greater than 1", vbOKOnly, "Civil Site Design")
            Return False
        End If
        ' A typed value of 0.004 is rejected, while 0.005 passes.
        If Val(txtDChainageIncrement.Text) < 0.005 Then
            MsgBox(zdat.variableItems.returnString(81, "Chainage increment is too small (must be greater than 0.005"), vbOKOnly, "Civil Site Design")
            Return False
        End If

        If Trim(cboForwardsLayer.Text) = "" Then
            MsgBox("Please specify a layer to draw the vehicle", vbOKOnly, "Civil Site Design")
            Return False
        End If
        ' The text layer, style and height are only checked when text is to be added, so they may
        ' stay blank otherwise.
        If chkAddText.Checked = True Then

            If Trim(cboTextLayer.Text) = "" Then
                MsgBox("Please specify a text layer", vbOKOnly, "Civil Site Design")
                Return False
            End If
            If Trim(cboTextStyle.Text) = "" Then
                MsgBox("Please specify a text style", vbOKOnly, "Civil Site Design")
                Return False
            End If
            ' A blank height is read as 0, which falls under 0.001 and is rejected.
            If Val(txtDTextHeight.Text) < 0.001 Then
                MsgBox("Please specify a text height", vbOKOnly, "Civil Site Design")
                Return False
            End If

        End If


        Return True

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Cancel skips checkData, so invalid entries do not block closing.
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Public Sub setupcaptions()
        Label8.Text = "Height " & zdat.drDefaultMMText
        Label5.Text = zdat.variableItems.returnString(80, "Chainage Increments")
        Call belvetecTrans.evaluateForm(Me)
    End Sub
End Class

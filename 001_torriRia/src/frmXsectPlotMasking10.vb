''' <summary>
''' A dialog for editing one cross-section masking record held in passedinclass.data. writeToForm
''' copies the record into the controls, showing chainages in invariant culture with up to three
''' decimals and converting stored alignment references through myalign.guidstuffCH; readFromForm
''' reverses this, parsing numbers with Val. UserForm_Initialize sets translated captions and fills
''' the three mask types and both alignment lists. OK succeeds only if checkData passes: a mask name
''' is required, and an alignment must be chosen only when its use box is ticked. OK and Cancel
''' report the choice through okFromForm and DialogResult.
''' </summary>
Public Class frmXsectPlotMasking10
    Dim fixingUp As Boolean
    Public passedinclass As clsfrmxsectPlotMasking10
    Public okFromForm As Boolean
    Private Sub frmXsectPlotMasking10_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    Sub setUpGrid()

    End Sub


    Private Sub acFlex1_AfterEdit(row As Integer, Col As Integer)

    End Sub

    Private Sub cmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        okFromForm = False
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        If checkData() = False Then Exit Sub
        okFromForm = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Function checkData() As Boolean
        If textIsBlank(Me.txtsMaskName, "Please enter a masking name") Then Return False


        If chkUseAlignment1.Checked Then
            If comboIsBlank(Me.cboALignment1, "Please select Alignment 1") Then Return False
        End If

        If chkUseAlignment2.Checked Then
            If comboIsBlank(Me.cboAlignment2, "Please select Alignment 2") Then Return False
        End If

        Return True

    End Function

    Public Sub UserForm_Initialize()
        setUpCaptions()

        setUpGrid()

        Me.cboMaskType.Items.Add("Delete Outside")
        Me.cboMaskType.Items.Add("2 Alignments")
        Me.cboMaskType.Items.Add("Delete Section")
        myalign.fillComboList(Me.cboALignment1, True)
        myalign.fillComboList(Me.cboAlignment2, True)

    End Sub

    Public Sub setUpCaptions()
        Me.Text = GETTEXT(3985, "Cross Section Masking")
        Me.cmdOK.Text = GETTEXT(3556, "OK")
        Me.cmdCancel.Text = GETTEXT(3557, "Cancel")

        Me.Label6.Text = zdat.variableItems.returnString(97, "End Chainage")
        Me.Label5.Text = zdat.variableItems.returnString(85, "Start Chainage")

        belvetecTrans.evaluateForm(Me, True)


    End Sub


    Private Sub CommandButton3_Click(eventSender As System.Object, eventArgs As System.EventArgs)
        helpSystem.runHelp(Me.Name)
    End Sub


    Private Sub frmXsectPlotMasking_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.AddHandlers()
    End Sub

    Private Sub acFlex1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub acFlex1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False

    End Sub
    Sub AddHandlers()
        AddHandler Me.cmdCancel.Click, AddressOf Me.cmdCancel_Click
        AddHandler Me.cmdOK.Click, AddressOf Me.cmdOK_Click
        AddHandler Me.CommandButton3.Click, AddressOf Me.CommandButton3_Click
    End Sub

    Public Sub writeToForm()
        With passedinclass.data
            Me.txtsMaskName.Text = .txtsMaskName


            SetCheckBox01(.chkUseAlignment1, chkUseAlignment1)
            SetCheckBox01(.chkUseAlignment2, chkUseAlignment2)
            SetCheckBox01(.chkActive, chkActive)


            cboALignment1.Text = myalign.guidstuffCH(.cboALignment1, GUIDSTuff.write)
            cboAlignment2.Text = myalign.guidstuffCH(.cboAlignment2, GUIDSTuff.write)


            Me.txtdStartChainage.Text = Trim(CDbl(.txtdStartChainage).ToString("#####0.###", System.Globalization.CultureInfo.InvariantCulture))
            Me.txtdEndChainage.Text = Trim(CDbl(.txtdEndChainage).ToString("#####0.###", System.Globalization.CultureInfo.InvariantCulture))
            Me.cboMaskType.Text = .cboMaskType
            Me.txtIDrawingID.Text = Trim(Str(passedinclass.data.txtIDrawingID))
        End With


    End Sub
    Public Sub readFromForm()
        With passedinclass.data
            .txtsMaskName = Me.txtsMaskName.Text


            .chkUseAlignment1 = readCheckBox01(chkUseAlignment1)
            .chkUseAlignment2 = readCheckBox01(chkUseAlignment2)
            .chkActive = readCheckBox01(chkActive)

            .cboALignment1 = myalign.guidstuffCH(Me.cboALignment1.Text, GUIDSTuff.read)
            .cboAlignment2 = myalign.guidstuffCH(Me.cboAlignment2.Text, GUIDSTuff.read)

            .txtdStartChainage = Val(Me.txtdStartChainage.Text)
            .txtdEndChainage = Val(Me.txtdEndChainage.Text)
            .cboMaskType = Me.cboMaskType.Text
            passedinclass.data.txtIDrawingID = CInt(Val(Me.txtIDrawingID.Text))
        End With
    End Sub

End Class

''' <summary>
''' Dialog for editing the text, heading and row-height settings held in passedinClass.data.
''' Captions are set on load, and initialise fills the font and layer combos. writeToForm copies the
''' stored values into the controls, and ReadFromForm copies the edited values back into the same
''' object. passedinClass must be assigned before either copy runs. OK and Cancel only set
''' DialogResult, so saving the edits is left to whoever calls ReadFromForm.
''' </summary>
Public Class frmProfRaw73
    Public passedinClass As clsraw73

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        setupcaptions()


    End Sub
    Sub setupcaptions()
        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText
        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Sub initialise()

        fillcombos()
    End Sub
    Sub fillcombos()
        Dim mylayers As List(Of String)
        zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)

        ' mylayers is filled by this call; both layer combos get the same list.
        getLayerlistComboARDColours(mylayers)
        ' AddRange appends, so running fillcombos twice duplicates every font and layer entry.
        Me.cboHeadingLayer.Items.AddRange(mylayers.ToArray)
        Me.cboTextLayer.Items.AddRange(mylayers.ToArray)


    End Sub
    ''' <summary>
    ''' Val parses the leading number and yields 0 for non-numeric text, so "2.5mm" stores 2.5 and
    ''' "abc" stores 0.
    ''' </summary>
    Sub ReadFromForm()
        With passedinClass.data

            .cboTextLayer = Me.cboTextLayer.Text
            .cboTextStyle = Me.cboTextStyle.Text
            .txtDTextHeight = Val(Me.txtDTextHeight.Text)
            .txtSTextPrefix = Me.txtSTextPrefix.Text
            .cboDecimals = Me.cboDecimals.Text
            .txtSTextSuffix = Me.txtSTextSuffix.Text
            .txtDRowHeight = Val(Me.txtDRowHeight.Text)
            .txtsHeading1 = Me.txtsHeading1.Text
            .txtsHeading2 = Me.txtsHeading2.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)
        End With
    End Sub

    ''' <summary>
    ''' Heights go through myUtility.fPbFormat and Trim before display, and ReadFromForm turns them
    ''' back into numbers with Val.
    ''' </summary>
    Sub writeToForm()

        With passedinClass.data


            Me.cboTextLayer.Text = .cboTextLayer
            Me.cboTextStyle.Text = .cboTextStyle
            Me.txtDTextHeight.Text = Trim(myUtility.fPbFormat((.txtDTextHeight), 10, 3))
            Me.txtSTextPrefix.Text = .txtSTextPrefix
            Me.cboDecimals.Text = .cboDecimals
            Me.txtSTextSuffix.Text = .txtSTextSuffix
            Me.txtDRowHeight.Text = Trim(myUtility.fPbFormat((.txtDRowHeight), 10, 3))
            Me.txtsHeading1.Text = .txtsHeading1
            Me.txtsHeading2.Text = .txtsHeading2
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle
            Me.txtDHeadingHeight.Text = Trim(myUtility.fPbFormat((.txtDHeadingHeight), 10, 3))

        End With

    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a modal form without copying any values.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class

''' <summary>
''' A dialog for editing cross-section plot format settings held in passedInClass.data. On load it
''' builds the two combo option lists, copies the data values into the controls while ignoreEvents
''' is True, then calls belvetecTrans.evaluateForm. readfromform copies control values back into the
''' same data object. OK and Cancel only set DialogResult and copy nothing back.
''' </summary>
Public Class frmXsectPlotFormat24

    Public passedInClass As clsfrmxsectplotFormat24

    Public ignoreEvents As Boolean
    Private reverseOptions As clsComboOptions
    Private legacyFormats As clsComboOptions

    Private Sub frmXsectPlotFormat24_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ignoreEvents = True
        ' fillcombos must run before writetoform, because writeText uses the option objects
        ' created there and they are Nothing until then.
        fillcombos()
        writetoform()
        ignoreEvents = False

        belvetecTrans.evaluateForm(Me)
    End Sub

    Sub fillcombos()

        ' Each entry pairs a short code with display text. The same object is later used by
        ' writeText and readText to map between stored values and the combo.
        reverseOptions = New clsComboOptions
        reverseOptions.addTRX2("BASE", "Align Bottom Base")
        reverseOptions.addTRX2("HIGHEST", "Top Row - Highest Points Align")
        reverseOptions.addTRX2("TOPBASE", "Top Row - Bases Align")
        reverseOptions.fillcombo(cboPlotMethod, True)

        legacyFormats = New clsComboOptions
        legacyFormats.addTRX2("RURAL", "Rural")
        legacyFormats.addTRX2("QLD", "QLD Rural")
        legacyFormats.addTRX2("BLANK", " ")
        legacyFormats.fillcombo(cboLegacyFormat, True)


    End Sub


    Sub writetoform()
        Dim myData As clsfrmxsectplotFormat24Data
        myData = passedInClass.data

        SetCheckBox01(myData.chkNoBands, chkNoBands)
        SetCheckBox01(myData.chkOmitBorders, chkOmitBorders)
        SetCheckBox01(myData.chkSampleLine, chkSampleLine)
        SetCheckBox01(myData.chkEnableOverlaps, chkEnableOverlaps)

        ' Each distance is passed to myUtility.fPbFormat with arguments 10 and 3, and Trim removes
        ' the surrounding spaces.
        txtdMinLeft.Text = Trim(myUtility.fPbFormat(myData.txtdMinLeft, 10, 3))
        txtdmaxright.Text = Trim(myUtility.fPbFormat(myData.txtdmaxright, 10, 3))
        txtdoverlap.Text = Trim(myUtility.fPbFormat(myData.txtdoverlap, 10, 3))

        legacyFormats.writeText(cboLegacyFormat, myData.cboLegacyFormat)

        reverseOptions.writeText(cboPlotMethod, myData.cboPlotMethod)
        SetCheckBox01(myData.chkReverseChainageOrder, chkReverseChainageOrder)

        ' Only 0 and 1 have their own option, so 2 or any other out-of-range value selects the
        ' existing-only option.
        Select Case myData.optOffsetSelection
            Case 0
                optAllOffsets.Checked = True
            Case 1
                optDesignOnly.Checked = True
            Case Else
                optExistingOnly.Checked = True
        End Select

        ' This clears only the local reference; the data object is still held by passedInClass.
        myData = Nothing

    End Sub

    Sub readfromform()
        Dim myData As clsfrmxsectplotFormat24Data
        myData = passedInClass.data

        With myData

            .chkNoBands = readCheckBox01(chkNoBands)
            .chkOmitBorders = readCheckBox01(chkOmitBorders)
            .chkSampleLine = readCheckBox01(chkSampleLine)
            .chkEnableOverlaps = readCheckBox01(chkEnableOverlaps)
            ' Val reads only the leading numeric part, so "12.5m" becomes 12.5 and non-numeric
            ' text becomes 0.
            .txtdMinLeft = Val(txtdMinLeft.Text)
            .txtdmaxright = Val(txtdmaxright.Text)
            .txtdoverlap = Val(txtdoverlap.Text)
            .chkReverseChainageOrder = readCheckBox01(chkReverseChainageOrder)

            .cboLegacyFormat = legacyFormats.readText(cboLegacyFormat)
            .cboPlotMethod = reverseOptions.readText(cboPlotMethod)

            ' If no option is checked, optOffsetSelection keeps its previous value.
            If optAllOffsets.Checked = True Then
                .optOffsetSelection = 0
            ElseIf optDesignOnly.Checked = True Then
                .optOffsetSelection = 1
            ElseIf optExistingOnly.Checked = True Then
                .optOffsetSelection = 2

            End If


        End With

        myData = Nothing

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' Setting DialogResult closes a modally shown form.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableOverlaps.CheckedChanged

    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub
End Class

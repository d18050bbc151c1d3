''' <summary>
''' Dialog that edits crossfall plot settings held in passedInClass.data, which must be set before
''' writeToForm or readFromForm runs. writeToForm copies the stored drawing ID, combo text and ten
''' check boxes onto the controls, and readFromForm copies them back the other way. OK closes the
''' dialog only when checkData passes, while Cancel always closes it. The caller reads DialogResult
''' to decide whether to keep the values.
''' </summary>
Public Class frmXsectPlotCrossfalls15
    Public passedInClass As clsfrmxsectplotXfalls15

    '************************************************************************************
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Returning early leaves DialogResult unset, so a modal dialog stays open for correction.
        If checkData() = False Then
            Exit Sub
        End If

        ' Setting DialogResult on a modal form closes it and hands OK back to the ShowDialog
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    '************************************************************************************
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    '************************************************************************************
    Function checkData() As Boolean

        ' No checks are made yet, so OK always closes the dialog.
        Return True
    End Function

    '************************************************************************************
    Private Sub frmXsectPlotCrossfalls15_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupcaptions()
    End Sub
    '************************************************************************************
    Sub writeToForm()
        Dim alist As List(Of RadioButton)
        Dim qData As clsfrmxsectplotXfalls15Data = passedInClass.data
        modStandardRoutines.SetCheckBox01(qData.chkall, Me.chkall)

        Me.cboXFALLSetting.Text = qData.cboXFALLSetting
        ' Str puts a leading space before non-negative numbers, which Trim removes: 5 becomes "
        ' 5", then "5".
        Me.txtIDrawingID.Text = Trim(Str(qData.txtIDrawingID))

        With qData

            Me.cboXFALLSetting.Text = .cboXFALLSetting

            ' The nine boxes form three groups of three, prefixed R, M and L, and are copied in
            ' the same order as in readFromForm.
            SetCheckBox01(.chkRB, Me.chkRB)
            SetCheckBox01(.chkRM, Me.chkRM)
            SetCheckBox01(.chkRT, Me.chkRT)


            SetCheckBox01(.chkMB, Me.chkMB)
            SetCheckBox01(.chkMM, Me.chkMM)
            SetCheckBox01(.chkMT, Me.chkMT)

            SetCheckBox01(.chkLB, Me.chkLB)
            SetCheckBox01(.chkLM, Me.chkLM)
            SetCheckBox01(.chkLT, Me.chkLT)

        End With

    End Sub

    '************************************************************************************
    Sub userForm_Initialize()
        ' Clearing first means repeated calls do not add the three options twice.
        Me.cboXFALLSetting.Items.Clear()
        Me.cboXFALLSetting.Items.Add("Apply to design")
        Me.cboXFALLSetting.Items.Add("Apply to existing")
        Me.cboXFALLSetting.Items.Add("Apply to subgrade")

    End Sub

    '************************************************************************************
    Sub readFromForm()
        Dim alist As List(Of RadioButton)
        Dim qData As clsfrmxsectplotXfalls15Data = passedInClass.data

        With qData

            .chkall = readCheckBox01(Me.chkall)
            .cboXFALLSetting = Me.cboXFALLSetting.Text
            ' Val reads only the leading numeric part, so "12ab" gives 12 and text with no leading
            ' number gives 0.
            .txtIDrawingID = Val(txtIDrawingID.Text)
            qData.cboXFALLSetting = Me.cboXFALLSetting.Text
            .chkRB = readCheckBox01(Me.chkRB)
            .chkRM = readCheckBox01(Me.chkRM)
            .chkRT = readCheckBox01(Me.chkRT)
            .chkMB = readCheckBox01(Me.chkMB)
            .chkMM = readCheckBox01(Me.chkMM)
            .chkMT = readCheckBox01(Me.chkMT)
            .chkLB = readCheckBox01(Me.chkLB)
            .chkLM = readCheckBox01(Me.chkLM)
            .chkLT = readCheckBox01(Me.chkLT)



        End With

    End Sub
    '************************************************************************************
    Function whatsChecked(ByVal alist As List(Of RadioButton)) As Integer
        Dim i As Integer
        ' The loop returns the index of the first checked button. If none is checked, or the list
        ' is empty, the default return value 0 is returned, which matches the first button being
        ' checked.
        For i = 0 To alist.Count - 1
            If alist(i).Checked Then
                whatsChecked = i
                Exit For
            End If
        Next i
    End Function

    '************************************************************************************
    Sub setupcaptions()
        ' This runs from the Load handler, after the designer has created the controls.
        belvetecTrans.evaluateForm(Me, True)
    End Sub


End Class

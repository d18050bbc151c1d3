''' <summary>
''' Edits the pipe plotting settings held in passedInClass.data for a cross-section plot. On load it
''' sets captions, fills the combo boxes and copies the stored values into the controls, so
''' passedInClass must be set before the form is shown. The form itself never calls readFromForm, so
''' the caller copies values back after an OK result.
''' </summary>
Public Class frmxsectplotpipes18
    Public passedInClass As clsfrmXsectPlotPipe18
    Private Sub frmxsectplotpipes18_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()
        fillcombos()
        ' Runs after fillcombos so the combo lists are already filled when their Text is set.
        writeToForm()
    End Sub

    Public Sub fillcombos()
        clsACW.fillcomboWithTextStyles(cboTextStyle)
        modStandardRoutines.fillComboWithLayers(cboPipeLayer)
        modStandardRoutines.fillComboWithLayers(cboTextLayer)
    End Sub

    Public Sub setupcaptions()
        Label11.Text = "Height " & zdat.drDefaultMMText
        belvetecTrans.evaluateForm(Me)
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            SetCheckBox01(.chkPlotInvertRL, chkPlotInvertRL)
            SetCheckBox01(.chkPlotDescription, chkPlotDescription)
            SetCheckBox01(.chkPlotDiameter, chkPlotDiameter)
            SetCheckBox01(.chkPlotPipes, chkPlotPipes)

            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            ' Trim removes any padding left by the formatted number.
            txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            cboPipeLayer.Text = .cboPipeLayer

        End With
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .chkPlotInvertRL = readCheckBox01(chkPlotInvertRL)
            .chkPlotDescription = readCheckBox(chkPlotDescription)
            .chkPlotDiameter = readCheckBox(chkPlotDiameter)
            .chkPlotPipes = readCheckBox(chkPlotPipes)

            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and text with no number
            ' gives 0, which checkData then rejects.
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .cboPipeLayer = cboPipeLayer.Text
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Leaving DialogResult unset keeps the dialog open so the user can correct the entry.
        If checkData() = False Then
            Exit Sub
        End If
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Function checkData() As Boolean
        ' Checks run in order and stop at the first failure, so only that one message appears.
        If comboIsBlank(cboTextLayer, "Please select a text layer") Then Return False
        If comboIsBlank(cboTextStyle, "Please select a text style") Then Return False
        If comboIsBlank(cboPipeLayer, "Please select a pipe layer") Then Return False
        If textValueIsZeroOrLess(txtDTextHeight, "Please enter a text height") Then Return False

        Return True
    End Function
End Class

''' <summary>
''' Edits a profile plan viewport item's settings, held in passedinClass.data, with one control per
''' field. The caller sets passedinClass, runs initialise and then writeToForm, shows the form
''' modally, and calls readFromForm only when OK comes back, so Cancel leaves the data object as it
''' was. Numbers travel as text: Str formats them on the way in and Val parses them on the way out.
''' </summary>
Public Class frmProfPlanViewport
    Public passedinClass As clsProfileViewport40

    Private Sub frmProfPlanViewport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub initialise()
        ' The caller may run this twice, so the lists are cleared first.
        For Each cbo As ComboBox In New ComboBox() {cboHeadingLayer, cboHeadingStyle, cboTextLayer, cboTextStyle, cboDecimals}
            cbo.Items.Clear()
        Next
        fillComboWithLayers(cboHeadingLayer)
        fillComboWithLayers(cboTextLayer)
        clsACW.fillcomboWithTextStyles(cboHeadingStyle)
        clsACW.fillcomboWithTextStyles(cboTextStyle)
        filldecimalsCombo(cboDecimals)
    End Sub

    Public Sub writeToForm()
        With passedinClass.data
            Me.txtsHeading1.Text = .txtsHeading1
            Me.txtsHeading2.Text = .txtsHeading2
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle
            ' Str puts a leading space before a non-negative number and always uses a period as
            ' the decimal point; Trim drops the space, so 2.5 shows as "2.5".
            Me.txtDHeadingHeight.Text = Trim(Str(.txtDHeadingHeight))
            Me.cboTextLayer.Text = .cboTextLayer
            Me.cboTextStyle.Text = .cboTextStyle
            Me.txtDTextHeight.Text = Trim(Str(.txtDTextHeight))
            Me.txtSTextPrefix.Text = .txtSTextPrefix
            Me.txtSTextSuffix.Text = .txtSTextSuffix
            Me.cboDecimals.Text = .cboDecimals
            Me.txtDRowHeight.Text = Trim(Str(.txtDRowHeight))
            Me.txtdleftwidth.Text = Trim(Str(.txtdleftwidth))
            Me.txtdrightwidth.Text = Trim(Str(.txtdrightwidth))
            SetCheckBox01(.chkOutLineOnly, Me.chkOutLineOnly)
            Me.cboLocation.Text = .cboLocation
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
    End Sub

    Public Sub readFromForm()
        With passedinClass.data
            .txtsHeading1 = Me.txtsHeading1.Text
            .txtsHeading2 = Me.txtsHeading2.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            ' Val reads up to the first character it cannot parse and gives 0 for empty text, so
            ' "3.5mm" becomes 3.5 and "" becomes 0.
            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)
            .cboTextLayer = Me.cboTextLayer.Text
            .cboTextStyle = Me.cboTextStyle.Text
            .txtDTextHeight = Val(Me.txtDTextHeight.Text)
            .txtSTextPrefix = Me.txtSTextPrefix.Text
            .txtSTextSuffix = Me.txtSTextSuffix.Text
            .cboDecimals = Me.cboDecimals.Text
            .txtDRowHeight = Val(Me.txtDRowHeight.Text)
            .txtdleftwidth = Val(Me.txtdleftwidth.Text)
            .txtdrightwidth = Val(Me.txtdrightwidth.Text)
            .chkOutLineOnly = readCheckBox01(Me.chkOutLineOnly)
            .cboLocation = Me.cboLocation.Text
            ' For a new item the caller replaces this value with getNextPlotItemID after reading;
            ' when editing, the number typed in the box is kept.
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the modal dialog and hands OK back to the caller, which then
    ''' runs readFromForm.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

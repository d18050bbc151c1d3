''' <summary>
''' A dialog edits passedInClass.data for another profile. initialise fills cboAlignment and
''' cboCode, writeToForm copies the stored values into the controls, and readFromForm copies them
''' back. cmdOK_Click only sets DialogResult and does not run readFromForm, so edits reach
''' passedInClass only when readFromForm is called.
''' </summary>
Public Class frmProfOtherProfiles
    Public passedInClass As clsfrmProfileOther35
    ''' <summary>Code names the caller copies in; they fill cboCode.</summary>
    Public labelsList As List(Of String)

    Private Sub frmProfOtherProfiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub initialise()
        myalign.fillComboList(cboAlignment, True)
        If labelsList IsNot Nothing Then cboCode.Items.AddRange(labelsList.ToArray)
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            Me.txtsOtherLayer.Text = .txtsOtherLayer
            ' An optOffset other than 1, 2 or 3 checks none of the buttons here.
            If .optOffset = 1 Then Me.optOffset1.Checked = True
            If .optOffset = 2 Then Me.optOffset2.Checked = True
            If .optOffset = 3 Then Me.optOffset3.Checked = True
            Me.cboAlignment.Text = .cboAlignment
            Me.cboCode.Text = .cboCode
            ' Str always uses "." and puts a leading space before a non-negative number, which
            ' Trim removes; for example 2.5 gives " 2.5" and then "2.5". Val in readFromForm reads
            ' that form back.
            Me.txtdOffset.Text = Trim(Str(.txtdOffset))
            Me.txtdDatumShift.Text = Trim(Str(.txtdDatumShift))
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .txtsOtherLayer = Me.txtsOtherLayer.Text
            ' If no option button is checked, optOffset keeps its stored value.
            If Me.optOffset1.Checked Then .optOffset = 1
            If Me.optOffset2.Checked Then .optOffset = 2
            If Me.optOffset3.Checked Then .optOffset = 3
            .cboAlignment = Me.cboAlignment.Text
            .cboCode = Me.cboCode.Text
            ' Val gives 0 for blank or non-numeric text.
            .txtdOffset = Val(Me.txtdOffset.Text)
            .txtdDatumShift = Val(Me.txtdDatumShift.Text)
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

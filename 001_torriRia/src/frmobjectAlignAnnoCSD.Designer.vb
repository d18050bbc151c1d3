<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmobjectAlignAnnoCSD
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTxtsDescription = New System.Windows.Forms.Label()
        Me.txtsDescription = New System.Windows.Forms.TextBox()
        Me.lblCboSelection = New System.Windows.Forms.Label()
        Me.cboSelection = New System.Windows.Forms.ComboBox()
        Me.lblCboScale = New System.Windows.Forms.Label()
        Me.cboScale = New System.Windows.Forms.ComboBox()
        Me.lblCboScaleOption = New System.Windows.Forms.Label()
        Me.cboScaleOption = New System.Windows.Forms.ComboBox()
        Me.lblTxtdCreatedScale = New System.Windows.Forms.Label()
        Me.txtdCreatedScale = New System.Windows.Forms.TextBox()
        Me.chkAppend = New System.Windows.Forms.CheckBox()
        Me.lblCboPointvsStyleList = New System.Windows.Forms.Label()
        Me.cboPointvsStyleList = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.chkSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.txtAlignmentName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboAlignAnnoLabelSet = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cboChainageList = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.chkApplyRanges = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblTxtsDescription
        Me.lblTxtsDescription.AutoSize = True
        Me.lblTxtsDescription.Location = New System.Drawing.Point(12, 15)
        Me.lblTxtsDescription.Name = "lblTxtsDescription"
        Me.lblTxtsDescription.TabIndex = 0
        Me.lblTxtsDescription.Text = "Description"
        'txtsDescription
        Me.txtsDescription.Location = New System.Drawing.Point(172, 12)
        Me.txtsDescription.Name = "txtsDescription"
        Me.txtsDescription.Size = New System.Drawing.Size(420, 21)
        Me.txtsDescription.TabIndex = 1
        'lblCboSelection
        Me.lblCboSelection.AutoSize = True
        Me.lblCboSelection.Location = New System.Drawing.Point(12, 42)
        Me.lblCboSelection.Name = "lblCboSelection"
        Me.lblCboSelection.TabIndex = 2
        Me.lblCboSelection.Text = "Select"
        'cboSelection
        Me.cboSelection.Location = New System.Drawing.Point(172, 39)
        Me.cboSelection.Name = "cboSelection"
        Me.cboSelection.Size = New System.Drawing.Size(420, 21)
        Me.cboSelection.TabIndex = 3
        Me.cboSelection.FormattingEnabled = True
        Me.cboSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboScale
        Me.lblCboScale.AutoSize = True
        Me.lblCboScale.Location = New System.Drawing.Point(12, 69)
        Me.lblCboScale.Name = "lblCboScale"
        Me.lblCboScale.TabIndex = 4
        Me.lblCboScale.Text = "Scale"
        'cboScale
        Me.cboScale.Location = New System.Drawing.Point(172, 66)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(420, 21)
        Me.cboScale.TabIndex = 5
        Me.cboScale.FormattingEnabled = True
        'lblCboScaleOption
        Me.lblCboScaleOption.AutoSize = True
        Me.lblCboScaleOption.Location = New System.Drawing.Point(12, 96)
        Me.lblCboScaleOption.Name = "lblCboScaleOption"
        Me.lblCboScaleOption.TabIndex = 6
        Me.lblCboScaleOption.Text = "Scale option"
        'cboScaleOption
        Me.cboScaleOption.Location = New System.Drawing.Point(172, 93)
        Me.cboScaleOption.Name = "cboScaleOption"
        Me.cboScaleOption.Size = New System.Drawing.Size(420, 21)
        Me.cboScaleOption.TabIndex = 7
        Me.cboScaleOption.FormattingEnabled = True
        'lblTxtdCreatedScale
        Me.lblTxtdCreatedScale.AutoSize = True
        Me.lblTxtdCreatedScale.Location = New System.Drawing.Point(12, 123)
        Me.lblTxtdCreatedScale.Name = "lblTxtdCreatedScale"
        Me.lblTxtdCreatedScale.TabIndex = 8
        Me.lblTxtdCreatedScale.Text = "Created at scale"
        'txtdCreatedScale
        Me.txtdCreatedScale.Location = New System.Drawing.Point(172, 120)
        Me.txtdCreatedScale.Name = "txtdCreatedScale"
        Me.txtdCreatedScale.Size = New System.Drawing.Size(420, 21)
        Me.txtdCreatedScale.TabIndex = 9
        'chkAppend
        Me.chkAppend.AutoSize = True
        Me.chkAppend.Location = New System.Drawing.Point(12, 147)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.TabIndex = 10
        Me.chkAppend.Text = "Append"
        Me.chkAppend.UseVisualStyleBackColor = True
        'lblCboPointvsStyleList
        Me.lblCboPointvsStyleList.AutoSize = True
        Me.lblCboPointvsStyleList.Location = New System.Drawing.Point(12, 176)
        Me.lblCboPointvsStyleList.Name = "lblCboPointvsStyleList"
        Me.lblCboPointvsStyleList.TabIndex = 11
        Me.lblCboPointvsStyleList.Text = "Point and style list"
        'cboPointvsStyleList
        Me.cboPointvsStyleList.Location = New System.Drawing.Point(172, 173)
        Me.cboPointvsStyleList.Name = "cboPointvsStyleList"
        Me.cboPointvsStyleList.Size = New System.Drawing.Size(420, 21)
        Me.cboPointvsStyleList.TabIndex = 12
        Me.cboPointvsStyleList.FormattingEnabled = True
        'DataGridView1
        Me.DataGridView1.Location = New System.Drawing.Point(12, 200)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(580, 180)
        Me.DataGridView1.TabIndex = 13
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkSelect, Me.txtAlignmentName, Me.txtType, Me.cboAlignAnnoLabelSet, Me.cboChainageList, Me.chkApplyRanges})
        'chkSelect
        Me.chkSelect.HeaderText = "Select"
        Me.chkSelect.Name = "chkSelect"
        'txtAlignmentName
        Me.txtAlignmentName.HeaderText = "Alignment"
        Me.txtAlignmentName.Name = "txtAlignmentName"
        'txtType
        Me.txtType.HeaderText = "Type"
        Me.txtType.Name = "txtType"
        'cboAlignAnnoLabelSet
        Me.cboAlignAnnoLabelSet.HeaderText = "Label set"
        Me.cboAlignAnnoLabelSet.Name = "cboAlignAnnoLabelSet"
        'cboChainageList
        Me.cboChainageList.HeaderText = "Chainage list"
        Me.cboChainageList.Name = "cboChainageList"
        'chkApplyRanges
        Me.chkApplyRanges.HeaderText = "Apply ranges"
        Me.chkApplyRanges.Name = "chkApplyRanges"
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(517, 392)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(434, 392)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 15
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(351, 392)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmobjectAlignAnnoCSD
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(604, 427)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.cboPointvsStyleList)
        Me.Controls.Add(Me.lblCboPointvsStyleList)
        Me.Controls.Add(Me.chkAppend)
        Me.Controls.Add(Me.txtdCreatedScale)
        Me.Controls.Add(Me.lblTxtdCreatedScale)
        Me.Controls.Add(Me.cboScaleOption)
        Me.Controls.Add(Me.lblCboScaleOption)
        Me.Controls.Add(Me.cboScale)
        Me.Controls.Add(Me.lblCboScale)
        Me.Controls.Add(Me.cboSelection)
        Me.Controls.Add(Me.lblCboSelection)
        Me.Controls.Add(Me.txtsDescription)
        Me.Controls.Add(Me.lblTxtsDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmobjectAlignAnnoCSD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alignment Annotation"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsDescription As System.Windows.Forms.Label
    Friend WithEvents txtsDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblCboSelection As System.Windows.Forms.Label
    Friend WithEvents cboSelection As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboScale As System.Windows.Forms.Label
    Friend WithEvents cboScale As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboScaleOption As System.Windows.Forms.Label
    Friend WithEvents cboScaleOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtdCreatedScale As System.Windows.Forms.Label
    Friend WithEvents txtdCreatedScale As System.Windows.Forms.TextBox
    Friend WithEvents chkAppend As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboPointvsStyleList As System.Windows.Forms.Label
    Friend WithEvents cboPointvsStyleList As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents chkSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtAlignmentName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboAlignAnnoLabelSet As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cboChainageList As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents chkApplyRanges As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

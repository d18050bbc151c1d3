<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoadSightDist7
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
        Me.chkTwoWay = New System.Windows.Forms.CheckBox()
        Me.lblCboSuperElevationFile = New System.Windows.Forms.Label()
        Me.cboSuperElevationFile = New System.Windows.Forms.ComboBox()
        Me.btnEditSuperelevation = New System.Windows.Forms.Button()
        Me.btnEditSightStyles = New System.Windows.Forms.Button()
        Me.flexRoadSpeeds = New System.Windows.Forms.DataGridView()
        Me.colChain = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.maxSuper = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Table1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Table2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Table3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Table4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.RevTable1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.RevTable2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.RevTable3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.RevTable4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'chkTwoWay
        Me.chkTwoWay.AutoSize = True
        Me.chkTwoWay.Location = New System.Drawing.Point(12, 12)
        Me.chkTwoWay.Name = "chkTwoWay"
        Me.chkTwoWay.TabIndex = 0
        Me.chkTwoWay.Text = "Two way road"
        Me.chkTwoWay.UseVisualStyleBackColor = True
        'lblCboSuperElevationFile
        Me.lblCboSuperElevationFile.AutoSize = True
        Me.lblCboSuperElevationFile.Location = New System.Drawing.Point(12, 41)
        Me.lblCboSuperElevationFile.Name = "lblCboSuperElevationFile"
        Me.lblCboSuperElevationFile.TabIndex = 1
        Me.lblCboSuperElevationFile.Text = "Superelevation file"
        'cboSuperElevationFile
        Me.cboSuperElevationFile.Location = New System.Drawing.Point(172, 38)
        Me.cboSuperElevationFile.Name = "cboSuperElevationFile"
        Me.cboSuperElevationFile.Size = New System.Drawing.Size(560, 21)
        Me.cboSuperElevationFile.TabIndex = 2
        Me.cboSuperElevationFile.FormattingEnabled = True
        'btnEditSuperelevation
        Me.btnEditSuperelevation.Location = New System.Drawing.Point(12, 65)
        Me.btnEditSuperelevation.Name = "btnEditSuperelevation"
        Me.btnEditSuperelevation.Size = New System.Drawing.Size(110, 23)
        Me.btnEditSuperelevation.TabIndex = 3
        Me.btnEditSuperelevation.Text = "Edit superelevation"
        Me.btnEditSuperelevation.UseVisualStyleBackColor = True
        'btnEditSightStyles
        Me.btnEditSightStyles.Location = New System.Drawing.Point(12, 94)
        Me.btnEditSightStyles.Name = "btnEditSightStyles"
        Me.btnEditSightStyles.Size = New System.Drawing.Size(110, 23)
        Me.btnEditSightStyles.TabIndex = 4
        Me.btnEditSightStyles.Text = "Edit sight styles"
        Me.btnEditSightStyles.UseVisualStyleBackColor = True
        'flexRoadSpeeds
        Me.flexRoadSpeeds.Location = New System.Drawing.Point(12, 123)
        Me.flexRoadSpeeds.Name = "flexRoadSpeeds"
        Me.flexRoadSpeeds.Size = New System.Drawing.Size(720, 180)
        Me.flexRoadSpeeds.TabIndex = 5
        Me.flexRoadSpeeds.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexRoadSpeeds.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChain, Me.maxSuper, Me.Table1, Me.Table2, Me.Table3, Me.Table4, Me.RevTable1, Me.RevTable2, Me.RevTable3, Me.RevTable4, Me.GUID})
        'colChain
        Me.colChain.HeaderText = "Chainage"
        Me.colChain.Name = "colChain"
        'maxSuper
        Me.maxSuper.HeaderText = "Max super"
        Me.maxSuper.Name = "maxSuper"
        'Table1
        Me.Table1.HeaderText = "Table 1"
        Me.Table1.Name = "Table1"
        'Table2
        Me.Table2.HeaderText = "Table 2"
        Me.Table2.Name = "Table2"
        'Table3
        Me.Table3.HeaderText = "Table 3"
        Me.Table3.Name = "Table3"
        'Table4
        Me.Table4.HeaderText = "Table 4"
        Me.Table4.Name = "Table4"
        'RevTable1
        Me.RevTable1.HeaderText = "Reverse 1"
        Me.RevTable1.Name = "RevTable1"
        'RevTable2
        Me.RevTable2.HeaderText = "Reverse 2"
        Me.RevTable2.Name = "RevTable2"
        'RevTable3
        Me.RevTable3.HeaderText = "Reverse 3"
        Me.RevTable3.Name = "RevTable3"
        'RevTable4
        Me.RevTable4.HeaderText = "Reverse 4"
        Me.RevTable4.Name = "RevTable4"
        'GUID
        Me.GUID.Name = "GUID"
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(657, 315)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(574, 315)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 7
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(491, 315)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmRoadSightDist7
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(744, 350)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.flexRoadSpeeds)
        Me.Controls.Add(Me.btnEditSightStyles)
        Me.Controls.Add(Me.btnEditSuperelevation)
        Me.Controls.Add(Me.cboSuperElevationFile)
        Me.Controls.Add(Me.lblCboSuperElevationFile)
        Me.Controls.Add(Me.chkTwoWay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRoadSightDist7"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Road Speeds and Sight Distances"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents chkTwoWay As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboSuperElevationFile As System.Windows.Forms.Label
    Friend WithEvents cboSuperElevationFile As System.Windows.Forms.ComboBox
    Friend WithEvents btnEditSuperelevation As System.Windows.Forms.Button
    Friend WithEvents btnEditSightStyles As System.Windows.Forms.Button
    Friend WithEvents flexRoadSpeeds As System.Windows.Forms.DataGridView
    Friend WithEvents colChain As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents maxSuper As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Table1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Table2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Table3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Table4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RevTable1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RevTable2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RevTable3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RevTable4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents GUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

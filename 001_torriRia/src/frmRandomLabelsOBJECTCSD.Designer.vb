<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRandomLabelsOBJECTCSD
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
        Me.lblTxtsdescription = New System.Windows.Forms.Label()
        Me.txtsdescription = New System.Windows.Forms.TextBox()
        Me.lblCboSurface1 = New System.Windows.Forms.Label()
        Me.cboSurface1 = New System.Windows.Forms.ComboBox()
        Me.lblCboSUrfcae2 = New System.Windows.Forms.Label()
        Me.cboSUrfcae2 = New System.Windows.Forms.ComboBox()
        Me.lblCboStyle = New System.Windows.Forms.Label()
        Me.cboStyle = New System.Windows.Forms.ComboBox()
        Me.cmdEditcboStyle = New System.Windows.Forms.Button()
        Me.lblCboScale = New System.Windows.Forms.Label()
        Me.cboScale = New System.Windows.Forms.ComboBox()
        Me.lblCboScaleOption = New System.Windows.Forms.Label()
        Me.cboScaleOption = New System.Windows.Forms.ComboBox()
        Me.lblTxtdCreatedScale = New System.Windows.Forms.Label()
        Me.txtdCreatedScale = New System.Windows.Forms.TextBox()
        Me.chkAppend = New System.Windows.Forms.CheckBox()
        Me.cmdAddLabels = New System.Windows.Forms.Button()
        Me.cmdMoveCurrentPt = New System.Windows.Forms.Button()
        Me.cmdHardDelete = New System.Windows.Forms.Button()
        Me.cmdDeleteSoftDeleted = New System.Windows.Forms.Button()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.lblTxtDWindowSize = New System.Windows.Forms.Label()
        Me.txtDWindowSize = New System.Windows.Forms.TextBox()
        Me.cmdZoomPt = New System.Windows.Forms.Button()
        Me.cmdZoomPan = New System.Windows.Forms.Button()
        Me.cmdSelectPt = New System.Windows.Forms.Button()
        Me.cmdPlotPoints = New System.Windows.Forms.Button()
        Me.cmdresetedits = New System.Windows.Forms.Button()
        Me.dataGridview1 = New System.Windows.Forms.DataGridView()
        Me.txtEntryNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtx = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtText1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtText2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboLabelStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtDScale = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblTxtsdescription
        Me.lblTxtsdescription.AutoSize = True
        Me.lblTxtsdescription.Location = New System.Drawing.Point(12, 15)
        Me.lblTxtsdescription.Name = "lblTxtsdescription"
        Me.lblTxtsdescription.TabIndex = 0
        Me.lblTxtsdescription.Text = "Description"
        'txtsdescription
        Me.txtsdescription.Location = New System.Drawing.Point(172, 12)
        Me.txtsdescription.Name = "txtsdescription"
        Me.txtsdescription.Size = New System.Drawing.Size(300, 21)
        Me.txtsdescription.TabIndex = 1
        'lblCboSurface1
        Me.lblCboSurface1.AutoSize = True
        Me.lblCboSurface1.Location = New System.Drawing.Point(12, 42)
        Me.lblCboSurface1.Name = "lblCboSurface1"
        Me.lblCboSurface1.TabIndex = 2
        Me.lblCboSurface1.Text = "Surface 1"
        'cboSurface1
        Me.cboSurface1.Location = New System.Drawing.Point(172, 39)
        Me.cboSurface1.Name = "cboSurface1"
        Me.cboSurface1.Size = New System.Drawing.Size(300, 21)
        Me.cboSurface1.TabIndex = 3
        Me.cboSurface1.FormattingEnabled = True
        'lblCboSUrfcae2
        Me.lblCboSUrfcae2.AutoSize = True
        Me.lblCboSUrfcae2.Location = New System.Drawing.Point(12, 69)
        Me.lblCboSUrfcae2.Name = "lblCboSUrfcae2"
        Me.lblCboSUrfcae2.TabIndex = 4
        Me.lblCboSUrfcae2.Text = "Surface 2"
        'cboSUrfcae2
        Me.cboSUrfcae2.Location = New System.Drawing.Point(172, 66)
        Me.cboSUrfcae2.Name = "cboSUrfcae2"
        Me.cboSUrfcae2.Size = New System.Drawing.Size(300, 21)
        Me.cboSUrfcae2.TabIndex = 5
        Me.cboSUrfcae2.FormattingEnabled = True
        'lblCboStyle
        Me.lblCboStyle.AutoSize = True
        Me.lblCboStyle.Location = New System.Drawing.Point(12, 96)
        Me.lblCboStyle.Name = "lblCboStyle"
        Me.lblCboStyle.TabIndex = 6
        Me.lblCboStyle.Text = "Label style"
        'cboStyle
        Me.cboStyle.Location = New System.Drawing.Point(172, 93)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboStyle.TabIndex = 7
        Me.cboStyle.FormattingEnabled = True
        'cmdEditcboStyle
        Me.cmdEditcboStyle.Location = New System.Drawing.Point(12, 120)
        Me.cmdEditcboStyle.Name = "cmdEditcboStyle"
        Me.cmdEditcboStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdEditcboStyle.TabIndex = 8
        Me.cmdEditcboStyle.Text = "Edit label styles"
        Me.cmdEditcboStyle.UseVisualStyleBackColor = True
        'lblCboScale
        Me.lblCboScale.AutoSize = True
        Me.lblCboScale.Location = New System.Drawing.Point(12, 152)
        Me.lblCboScale.Name = "lblCboScale"
        Me.lblCboScale.TabIndex = 9
        Me.lblCboScale.Text = "Scale"
        'cboScale
        Me.cboScale.Location = New System.Drawing.Point(172, 149)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(300, 21)
        Me.cboScale.TabIndex = 10
        Me.cboScale.FormattingEnabled = True
        'lblCboScaleOption
        Me.lblCboScaleOption.AutoSize = True
        Me.lblCboScaleOption.Location = New System.Drawing.Point(12, 179)
        Me.lblCboScaleOption.Name = "lblCboScaleOption"
        Me.lblCboScaleOption.TabIndex = 11
        Me.lblCboScaleOption.Text = "Scale option"
        'cboScaleOption
        Me.cboScaleOption.Location = New System.Drawing.Point(172, 176)
        Me.cboScaleOption.Name = "cboScaleOption"
        Me.cboScaleOption.Size = New System.Drawing.Size(300, 21)
        Me.cboScaleOption.TabIndex = 12
        Me.cboScaleOption.FormattingEnabled = True
        'lblTxtdCreatedScale
        Me.lblTxtdCreatedScale.AutoSize = True
        Me.lblTxtdCreatedScale.Location = New System.Drawing.Point(12, 206)
        Me.lblTxtdCreatedScale.Name = "lblTxtdCreatedScale"
        Me.lblTxtdCreatedScale.TabIndex = 13
        Me.lblTxtdCreatedScale.Text = "Created at scale"
        'txtdCreatedScale
        Me.txtdCreatedScale.Location = New System.Drawing.Point(172, 203)
        Me.txtdCreatedScale.Name = "txtdCreatedScale"
        Me.txtdCreatedScale.Size = New System.Drawing.Size(300, 21)
        Me.txtdCreatedScale.TabIndex = 14
        'chkAppend
        Me.chkAppend.AutoSize = True
        Me.chkAppend.Location = New System.Drawing.Point(12, 230)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.TabIndex = 15
        Me.chkAppend.Text = "Append"
        Me.chkAppend.UseVisualStyleBackColor = True
        'cmdAddLabels
        Me.cmdAddLabels.Location = New System.Drawing.Point(12, 256)
        Me.cmdAddLabels.Name = "cmdAddLabels"
        Me.cmdAddLabels.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddLabels.TabIndex = 16
        Me.cmdAddLabels.Text = "Add labels"
        Me.cmdAddLabels.UseVisualStyleBackColor = True
        'cmdMoveCurrentPt
        Me.cmdMoveCurrentPt.Location = New System.Drawing.Point(12, 285)
        Me.cmdMoveCurrentPt.Name = "cmdMoveCurrentPt"
        Me.cmdMoveCurrentPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdMoveCurrentPt.TabIndex = 17
        Me.cmdMoveCurrentPt.Text = "Move point"
        Me.cmdMoveCurrentPt.UseVisualStyleBackColor = True
        'cmdHardDelete
        Me.cmdHardDelete.Location = New System.Drawing.Point(12, 314)
        Me.cmdHardDelete.Name = "cmdHardDelete"
        Me.cmdHardDelete.Size = New System.Drawing.Size(110, 23)
        Me.cmdHardDelete.TabIndex = 18
        Me.cmdHardDelete.Text = "Delete"
        Me.cmdHardDelete.UseVisualStyleBackColor = True
        'cmdDeleteSoftDeleted
        Me.cmdDeleteSoftDeleted.Location = New System.Drawing.Point(12, 343)
        Me.cmdDeleteSoftDeleted.Name = "cmdDeleteSoftDeleted"
        Me.cmdDeleteSoftDeleted.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteSoftDeleted.TabIndex = 19
        Me.cmdDeleteSoftDeleted.Text = "Purge deleted"
        Me.cmdDeleteSoftDeleted.UseVisualStyleBackColor = True
        'chkAutoZoom
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(12, 372)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.TabIndex = 20
        Me.chkAutoZoom.Text = "Auto zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        'lblTxtDWindowSize
        Me.lblTxtDWindowSize.AutoSize = True
        Me.lblTxtDWindowSize.Location = New System.Drawing.Point(496, 15)
        Me.lblTxtDWindowSize.Name = "lblTxtDWindowSize"
        Me.lblTxtDWindowSize.TabIndex = 21
        Me.lblTxtDWindowSize.Text = "Zoom window size"
        'txtDWindowSize
        Me.txtDWindowSize.Location = New System.Drawing.Point(656, 12)
        Me.txtDWindowSize.Name = "txtDWindowSize"
        Me.txtDWindowSize.Size = New System.Drawing.Size(300, 21)
        Me.txtDWindowSize.TabIndex = 22
        'cmdZoomPt
        Me.cmdZoomPt.Location = New System.Drawing.Point(496, 39)
        Me.cmdZoomPt.Name = "cmdZoomPt"
        Me.cmdZoomPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPt.TabIndex = 23
        Me.cmdZoomPt.Text = "Zoom to point"
        Me.cmdZoomPt.UseVisualStyleBackColor = True
        'cmdZoomPan
        Me.cmdZoomPan.Location = New System.Drawing.Point(496, 68)
        Me.cmdZoomPan.Name = "cmdZoomPan"
        Me.cmdZoomPan.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPan.TabIndex = 24
        Me.cmdZoomPan.Text = "Zoom and pan"
        Me.cmdZoomPan.UseVisualStyleBackColor = True
        'cmdSelectPt
        Me.cmdSelectPt.Location = New System.Drawing.Point(496, 97)
        Me.cmdSelectPt.Name = "cmdSelectPt"
        Me.cmdSelectPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdSelectPt.TabIndex = 25
        Me.cmdSelectPt.Text = "Select point"
        Me.cmdSelectPt.UseVisualStyleBackColor = True
        'cmdPlotPoints
        Me.cmdPlotPoints.Location = New System.Drawing.Point(496, 126)
        Me.cmdPlotPoints.Name = "cmdPlotPoints"
        Me.cmdPlotPoints.Size = New System.Drawing.Size(110, 23)
        Me.cmdPlotPoints.TabIndex = 26
        Me.cmdPlotPoints.Text = "Plot"
        Me.cmdPlotPoints.UseVisualStyleBackColor = True
        'cmdresetedits
        Me.cmdresetedits.Location = New System.Drawing.Point(496, 155)
        Me.cmdresetedits.Name = "cmdresetedits"
        Me.cmdresetedits.Size = New System.Drawing.Size(110, 23)
        Me.cmdresetedits.TabIndex = 27
        Me.cmdresetedits.Text = "Reset edits"
        Me.cmdresetedits.UseVisualStyleBackColor = True
        'dataGridview1
        Me.dataGridview1.Location = New System.Drawing.Point(496, 184)
        Me.dataGridview1.Name = "dataGridview1"
        Me.dataGridview1.Size = New System.Drawing.Size(460, 180)
        Me.dataGridview1.TabIndex = 28
        Me.dataGridview1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridview1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtEntryNumber, Me.txtx, Me.txtY, Me.txtText1, Me.txtText2, Me.cboLabelStyle, Me.txtDScale})
        'txtEntryNumber
        Me.txtEntryNumber.HeaderText = "No"
        Me.txtEntryNumber.Name = "txtEntryNumber"
        'txtx
        Me.txtx.HeaderText = "X"
        Me.txtx.Name = "txtx"
        'txtY
        Me.txtY.HeaderText = "Y"
        Me.txtY.Name = "txtY"
        'txtText1
        Me.txtText1.HeaderText = "Text 1"
        Me.txtText1.Name = "txtText1"
        'txtText2
        Me.txtText2.HeaderText = "Text 2"
        Me.txtText2.Name = "txtText2"
        'cboLabelStyle
        Me.cboLabelStyle.HeaderText = "Style"
        Me.cboLabelStyle.Name = "cboLabelStyle"
        'txtDScale
        Me.txtDScale.HeaderText = "Scale"
        Me.txtDScale.Name = "txtDScale"
        'cmdExit
        Me.cmdExit.Location = New System.Drawing.Point(881, 404)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 29
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(798, 404)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 30
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(715, 404)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 31
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmRandomLabelsOBJECTCSD
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 439)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.dataGridview1)
        Me.Controls.Add(Me.cmdresetedits)
        Me.Controls.Add(Me.cmdPlotPoints)
        Me.Controls.Add(Me.cmdSelectPt)
        Me.Controls.Add(Me.cmdZoomPan)
        Me.Controls.Add(Me.cmdZoomPt)
        Me.Controls.Add(Me.txtDWindowSize)
        Me.Controls.Add(Me.lblTxtDWindowSize)
        Me.Controls.Add(Me.chkAutoZoom)
        Me.Controls.Add(Me.cmdDeleteSoftDeleted)
        Me.Controls.Add(Me.cmdHardDelete)
        Me.Controls.Add(Me.cmdMoveCurrentPt)
        Me.Controls.Add(Me.cmdAddLabels)
        Me.Controls.Add(Me.chkAppend)
        Me.Controls.Add(Me.txtdCreatedScale)
        Me.Controls.Add(Me.lblTxtdCreatedScale)
        Me.Controls.Add(Me.cboScaleOption)
        Me.Controls.Add(Me.lblCboScaleOption)
        Me.Controls.Add(Me.cboScale)
        Me.Controls.Add(Me.lblCboScale)
        Me.Controls.Add(Me.cmdEditcboStyle)
        Me.Controls.Add(Me.cboStyle)
        Me.Controls.Add(Me.lblCboStyle)
        Me.Controls.Add(Me.cboSUrfcae2)
        Me.Controls.Add(Me.lblCboSUrfcae2)
        Me.Controls.Add(Me.cboSurface1)
        Me.Controls.Add(Me.lblCboSurface1)
        Me.Controls.Add(Me.txtsdescription)
        Me.Controls.Add(Me.lblTxtsdescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRandomLabelsOBJECTCSD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Surface Labels"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsdescription As System.Windows.Forms.Label
    Friend WithEvents txtsdescription As System.Windows.Forms.TextBox
    Friend WithEvents lblCboSurface1 As System.Windows.Forms.Label
    Friend WithEvents cboSurface1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboSUrfcae2 As System.Windows.Forms.Label
    Friend WithEvents cboSUrfcae2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboStyle As System.Windows.Forms.Label
    Friend WithEvents cboStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEditcboStyle As System.Windows.Forms.Button
    Friend WithEvents lblCboScale As System.Windows.Forms.Label
    Friend WithEvents cboScale As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboScaleOption As System.Windows.Forms.Label
    Friend WithEvents cboScaleOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtdCreatedScale As System.Windows.Forms.Label
    Friend WithEvents txtdCreatedScale As System.Windows.Forms.TextBox
    Friend WithEvents chkAppend As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAddLabels As System.Windows.Forms.Button
    Friend WithEvents cmdMoveCurrentPt As System.Windows.Forms.Button
    Friend WithEvents cmdHardDelete As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSoftDeleted As System.Windows.Forms.Button
    Friend WithEvents chkAutoZoom As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDWindowSize As System.Windows.Forms.Label
    Friend WithEvents txtDWindowSize As System.Windows.Forms.TextBox
    Friend WithEvents cmdZoomPt As System.Windows.Forms.Button
    Friend WithEvents cmdZoomPan As System.Windows.Forms.Button
    Friend WithEvents cmdSelectPt As System.Windows.Forms.Button
    Friend WithEvents cmdPlotPoints As System.Windows.Forms.Button
    Friend WithEvents cmdresetedits As System.Windows.Forms.Button
    Friend WithEvents dataGridview1 As System.Windows.Forms.DataGridView
    Friend WithEvents txtEntryNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtText1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtText2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboLabelStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents txtDScale As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

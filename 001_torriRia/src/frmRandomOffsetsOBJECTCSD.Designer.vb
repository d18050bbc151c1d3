<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRandomOffsetsOBJECTCSD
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
        Me.lblCboALignment = New System.Windows.Forms.Label()
        Me.cboALignment = New System.Windows.Forms.ComboBox()
        Me.lblCboSurface1 = New System.Windows.Forms.Label()
        Me.cboSurface1 = New System.Windows.Forms.ComboBox()
        Me.lblCboSUrfcae2 = New System.Windows.Forms.Label()
        Me.cboSUrfcae2 = New System.Windows.Forms.ComboBox()
        Me.lblCboStyle = New System.Windows.Forms.Label()
        Me.cboStyle = New System.Windows.Forms.ComboBox()
        Me.cmdEditCboStyle = New System.Windows.Forms.Button()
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.txtItemNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtX1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtY1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtstext1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtsText2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboFlexStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtdScale = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        'lblCboALignment
        Me.lblCboALignment.AutoSize = True
        Me.lblCboALignment.Location = New System.Drawing.Point(12, 42)
        Me.lblCboALignment.Name = "lblCboALignment"
        Me.lblCboALignment.TabIndex = 2
        Me.lblCboALignment.Text = "Alignment"
        'cboALignment
        Me.cboALignment.Location = New System.Drawing.Point(172, 39)
        Me.cboALignment.Name = "cboALignment"
        Me.cboALignment.Size = New System.Drawing.Size(300, 21)
        Me.cboALignment.TabIndex = 3
        Me.cboALignment.FormattingEnabled = True
        'lblCboSurface1
        Me.lblCboSurface1.AutoSize = True
        Me.lblCboSurface1.Location = New System.Drawing.Point(12, 69)
        Me.lblCboSurface1.Name = "lblCboSurface1"
        Me.lblCboSurface1.TabIndex = 4
        Me.lblCboSurface1.Text = "Surface 1"
        'cboSurface1
        Me.cboSurface1.Location = New System.Drawing.Point(172, 66)
        Me.cboSurface1.Name = "cboSurface1"
        Me.cboSurface1.Size = New System.Drawing.Size(300, 21)
        Me.cboSurface1.TabIndex = 5
        Me.cboSurface1.FormattingEnabled = True
        'lblCboSUrfcae2
        Me.lblCboSUrfcae2.AutoSize = True
        Me.lblCboSUrfcae2.Location = New System.Drawing.Point(12, 96)
        Me.lblCboSUrfcae2.Name = "lblCboSUrfcae2"
        Me.lblCboSUrfcae2.TabIndex = 6
        Me.lblCboSUrfcae2.Text = "Surface 2"
        'cboSUrfcae2
        Me.cboSUrfcae2.Location = New System.Drawing.Point(172, 93)
        Me.cboSUrfcae2.Name = "cboSUrfcae2"
        Me.cboSUrfcae2.Size = New System.Drawing.Size(300, 21)
        Me.cboSUrfcae2.TabIndex = 7
        Me.cboSUrfcae2.FormattingEnabled = True
        'lblCboStyle
        Me.lblCboStyle.AutoSize = True
        Me.lblCboStyle.Location = New System.Drawing.Point(12, 123)
        Me.lblCboStyle.Name = "lblCboStyle"
        Me.lblCboStyle.TabIndex = 8
        Me.lblCboStyle.Text = "Label style"
        'cboStyle
        Me.cboStyle.Location = New System.Drawing.Point(172, 120)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboStyle.TabIndex = 9
        Me.cboStyle.FormattingEnabled = True
        'cmdEditCboStyle
        Me.cmdEditCboStyle.Location = New System.Drawing.Point(12, 147)
        Me.cmdEditCboStyle.Name = "cmdEditCboStyle"
        Me.cmdEditCboStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdEditCboStyle.TabIndex = 10
        Me.cmdEditCboStyle.Text = "Edit label styles"
        Me.cmdEditCboStyle.UseVisualStyleBackColor = True
        'lblCboScale
        Me.lblCboScale.AutoSize = True
        Me.lblCboScale.Location = New System.Drawing.Point(12, 179)
        Me.lblCboScale.Name = "lblCboScale"
        Me.lblCboScale.TabIndex = 11
        Me.lblCboScale.Text = "Scale"
        'cboScale
        Me.cboScale.Location = New System.Drawing.Point(172, 176)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(300, 21)
        Me.cboScale.TabIndex = 12
        Me.cboScale.FormattingEnabled = True
        'lblCboScaleOption
        Me.lblCboScaleOption.AutoSize = True
        Me.lblCboScaleOption.Location = New System.Drawing.Point(12, 206)
        Me.lblCboScaleOption.Name = "lblCboScaleOption"
        Me.lblCboScaleOption.TabIndex = 13
        Me.lblCboScaleOption.Text = "Scale option"
        'cboScaleOption
        Me.cboScaleOption.Location = New System.Drawing.Point(172, 203)
        Me.cboScaleOption.Name = "cboScaleOption"
        Me.cboScaleOption.Size = New System.Drawing.Size(300, 21)
        Me.cboScaleOption.TabIndex = 14
        Me.cboScaleOption.FormattingEnabled = True
        'lblTxtdCreatedScale
        Me.lblTxtdCreatedScale.AutoSize = True
        Me.lblTxtdCreatedScale.Location = New System.Drawing.Point(12, 233)
        Me.lblTxtdCreatedScale.Name = "lblTxtdCreatedScale"
        Me.lblTxtdCreatedScale.TabIndex = 15
        Me.lblTxtdCreatedScale.Text = "Created at scale"
        'txtdCreatedScale
        Me.txtdCreatedScale.Location = New System.Drawing.Point(172, 230)
        Me.txtdCreatedScale.Name = "txtdCreatedScale"
        Me.txtdCreatedScale.Size = New System.Drawing.Size(300, 21)
        Me.txtdCreatedScale.TabIndex = 16
        'chkAppend
        Me.chkAppend.AutoSize = True
        Me.chkAppend.Location = New System.Drawing.Point(12, 257)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.TabIndex = 17
        Me.chkAppend.Text = "Append"
        Me.chkAppend.UseVisualStyleBackColor = True
        'cmdAddLabels
        Me.cmdAddLabels.Location = New System.Drawing.Point(12, 283)
        Me.cmdAddLabels.Name = "cmdAddLabels"
        Me.cmdAddLabels.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddLabels.TabIndex = 18
        Me.cmdAddLabels.Text = "Add labels"
        Me.cmdAddLabels.UseVisualStyleBackColor = True
        'cmdMoveCurrentPt
        Me.cmdMoveCurrentPt.Location = New System.Drawing.Point(12, 312)
        Me.cmdMoveCurrentPt.Name = "cmdMoveCurrentPt"
        Me.cmdMoveCurrentPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdMoveCurrentPt.TabIndex = 19
        Me.cmdMoveCurrentPt.Text = "Move point"
        Me.cmdMoveCurrentPt.UseVisualStyleBackColor = True
        'cmdHardDelete
        Me.cmdHardDelete.Location = New System.Drawing.Point(12, 341)
        Me.cmdHardDelete.Name = "cmdHardDelete"
        Me.cmdHardDelete.Size = New System.Drawing.Size(110, 23)
        Me.cmdHardDelete.TabIndex = 20
        Me.cmdHardDelete.Text = "Delete"
        Me.cmdHardDelete.UseVisualStyleBackColor = True
        'cmdDeleteSoftDeleted
        Me.cmdDeleteSoftDeleted.Location = New System.Drawing.Point(12, 370)
        Me.cmdDeleteSoftDeleted.Name = "cmdDeleteSoftDeleted"
        Me.cmdDeleteSoftDeleted.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteSoftDeleted.TabIndex = 21
        Me.cmdDeleteSoftDeleted.Text = "Purge deleted"
        Me.cmdDeleteSoftDeleted.UseVisualStyleBackColor = True
        'chkAutoZoom
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(496, 12)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.TabIndex = 22
        Me.chkAutoZoom.Text = "Auto zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        'lblTxtDWindowSize
        Me.lblTxtDWindowSize.AutoSize = True
        Me.lblTxtDWindowSize.Location = New System.Drawing.Point(496, 41)
        Me.lblTxtDWindowSize.Name = "lblTxtDWindowSize"
        Me.lblTxtDWindowSize.TabIndex = 23
        Me.lblTxtDWindowSize.Text = "Zoom window size"
        'txtDWindowSize
        Me.txtDWindowSize.Location = New System.Drawing.Point(656, 38)
        Me.txtDWindowSize.Name = "txtDWindowSize"
        Me.txtDWindowSize.Size = New System.Drawing.Size(300, 21)
        Me.txtDWindowSize.TabIndex = 24
        'cmdZoomPt
        Me.cmdZoomPt.Location = New System.Drawing.Point(496, 65)
        Me.cmdZoomPt.Name = "cmdZoomPt"
        Me.cmdZoomPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPt.TabIndex = 25
        Me.cmdZoomPt.Text = "Zoom to point"
        Me.cmdZoomPt.UseVisualStyleBackColor = True
        'cmdZoomPan
        Me.cmdZoomPan.Location = New System.Drawing.Point(496, 94)
        Me.cmdZoomPan.Name = "cmdZoomPan"
        Me.cmdZoomPan.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPan.TabIndex = 26
        Me.cmdZoomPan.Text = "Zoom and pan"
        Me.cmdZoomPan.UseVisualStyleBackColor = True
        'cmdSelectPt
        Me.cmdSelectPt.Location = New System.Drawing.Point(496, 123)
        Me.cmdSelectPt.Name = "cmdSelectPt"
        Me.cmdSelectPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdSelectPt.TabIndex = 27
        Me.cmdSelectPt.Text = "Select point"
        Me.cmdSelectPt.UseVisualStyleBackColor = True
        'cmdPlotPoints
        Me.cmdPlotPoints.Location = New System.Drawing.Point(496, 152)
        Me.cmdPlotPoints.Name = "cmdPlotPoints"
        Me.cmdPlotPoints.Size = New System.Drawing.Size(110, 23)
        Me.cmdPlotPoints.TabIndex = 28
        Me.cmdPlotPoints.Text = "Plot"
        Me.cmdPlotPoints.UseVisualStyleBackColor = True
        'cmdresetedits
        Me.cmdresetedits.Location = New System.Drawing.Point(496, 181)
        Me.cmdresetedits.Name = "cmdresetedits"
        Me.cmdresetedits.Size = New System.Drawing.Size(110, 23)
        Me.cmdresetedits.TabIndex = 29
        Me.cmdresetedits.Text = "Reset edits"
        Me.cmdresetedits.UseVisualStyleBackColor = True
        'DataGridView1
        Me.DataGridView1.Location = New System.Drawing.Point(496, 210)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(460, 180)
        Me.DataGridView1.TabIndex = 30
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtItemNo, Me.txtX1, Me.txtY1, Me.txtstext1, Me.txtsText2, Me.cboFlexStyle, Me.txtdScale})
        'txtItemNo
        Me.txtItemNo.HeaderText = "No"
        Me.txtItemNo.Name = "txtItemNo"
        'txtX1
        Me.txtX1.HeaderText = "X"
        Me.txtX1.Name = "txtX1"
        'txtY1
        Me.txtY1.HeaderText = "Y"
        Me.txtY1.Name = "txtY1"
        'txtstext1
        Me.txtstext1.HeaderText = "Text 1"
        Me.txtstext1.Name = "txtstext1"
        'txtsText2
        Me.txtsText2.HeaderText = "Text 2"
        Me.txtsText2.Name = "txtsText2"
        'cboFlexStyle
        Me.cboFlexStyle.HeaderText = "Style"
        Me.cboFlexStyle.Name = "cboFlexStyle"
        'txtdScale
        Me.txtdScale.HeaderText = "Scale"
        Me.txtdScale.Name = "txtdScale"
        'cmdExit
        Me.cmdExit.Location = New System.Drawing.Point(881, 405)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 31
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(798, 405)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 32
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(715, 405)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 33
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmRandomOffsetsOBJECTCSD
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 440)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.DataGridView1)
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
        Me.Controls.Add(Me.cmdEditCboStyle)
        Me.Controls.Add(Me.cboStyle)
        Me.Controls.Add(Me.lblCboStyle)
        Me.Controls.Add(Me.cboSUrfcae2)
        Me.Controls.Add(Me.lblCboSUrfcae2)
        Me.Controls.Add(Me.cboSurface1)
        Me.Controls.Add(Me.lblCboSurface1)
        Me.Controls.Add(Me.cboALignment)
        Me.Controls.Add(Me.lblCboALignment)
        Me.Controls.Add(Me.txtsdescription)
        Me.Controls.Add(Me.lblTxtsdescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRandomOffsetsOBJECTCSD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Offset Labels"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsdescription As System.Windows.Forms.Label
    Friend WithEvents txtsdescription As System.Windows.Forms.TextBox
    Friend WithEvents lblCboALignment As System.Windows.Forms.Label
    Friend WithEvents cboALignment As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboSurface1 As System.Windows.Forms.Label
    Friend WithEvents cboSurface1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboSUrfcae2 As System.Windows.Forms.Label
    Friend WithEvents cboSUrfcae2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboStyle As System.Windows.Forms.Label
    Friend WithEvents cboStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEditCboStyle As System.Windows.Forms.Button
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
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents txtItemNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtX1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtY1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtstext1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtsText2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboFlexStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents txtdScale As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

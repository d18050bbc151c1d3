<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObjectSlopesCSD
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
        Me.cmdMoveEnd = New System.Windows.Forms.Button()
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
        Me.txtEntry = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtX1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtY1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtX2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtY2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Text1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.text2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.lblCboSurface1.Text = "Surface"
        'cboSurface1
        Me.cboSurface1.Location = New System.Drawing.Point(172, 39)
        Me.cboSurface1.Name = "cboSurface1"
        Me.cboSurface1.Size = New System.Drawing.Size(300, 21)
        Me.cboSurface1.TabIndex = 3
        Me.cboSurface1.FormattingEnabled = True
        'lblCboStyle
        Me.lblCboStyle.AutoSize = True
        Me.lblCboStyle.Location = New System.Drawing.Point(12, 69)
        Me.lblCboStyle.Name = "lblCboStyle"
        Me.lblCboStyle.TabIndex = 4
        Me.lblCboStyle.Text = "Label style"
        'cboStyle
        Me.cboStyle.Location = New System.Drawing.Point(172, 66)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboStyle.TabIndex = 5
        Me.cboStyle.FormattingEnabled = True
        'cmdEditCboStyle
        Me.cmdEditCboStyle.Location = New System.Drawing.Point(12, 93)
        Me.cmdEditCboStyle.Name = "cmdEditCboStyle"
        Me.cmdEditCboStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdEditCboStyle.TabIndex = 6
        Me.cmdEditCboStyle.Text = "Edit label styles"
        Me.cmdEditCboStyle.UseVisualStyleBackColor = True
        'lblCboScale
        Me.lblCboScale.AutoSize = True
        Me.lblCboScale.Location = New System.Drawing.Point(12, 125)
        Me.lblCboScale.Name = "lblCboScale"
        Me.lblCboScale.TabIndex = 7
        Me.lblCboScale.Text = "Scale"
        'cboScale
        Me.cboScale.Location = New System.Drawing.Point(172, 122)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(300, 21)
        Me.cboScale.TabIndex = 8
        Me.cboScale.FormattingEnabled = True
        'lblCboScaleOption
        Me.lblCboScaleOption.AutoSize = True
        Me.lblCboScaleOption.Location = New System.Drawing.Point(12, 152)
        Me.lblCboScaleOption.Name = "lblCboScaleOption"
        Me.lblCboScaleOption.TabIndex = 9
        Me.lblCboScaleOption.Text = "Scale option"
        'cboScaleOption
        Me.cboScaleOption.Location = New System.Drawing.Point(172, 149)
        Me.cboScaleOption.Name = "cboScaleOption"
        Me.cboScaleOption.Size = New System.Drawing.Size(300, 21)
        Me.cboScaleOption.TabIndex = 10
        Me.cboScaleOption.FormattingEnabled = True
        'lblTxtdCreatedScale
        Me.lblTxtdCreatedScale.AutoSize = True
        Me.lblTxtdCreatedScale.Location = New System.Drawing.Point(12, 179)
        Me.lblTxtdCreatedScale.Name = "lblTxtdCreatedScale"
        Me.lblTxtdCreatedScale.TabIndex = 11
        Me.lblTxtdCreatedScale.Text = "Created at scale"
        'txtdCreatedScale
        Me.txtdCreatedScale.Location = New System.Drawing.Point(172, 176)
        Me.txtdCreatedScale.Name = "txtdCreatedScale"
        Me.txtdCreatedScale.Size = New System.Drawing.Size(300, 21)
        Me.txtdCreatedScale.TabIndex = 12
        'chkAppend
        Me.chkAppend.AutoSize = True
        Me.chkAppend.Location = New System.Drawing.Point(12, 203)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.TabIndex = 13
        Me.chkAppend.Text = "Append"
        Me.chkAppend.UseVisualStyleBackColor = True
        'cmdMoveEnd
        Me.cmdMoveEnd.Location = New System.Drawing.Point(12, 229)
        Me.cmdMoveEnd.Name = "cmdMoveEnd"
        Me.cmdMoveEnd.Size = New System.Drawing.Size(110, 23)
        Me.cmdMoveEnd.TabIndex = 14
        Me.cmdMoveEnd.Text = "Move end point"
        Me.cmdMoveEnd.UseVisualStyleBackColor = True
        'cmdAddLabels
        Me.cmdAddLabels.Location = New System.Drawing.Point(12, 258)
        Me.cmdAddLabels.Name = "cmdAddLabels"
        Me.cmdAddLabels.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddLabels.TabIndex = 15
        Me.cmdAddLabels.Text = "Add labels"
        Me.cmdAddLabels.UseVisualStyleBackColor = True
        'cmdMoveCurrentPt
        Me.cmdMoveCurrentPt.Location = New System.Drawing.Point(12, 287)
        Me.cmdMoveCurrentPt.Name = "cmdMoveCurrentPt"
        Me.cmdMoveCurrentPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdMoveCurrentPt.TabIndex = 16
        Me.cmdMoveCurrentPt.Text = "Move point"
        Me.cmdMoveCurrentPt.UseVisualStyleBackColor = True
        'cmdHardDelete
        Me.cmdHardDelete.Location = New System.Drawing.Point(12, 316)
        Me.cmdHardDelete.Name = "cmdHardDelete"
        Me.cmdHardDelete.Size = New System.Drawing.Size(110, 23)
        Me.cmdHardDelete.TabIndex = 17
        Me.cmdHardDelete.Text = "Delete"
        Me.cmdHardDelete.UseVisualStyleBackColor = True
        'cmdDeleteSoftDeleted
        Me.cmdDeleteSoftDeleted.Location = New System.Drawing.Point(12, 345)
        Me.cmdDeleteSoftDeleted.Name = "cmdDeleteSoftDeleted"
        Me.cmdDeleteSoftDeleted.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteSoftDeleted.TabIndex = 18
        Me.cmdDeleteSoftDeleted.Text = "Purge deleted"
        Me.cmdDeleteSoftDeleted.UseVisualStyleBackColor = True
        'chkAutoZoom
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(12, 374)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.TabIndex = 19
        Me.chkAutoZoom.Text = "Auto zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        'lblTxtDWindowSize
        Me.lblTxtDWindowSize.AutoSize = True
        Me.lblTxtDWindowSize.Location = New System.Drawing.Point(496, 15)
        Me.lblTxtDWindowSize.Name = "lblTxtDWindowSize"
        Me.lblTxtDWindowSize.TabIndex = 20
        Me.lblTxtDWindowSize.Text = "Zoom window size"
        'txtDWindowSize
        Me.txtDWindowSize.Location = New System.Drawing.Point(656, 12)
        Me.txtDWindowSize.Name = "txtDWindowSize"
        Me.txtDWindowSize.Size = New System.Drawing.Size(300, 21)
        Me.txtDWindowSize.TabIndex = 21
        'cmdZoomPt
        Me.cmdZoomPt.Location = New System.Drawing.Point(496, 39)
        Me.cmdZoomPt.Name = "cmdZoomPt"
        Me.cmdZoomPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPt.TabIndex = 22
        Me.cmdZoomPt.Text = "Zoom to point"
        Me.cmdZoomPt.UseVisualStyleBackColor = True
        'cmdZoomPan
        Me.cmdZoomPan.Location = New System.Drawing.Point(496, 68)
        Me.cmdZoomPan.Name = "cmdZoomPan"
        Me.cmdZoomPan.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPan.TabIndex = 23
        Me.cmdZoomPan.Text = "Zoom and pan"
        Me.cmdZoomPan.UseVisualStyleBackColor = True
        'cmdSelectPt
        Me.cmdSelectPt.Location = New System.Drawing.Point(496, 97)
        Me.cmdSelectPt.Name = "cmdSelectPt"
        Me.cmdSelectPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdSelectPt.TabIndex = 24
        Me.cmdSelectPt.Text = "Select point"
        Me.cmdSelectPt.UseVisualStyleBackColor = True
        'cmdPlotPoints
        Me.cmdPlotPoints.Location = New System.Drawing.Point(496, 126)
        Me.cmdPlotPoints.Name = "cmdPlotPoints"
        Me.cmdPlotPoints.Size = New System.Drawing.Size(110, 23)
        Me.cmdPlotPoints.TabIndex = 25
        Me.cmdPlotPoints.Text = "Plot"
        Me.cmdPlotPoints.UseVisualStyleBackColor = True
        'cmdresetedits
        Me.cmdresetedits.Location = New System.Drawing.Point(496, 155)
        Me.cmdresetedits.Name = "cmdresetedits"
        Me.cmdresetedits.Size = New System.Drawing.Size(110, 23)
        Me.cmdresetedits.TabIndex = 26
        Me.cmdresetedits.Text = "Reset edits"
        Me.cmdresetedits.UseVisualStyleBackColor = True
        'DataGridView1
        Me.DataGridView1.Location = New System.Drawing.Point(496, 184)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(460, 180)
        Me.DataGridView1.TabIndex = 27
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtEntry, Me.txtX1, Me.txtY1, Me.txtX2, Me.txtY2, Me.Text1, Me.text2, Me.cboLabelStyle, Me.txtDScale})
        'txtEntry
        Me.txtEntry.HeaderText = "No"
        Me.txtEntry.Name = "txtEntry"
        'txtX1
        Me.txtX1.HeaderText = "X1"
        Me.txtX1.Name = "txtX1"
        'txtY1
        Me.txtY1.HeaderText = "Y1"
        Me.txtY1.Name = "txtY1"
        'txtX2
        Me.txtX2.HeaderText = "X2"
        Me.txtX2.Name = "txtX2"
        'txtY2
        Me.txtY2.HeaderText = "Y2"
        Me.txtY2.Name = "txtY2"
        'Text1
        Me.Text1.HeaderText = "Text 1"
        Me.Text1.Name = "Text1"
        'text2
        Me.text2.HeaderText = "Text 2"
        Me.text2.Name = "text2"
        'cboLabelStyle
        Me.cboLabelStyle.HeaderText = "Style"
        Me.cboLabelStyle.Name = "cboLabelStyle"
        'txtDScale
        Me.txtDScale.HeaderText = "Scale"
        Me.txtDScale.Name = "txtDScale"
        'cmdExit
        Me.cmdExit.Location = New System.Drawing.Point(881, 406)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 28
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(798, 406)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 29
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(715, 406)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 30
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmObjectSlopesCSD
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 441)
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
        Me.Controls.Add(Me.cmdMoveEnd)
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
        Me.Controls.Add(Me.cboSurface1)
        Me.Controls.Add(Me.lblCboSurface1)
        Me.Controls.Add(Me.txtsdescription)
        Me.Controls.Add(Me.lblTxtsdescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmObjectSlopesCSD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Slope Labels"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsdescription As System.Windows.Forms.Label
    Friend WithEvents txtsdescription As System.Windows.Forms.TextBox
    Friend WithEvents lblCboSurface1 As System.Windows.Forms.Label
    Friend WithEvents cboSurface1 As System.Windows.Forms.ComboBox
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
    Friend WithEvents cmdMoveEnd As System.Windows.Forms.Button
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
    Friend WithEvents txtEntry As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtX1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtY1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtX2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtY2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Text1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents text2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboLabelStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents txtDScale As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

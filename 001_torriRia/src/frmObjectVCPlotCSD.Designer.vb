<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObjectVCPlotCSD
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
        Me.txtsDescription = New System.Windows.Forms.ComboBox()
        Me.lblCboSelection = New System.Windows.Forms.Label()
        Me.cboSelection = New System.Windows.Forms.ComboBox()
        Me.lblCboScale = New System.Windows.Forms.Label()
        Me.cboScale = New System.Windows.Forms.ComboBox()
        Me.lblCboScaleOption = New System.Windows.Forms.Label()
        Me.cboScaleOption = New System.Windows.Forms.ComboBox()
        Me.lblTxtdCreatedScale = New System.Windows.Forms.Label()
        Me.txtdCreatedScale = New System.Windows.Forms.TextBox()
        Me.chkAppend = New System.Windows.Forms.CheckBox()
        Me.lblCboStartStyle = New System.Windows.Forms.Label()
        Me.cboStartStyle = New System.Windows.Forms.ComboBox()
        Me.lblCboEndStyle = New System.Windows.Forms.Label()
        Me.cboEndStyle = New System.Windows.Forms.ComboBox()
        Me.lblCboDetailsStyle = New System.Windows.Forms.Label()
        Me.cboDetailsStyle = New System.Windows.Forms.ComboBox()
        Me.lblCboHighLow = New System.Windows.Forms.Label()
        Me.cboHighLow = New System.Windows.Forms.ComboBox()
        Me.lblCboIPStyle = New System.Windows.Forms.Label()
        Me.cboIPStyle = New System.Windows.Forms.ComboBox()
        Me.lblCboTangentStyle = New System.Windows.Forms.Label()
        Me.cboTangentStyle = New System.Windows.Forms.ComboBox()
        Me.lblCboTangentStyleUphill = New System.Windows.Forms.Label()
        Me.cboTangentStyleUphill = New System.Windows.Forms.ComboBox()
        Me.cmdEditCboStyle = New System.Windows.Forms.Button()
        Me.cmdRoadON = New System.Windows.Forms.Button()
        Me.cmdRoadOFF = New System.Windows.Forms.Button()
        Me.cmdSortData = New System.Windows.Forms.Button()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.lblTxtDWindowSize = New System.Windows.Forms.Label()
        Me.txtDWindowSize = New System.Windows.Forms.TextBox()
        Me.cmdZoomPt = New System.Windows.Forms.Button()
        Me.cmdZoomPan = New System.Windows.Forms.Button()
        Me.cmdSelectPt = New System.Windows.Forms.Button()
        Me.cmdPlotPoints = New System.Windows.Forms.Button()
        Me.cmdresetedits = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.chkSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.txtsDesignString = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtsRoadType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboFlexStartStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cboFlexEndStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cboFlexDetailsStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cboFlexHighLowStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cboFlexTangentStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.CMDeXIT = New System.Windows.Forms.Button()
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
        Me.txtsDescription.Size = New System.Drawing.Size(300, 21)
        Me.txtsDescription.TabIndex = 1
        Me.txtsDescription.FormattingEnabled = True
        'lblCboSelection
        Me.lblCboSelection.AutoSize = True
        Me.lblCboSelection.Location = New System.Drawing.Point(12, 42)
        Me.lblCboSelection.Name = "lblCboSelection"
        Me.lblCboSelection.TabIndex = 2
        Me.lblCboSelection.Text = "Select"
        'cboSelection
        Me.cboSelection.Location = New System.Drawing.Point(172, 39)
        Me.cboSelection.Name = "cboSelection"
        Me.cboSelection.Size = New System.Drawing.Size(300, 21)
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
        Me.cboScale.Size = New System.Drawing.Size(300, 21)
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
        Me.cboScaleOption.Size = New System.Drawing.Size(300, 21)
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
        Me.txtdCreatedScale.Size = New System.Drawing.Size(300, 21)
        Me.txtdCreatedScale.TabIndex = 9
        'chkAppend
        Me.chkAppend.AutoSize = True
        Me.chkAppend.Location = New System.Drawing.Point(12, 147)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.TabIndex = 10
        Me.chkAppend.Text = "Append"
        Me.chkAppend.UseVisualStyleBackColor = True
        'lblCboStartStyle
        Me.lblCboStartStyle.AutoSize = True
        Me.lblCboStartStyle.Location = New System.Drawing.Point(12, 176)
        Me.lblCboStartStyle.Name = "lblCboStartStyle"
        Me.lblCboStartStyle.TabIndex = 11
        Me.lblCboStartStyle.Text = "Start style"
        'cboStartStyle
        Me.cboStartStyle.Location = New System.Drawing.Point(172, 173)
        Me.cboStartStyle.Name = "cboStartStyle"
        Me.cboStartStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboStartStyle.TabIndex = 12
        Me.cboStartStyle.FormattingEnabled = True
        'lblCboEndStyle
        Me.lblCboEndStyle.AutoSize = True
        Me.lblCboEndStyle.Location = New System.Drawing.Point(12, 203)
        Me.lblCboEndStyle.Name = "lblCboEndStyle"
        Me.lblCboEndStyle.TabIndex = 13
        Me.lblCboEndStyle.Text = "End style"
        'cboEndStyle
        Me.cboEndStyle.Location = New System.Drawing.Point(172, 200)
        Me.cboEndStyle.Name = "cboEndStyle"
        Me.cboEndStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboEndStyle.TabIndex = 14
        Me.cboEndStyle.FormattingEnabled = True
        'lblCboDetailsStyle
        Me.lblCboDetailsStyle.AutoSize = True
        Me.lblCboDetailsStyle.Location = New System.Drawing.Point(12, 230)
        Me.lblCboDetailsStyle.Name = "lblCboDetailsStyle"
        Me.lblCboDetailsStyle.TabIndex = 15
        Me.lblCboDetailsStyle.Text = "Details style"
        'cboDetailsStyle
        Me.cboDetailsStyle.Location = New System.Drawing.Point(172, 227)
        Me.cboDetailsStyle.Name = "cboDetailsStyle"
        Me.cboDetailsStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboDetailsStyle.TabIndex = 16
        Me.cboDetailsStyle.FormattingEnabled = True
        'lblCboHighLow
        Me.lblCboHighLow.AutoSize = True
        Me.lblCboHighLow.Location = New System.Drawing.Point(12, 257)
        Me.lblCboHighLow.Name = "lblCboHighLow"
        Me.lblCboHighLow.TabIndex = 17
        Me.lblCboHighLow.Text = "High/low style"
        'cboHighLow
        Me.cboHighLow.Location = New System.Drawing.Point(172, 254)
        Me.cboHighLow.Name = "cboHighLow"
        Me.cboHighLow.Size = New System.Drawing.Size(300, 21)
        Me.cboHighLow.TabIndex = 18
        Me.cboHighLow.FormattingEnabled = True
        'lblCboIPStyle
        Me.lblCboIPStyle.AutoSize = True
        Me.lblCboIPStyle.Location = New System.Drawing.Point(12, 284)
        Me.lblCboIPStyle.Name = "lblCboIPStyle"
        Me.lblCboIPStyle.TabIndex = 19
        Me.lblCboIPStyle.Text = "IP style"
        'cboIPStyle
        Me.cboIPStyle.Location = New System.Drawing.Point(172, 281)
        Me.cboIPStyle.Name = "cboIPStyle"
        Me.cboIPStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboIPStyle.TabIndex = 20
        Me.cboIPStyle.FormattingEnabled = True
        'lblCboTangentStyle
        Me.lblCboTangentStyle.AutoSize = True
        Me.lblCboTangentStyle.Location = New System.Drawing.Point(12, 311)
        Me.lblCboTangentStyle.Name = "lblCboTangentStyle"
        Me.lblCboTangentStyle.TabIndex = 21
        Me.lblCboTangentStyle.Text = "Tangent style"
        'cboTangentStyle
        Me.cboTangentStyle.Location = New System.Drawing.Point(172, 308)
        Me.cboTangentStyle.Name = "cboTangentStyle"
        Me.cboTangentStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboTangentStyle.TabIndex = 22
        Me.cboTangentStyle.FormattingEnabled = True
        'lblCboTangentStyleUphill
        Me.lblCboTangentStyleUphill.AutoSize = True
        Me.lblCboTangentStyleUphill.Location = New System.Drawing.Point(12, 338)
        Me.lblCboTangentStyleUphill.Name = "lblCboTangentStyleUphill"
        Me.lblCboTangentStyleUphill.TabIndex = 23
        Me.lblCboTangentStyleUphill.Text = "Tangent style uphill"
        'cboTangentStyleUphill
        Me.cboTangentStyleUphill.Location = New System.Drawing.Point(172, 335)
        Me.cboTangentStyleUphill.Name = "cboTangentStyleUphill"
        Me.cboTangentStyleUphill.Size = New System.Drawing.Size(300, 21)
        Me.cboTangentStyleUphill.TabIndex = 24
        Me.cboTangentStyleUphill.FormattingEnabled = True
        'cmdEditCboStyle
        Me.cmdEditCboStyle.Location = New System.Drawing.Point(12, 362)
        Me.cmdEditCboStyle.Name = "cmdEditCboStyle"
        Me.cmdEditCboStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdEditCboStyle.TabIndex = 25
        Me.cmdEditCboStyle.Text = "Edit label styles"
        Me.cmdEditCboStyle.UseVisualStyleBackColor = True
        'cmdRoadON
        Me.cmdRoadON.Location = New System.Drawing.Point(12, 391)
        Me.cmdRoadON.Name = "cmdRoadON"
        Me.cmdRoadON.Size = New System.Drawing.Size(110, 23)
        Me.cmdRoadON.TabIndex = 26
        Me.cmdRoadON.Text = "Roads on"
        Me.cmdRoadON.UseVisualStyleBackColor = True
        'cmdRoadOFF
        Me.cmdRoadOFF.Location = New System.Drawing.Point(12, 420)
        Me.cmdRoadOFF.Name = "cmdRoadOFF"
        Me.cmdRoadOFF.Size = New System.Drawing.Size(110, 23)
        Me.cmdRoadOFF.TabIndex = 27
        Me.cmdRoadOFF.Text = "Roads off"
        Me.cmdRoadOFF.UseVisualStyleBackColor = True
        'cmdSortData
        Me.cmdSortData.Location = New System.Drawing.Point(496, 12)
        Me.cmdSortData.Name = "cmdSortData"
        Me.cmdSortData.Size = New System.Drawing.Size(110, 23)
        Me.cmdSortData.TabIndex = 28
        Me.cmdSortData.Text = "Sort"
        Me.cmdSortData.UseVisualStyleBackColor = True
        'chkAutoZoom
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(496, 41)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.TabIndex = 29
        Me.chkAutoZoom.Text = "Auto zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        'lblTxtDWindowSize
        Me.lblTxtDWindowSize.AutoSize = True
        Me.lblTxtDWindowSize.Location = New System.Drawing.Point(496, 70)
        Me.lblTxtDWindowSize.Name = "lblTxtDWindowSize"
        Me.lblTxtDWindowSize.TabIndex = 30
        Me.lblTxtDWindowSize.Text = "Zoom window size"
        'txtDWindowSize
        Me.txtDWindowSize.Location = New System.Drawing.Point(656, 67)
        Me.txtDWindowSize.Name = "txtDWindowSize"
        Me.txtDWindowSize.Size = New System.Drawing.Size(300, 21)
        Me.txtDWindowSize.TabIndex = 31
        'cmdZoomPt
        Me.cmdZoomPt.Location = New System.Drawing.Point(496, 94)
        Me.cmdZoomPt.Name = "cmdZoomPt"
        Me.cmdZoomPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPt.TabIndex = 32
        Me.cmdZoomPt.Text = "Zoom to point"
        Me.cmdZoomPt.UseVisualStyleBackColor = True
        'cmdZoomPan
        Me.cmdZoomPan.Location = New System.Drawing.Point(496, 123)
        Me.cmdZoomPan.Name = "cmdZoomPan"
        Me.cmdZoomPan.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPan.TabIndex = 33
        Me.cmdZoomPan.Text = "Zoom and pan"
        Me.cmdZoomPan.UseVisualStyleBackColor = True
        'cmdSelectPt
        Me.cmdSelectPt.Location = New System.Drawing.Point(496, 152)
        Me.cmdSelectPt.Name = "cmdSelectPt"
        Me.cmdSelectPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdSelectPt.TabIndex = 34
        Me.cmdSelectPt.Text = "Select point"
        Me.cmdSelectPt.UseVisualStyleBackColor = True
        'cmdPlotPoints
        Me.cmdPlotPoints.Location = New System.Drawing.Point(496, 181)
        Me.cmdPlotPoints.Name = "cmdPlotPoints"
        Me.cmdPlotPoints.Size = New System.Drawing.Size(110, 23)
        Me.cmdPlotPoints.TabIndex = 35
        Me.cmdPlotPoints.Text = "Plot"
        Me.cmdPlotPoints.UseVisualStyleBackColor = True
        'cmdresetedits
        Me.cmdresetedits.Location = New System.Drawing.Point(496, 210)
        Me.cmdresetedits.Name = "cmdresetedits"
        Me.cmdresetedits.Size = New System.Drawing.Size(110, 23)
        Me.cmdresetedits.TabIndex = 36
        Me.cmdresetedits.Text = "Reset edits"
        Me.cmdresetedits.UseVisualStyleBackColor = True
        'DataGridView1
        Me.DataGridView1.Location = New System.Drawing.Point(496, 239)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(460, 180)
        Me.DataGridView1.TabIndex = 37
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkSelect, Me.txtsDesignString, Me.txtsRoadType, Me.cboFlexStartStyle, Me.cboFlexEndStyle, Me.cboFlexDetailsStyle, Me.cboFlexHighLowStyle, Me.cboFlexTangentStyle})
        'chkSelect
        Me.chkSelect.HeaderText = "On"
        Me.chkSelect.Name = "chkSelect"
        'txtsDesignString
        Me.txtsDesignString.HeaderText = "Road"
        Me.txtsDesignString.Name = "txtsDesignString"
        'txtsRoadType
        Me.txtsRoadType.HeaderText = "Type"
        Me.txtsRoadType.Name = "txtsRoadType"
        'cboFlexStartStyle
        Me.cboFlexStartStyle.HeaderText = "Start"
        Me.cboFlexStartStyle.Name = "cboFlexStartStyle"
        'cboFlexEndStyle
        Me.cboFlexEndStyle.HeaderText = "End"
        Me.cboFlexEndStyle.Name = "cboFlexEndStyle"
        'cboFlexDetailsStyle
        Me.cboFlexDetailsStyle.HeaderText = "Details"
        Me.cboFlexDetailsStyle.Name = "cboFlexDetailsStyle"
        'cboFlexHighLowStyle
        Me.cboFlexHighLowStyle.HeaderText = "High/low"
        Me.cboFlexHighLowStyle.Name = "cboFlexHighLowStyle"
        'cboFlexTangentStyle
        Me.cboFlexTangentStyle.HeaderText = "Tangent"
        Me.cboFlexTangentStyle.Name = "cboFlexTangentStyle"
        'CMDeXIT
        Me.CMDeXIT.Location = New System.Drawing.Point(881, 455)
        Me.CMDeXIT.Name = "CMDeXIT"
        Me.CMDeXIT.Size = New System.Drawing.Size(75, 23)
        Me.CMDeXIT.TabIndex = 38
        Me.CMDeXIT.Text = "Exit"
        Me.CMDeXIT.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(798, 455)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 39
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(715, 455)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 40
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmObjectVCPlotCSD
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 490)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.CMDeXIT)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.cmdresetedits)
        Me.Controls.Add(Me.cmdPlotPoints)
        Me.Controls.Add(Me.cmdSelectPt)
        Me.Controls.Add(Me.cmdZoomPan)
        Me.Controls.Add(Me.cmdZoomPt)
        Me.Controls.Add(Me.txtDWindowSize)
        Me.Controls.Add(Me.lblTxtDWindowSize)
        Me.Controls.Add(Me.chkAutoZoom)
        Me.Controls.Add(Me.cmdSortData)
        Me.Controls.Add(Me.cmdRoadOFF)
        Me.Controls.Add(Me.cmdRoadON)
        Me.Controls.Add(Me.cmdEditCboStyle)
        Me.Controls.Add(Me.cboTangentStyleUphill)
        Me.Controls.Add(Me.lblCboTangentStyleUphill)
        Me.Controls.Add(Me.cboTangentStyle)
        Me.Controls.Add(Me.lblCboTangentStyle)
        Me.Controls.Add(Me.cboIPStyle)
        Me.Controls.Add(Me.lblCboIPStyle)
        Me.Controls.Add(Me.cboHighLow)
        Me.Controls.Add(Me.lblCboHighLow)
        Me.Controls.Add(Me.cboDetailsStyle)
        Me.Controls.Add(Me.lblCboDetailsStyle)
        Me.Controls.Add(Me.cboEndStyle)
        Me.Controls.Add(Me.lblCboEndStyle)
        Me.Controls.Add(Me.cboStartStyle)
        Me.Controls.Add(Me.lblCboStartStyle)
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
        Me.Name = "frmObjectVCPlotCSD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vertical Curve Labels"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsDescription As System.Windows.Forms.Label
    Friend WithEvents txtsDescription As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboSelection As System.Windows.Forms.Label
    Friend WithEvents cboSelection As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboScale As System.Windows.Forms.Label
    Friend WithEvents cboScale As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboScaleOption As System.Windows.Forms.Label
    Friend WithEvents cboScaleOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtdCreatedScale As System.Windows.Forms.Label
    Friend WithEvents txtdCreatedScale As System.Windows.Forms.TextBox
    Friend WithEvents chkAppend As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboStartStyle As System.Windows.Forms.Label
    Friend WithEvents cboStartStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboEndStyle As System.Windows.Forms.Label
    Friend WithEvents cboEndStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboDetailsStyle As System.Windows.Forms.Label
    Friend WithEvents cboDetailsStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboHighLow As System.Windows.Forms.Label
    Friend WithEvents cboHighLow As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboIPStyle As System.Windows.Forms.Label
    Friend WithEvents cboIPStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboTangentStyle As System.Windows.Forms.Label
    Friend WithEvents cboTangentStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboTangentStyleUphill As System.Windows.Forms.Label
    Friend WithEvents cboTangentStyleUphill As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEditCboStyle As System.Windows.Forms.Button
    Friend WithEvents cmdRoadON As System.Windows.Forms.Button
    Friend WithEvents cmdRoadOFF As System.Windows.Forms.Button
    Friend WithEvents cmdSortData As System.Windows.Forms.Button
    Friend WithEvents chkAutoZoom As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDWindowSize As System.Windows.Forms.Label
    Friend WithEvents txtDWindowSize As System.Windows.Forms.TextBox
    Friend WithEvents cmdZoomPt As System.Windows.Forms.Button
    Friend WithEvents cmdZoomPan As System.Windows.Forms.Button
    Friend WithEvents cmdSelectPt As System.Windows.Forms.Button
    Friend WithEvents cmdPlotPoints As System.Windows.Forms.Button
    Friend WithEvents cmdresetedits As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents chkSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtsDesignString As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtsRoadType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboFlexStartStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cboFlexEndStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cboFlexDetailsStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cboFlexHighLowStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cboFlexTangentStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CMDeXIT As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

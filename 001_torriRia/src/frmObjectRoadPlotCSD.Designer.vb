<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObjectRoadPlotCSD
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
        Me.lblCboCodeGroup = New System.Windows.Forms.Label()
        Me.cboCodeGroup = New System.Windows.Forms.ComboBox()
        Me.cmdcodegroupedit = New System.Windows.Forms.Button()
        Me.lblCboStyle = New System.Windows.Forms.Label()
        Me.cboStyle = New System.Windows.Forms.ComboBox()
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
        Me.txtSDesignString = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtsType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboFlexCodeGroup = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colEditCodeGroup = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cboFlexChainageGroup = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colEditChainageList = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cboFlexLabelStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colEditLabelStyle = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtLogicalSetting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdExit = New System.Windows.Forms.Button()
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
        'lblCboCodeGroup
        Me.lblCboCodeGroup.AutoSize = True
        Me.lblCboCodeGroup.Location = New System.Drawing.Point(12, 176)
        Me.lblCboCodeGroup.Name = "lblCboCodeGroup"
        Me.lblCboCodeGroup.TabIndex = 11
        Me.lblCboCodeGroup.Text = "Code group"
        'cboCodeGroup
        Me.cboCodeGroup.Location = New System.Drawing.Point(172, 173)
        Me.cboCodeGroup.Name = "cboCodeGroup"
        Me.cboCodeGroup.Size = New System.Drawing.Size(300, 21)
        Me.cboCodeGroup.TabIndex = 12
        Me.cboCodeGroup.FormattingEnabled = True
        'cmdcodegroupedit
        Me.cmdcodegroupedit.Location = New System.Drawing.Point(12, 200)
        Me.cmdcodegroupedit.Name = "cmdcodegroupedit"
        Me.cmdcodegroupedit.Size = New System.Drawing.Size(110, 23)
        Me.cmdcodegroupedit.TabIndex = 13
        Me.cmdcodegroupedit.Text = "Edit code groups"
        Me.cmdcodegroupedit.UseVisualStyleBackColor = True
        'lblCboStyle
        Me.lblCboStyle.AutoSize = True
        Me.lblCboStyle.Location = New System.Drawing.Point(12, 232)
        Me.lblCboStyle.Name = "lblCboStyle"
        Me.lblCboStyle.TabIndex = 14
        Me.lblCboStyle.Text = "Label style"
        'cboStyle
        Me.cboStyle.Location = New System.Drawing.Point(172, 229)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboStyle.TabIndex = 15
        Me.cboStyle.FormattingEnabled = True
        'cmdEditCboStyle
        Me.cmdEditCboStyle.Location = New System.Drawing.Point(12, 256)
        Me.cmdEditCboStyle.Name = "cmdEditCboStyle"
        Me.cmdEditCboStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdEditCboStyle.TabIndex = 16
        Me.cmdEditCboStyle.Text = "Edit label styles"
        Me.cmdEditCboStyle.UseVisualStyleBackColor = True
        'cmdRoadON
        Me.cmdRoadON.Location = New System.Drawing.Point(12, 285)
        Me.cmdRoadON.Name = "cmdRoadON"
        Me.cmdRoadON.Size = New System.Drawing.Size(110, 23)
        Me.cmdRoadON.TabIndex = 17
        Me.cmdRoadON.Text = "Roads on"
        Me.cmdRoadON.UseVisualStyleBackColor = True
        'cmdRoadOFF
        Me.cmdRoadOFF.Location = New System.Drawing.Point(12, 314)
        Me.cmdRoadOFF.Name = "cmdRoadOFF"
        Me.cmdRoadOFF.Size = New System.Drawing.Size(110, 23)
        Me.cmdRoadOFF.TabIndex = 18
        Me.cmdRoadOFF.Text = "Roads off"
        Me.cmdRoadOFF.UseVisualStyleBackColor = True
        'cmdSortData
        Me.cmdSortData.Location = New System.Drawing.Point(12, 343)
        Me.cmdSortData.Name = "cmdSortData"
        Me.cmdSortData.Size = New System.Drawing.Size(110, 23)
        Me.cmdSortData.TabIndex = 19
        Me.cmdSortData.Text = "Sort"
        Me.cmdSortData.UseVisualStyleBackColor = True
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
        'DataGridView1
        Me.DataGridView1.Location = New System.Drawing.Point(496, 184)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(460, 180)
        Me.DataGridView1.TabIndex = 28
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkSelect, Me.txtSDesignString, Me.txtsType, Me.cboFlexCodeGroup, Me.colEditCodeGroup, Me.cboFlexChainageGroup, Me.colEditChainageList, Me.cboFlexLabelStyle, Me.colEditLabelStyle, Me.txtLogicalSetting})
        'chkSelect
        Me.chkSelect.HeaderText = "On"
        Me.chkSelect.Name = "chkSelect"
        'txtSDesignString
        Me.txtSDesignString.HeaderText = "Road"
        Me.txtSDesignString.Name = "txtSDesignString"
        'txtsType
        Me.txtsType.HeaderText = "Type"
        Me.txtsType.Name = "txtsType"
        'cboFlexCodeGroup
        Me.cboFlexCodeGroup.HeaderText = "Code group"
        Me.cboFlexCodeGroup.Name = "cboFlexCodeGroup"
        'colEditCodeGroup
        Me.colEditCodeGroup.HeaderText = "Edit"
        Me.colEditCodeGroup.Name = "colEditCodeGroup"
        'cboFlexChainageGroup
        Me.cboFlexChainageGroup.HeaderText = "Chainage list"
        Me.cboFlexChainageGroup.Name = "cboFlexChainageGroup"
        'colEditChainageList
        Me.colEditChainageList.HeaderText = "Edit"
        Me.colEditChainageList.Name = "colEditChainageList"
        'cboFlexLabelStyle
        Me.cboFlexLabelStyle.HeaderText = "Label style"
        Me.cboFlexLabelStyle.Name = "cboFlexLabelStyle"
        'colEditLabelStyle
        Me.colEditLabelStyle.HeaderText = "Edit"
        Me.colEditLabelStyle.Name = "colEditLabelStyle"
        'txtLogicalSetting
        Me.txtLogicalSetting.HeaderText = "Check"
        Me.txtLogicalSetting.Name = "txtLogicalSetting"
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
        'frmObjectRoadPlotCSD
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 439)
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
        Me.Controls.Add(Me.cmdSortData)
        Me.Controls.Add(Me.cmdRoadOFF)
        Me.Controls.Add(Me.cmdRoadON)
        Me.Controls.Add(Me.cmdEditCboStyle)
        Me.Controls.Add(Me.cboStyle)
        Me.Controls.Add(Me.lblCboStyle)
        Me.Controls.Add(Me.cmdcodegroupedit)
        Me.Controls.Add(Me.cboCodeGroup)
        Me.Controls.Add(Me.lblCboCodeGroup)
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
        Me.Name = "frmObjectRoadPlotCSD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Road Labels"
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
    Friend WithEvents lblCboCodeGroup As System.Windows.Forms.Label
    Friend WithEvents cboCodeGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cmdcodegroupedit As System.Windows.Forms.Button
    Friend WithEvents lblCboStyle As System.Windows.Forms.Label
    Friend WithEvents cboStyle As System.Windows.Forms.ComboBox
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
    Friend WithEvents txtSDesignString As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtsType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboFlexCodeGroup As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colEditCodeGroup As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents cboFlexChainageGroup As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colEditChainageList As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents cboFlexLabelStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colEditLabelStyle As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents txtLogicalSetting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfMainForm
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.flexProfilePlotting = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdEnvelope = New System.Windows.Forms.Button()
        Me.cmdTitles = New System.Windows.Forms.Button()
        Me.cmdBlankBand = New System.Windows.Forms.Button()
        Me.cmdComment = New System.Windows.Forms.Button()
        Me.cmdChainages = New System.Windows.Forms.Button()
        Me.cmdVC = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdPlotToLayout = New System.Windows.Forms.Button()
        Me.cboUpdateMethod = New System.Windows.Forms.ComboBox()
        Me.lblLayerPrefix = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdLoadStyle = New System.Windows.Forms.Button()
        Me.cmdSaveAs = New System.Windows.Forms.Button()
        Me.cmdLayerPrefix = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdDeleteLine = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUP = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flexProfilePlotting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.flexProfilePlotting)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(550, 305)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'flexProfilePlotting
        '
        Me.flexProfilePlotting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexProfilePlotting.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.flexProfilePlotting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexProfilePlotting.Location = New System.Drawing.Point(3, 16)
        Me.flexProfilePlotting.Name = "flexProfilePlotting"
        Me.flexProfilePlotting.Size = New System.Drawing.Size(544, 286)
        Me.flexProfilePlotting.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Item"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdEnvelope)
        Me.GroupBox2.Controls.Add(Me.cmdTitles)
        Me.GroupBox2.Controls.Add(Me.cmdBlankBand)
        Me.GroupBox2.Controls.Add(Me.cmdComment)
        Me.GroupBox2.Controls.Add(Me.cmdChainages)
        Me.GroupBox2.Controls.Add(Me.cmdVC)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 371)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(537, 100)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Plotting Selection"
        '
        'cmdEnvelope
        '
        Me.cmdEnvelope.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEnvelope.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnvelope.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnvelope.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnvelope.Location = New System.Drawing.Point(138, 19)
        Me.cmdEnvelope.Name = "cmdEnvelope"
        Me.cmdEnvelope.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnvelope.Size = New System.Drawing.Size(128, 27)
        Me.cmdEnvelope.TabIndex = 7
        Me.cmdEnvelope.Text = "Drive Clearances"
        Me.cmdEnvelope.UseVisualStyleBackColor = False
        '
        'cmdTitles
        '
        Me.cmdTitles.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTitles.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTitles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTitles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTitles.Location = New System.Drawing.Point(400, 19)
        Me.cmdTitles.Name = "cmdTitles"
        Me.cmdTitles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTitles.Size = New System.Drawing.Size(128, 27)
        Me.cmdTitles.TabIndex = 6
        Me.cmdTitles.Text = "Title Information"
        Me.cmdTitles.UseVisualStyleBackColor = False
        '
        'cmdBlankBand
        '
        Me.cmdBlankBand.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBlankBand.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBlankBand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBlankBand.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBlankBand.Location = New System.Drawing.Point(138, 46)
        Me.cmdBlankBand.Name = "cmdBlankBand"
        Me.cmdBlankBand.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBlankBand.Size = New System.Drawing.Size(128, 27)
        Me.cmdBlankBand.TabIndex = 5
        Me.cmdBlankBand.Text = "Blank Band"
        Me.cmdBlankBand.UseVisualStyleBackColor = False
        '
        'cmdComment
        '
        Me.cmdComment.BackColor = System.Drawing.SystemColors.Control
        Me.cmdComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdComment.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdComment.Location = New System.Drawing.Point(400, 46)
        Me.cmdComment.Name = "cmdComment"
        Me.cmdComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdComment.Size = New System.Drawing.Size(128, 27)
        Me.cmdComment.TabIndex = 4
        Me.cmdComment.Text = "Comment"
        Me.cmdComment.UseVisualStyleBackColor = False
        '
        'cmdChainages
        '
        Me.cmdChainages.BackColor = System.Drawing.SystemColors.Control
        Me.cmdChainages.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdChainages.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChainages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdChainages.Location = New System.Drawing.Point(10, 46)
        Me.cmdChainages.Name = "cmdChainages"
        Me.cmdChainages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChainages.Size = New System.Drawing.Size(128, 27)
        Me.cmdChainages.TabIndex = 3
        Me.cmdChainages.Text = "Chainages"
        Me.cmdChainages.UseVisualStyleBackColor = False
        '
        'cmdVC
        '
        Me.cmdVC.BackColor = System.Drawing.SystemColors.Control
        Me.cmdVC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVC.Location = New System.Drawing.Point(10, 19)
        Me.cmdVC.Name = "cmdVC"
        Me.cmdVC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVC.Size = New System.Drawing.Size(128, 27)
        Me.cmdVC.TabIndex = 2
        Me.cmdVC.Text = "Profile"
        Me.cmdVC.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(466, 483)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(86, 37)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "Close"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdPlotToLayout
        '
        Me.cmdPlotToLayout.Location = New System.Drawing.Point(374, 483)
        Me.cmdPlotToLayout.Name = "cmdPlotToLayout"
        Me.cmdPlotToLayout.Size = New System.Drawing.Size(86, 37)
        Me.cmdPlotToLayout.TabIndex = 9
        Me.cmdPlotToLayout.Text = "Plot to Layout"
        Me.cmdPlotToLayout.UseVisualStyleBackColor = True
        '
        'cboUpdateMethod
        '
        Me.cboUpdateMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpdateMethod.FormattingEnabled = True
        Me.cboUpdateMethod.Items.AddRange(New Object() {"Manual Update", "Dynamic Update", "Update After Edit"})
        Me.cboUpdateMethod.Location = New System.Drawing.Point(15, 499)
        Me.cboUpdateMethod.Name = "cboUpdateMethod"
        Me.cboUpdateMethod.Size = New System.Drawing.Size(138, 21)
        Me.cboUpdateMethod.TabIndex = 11
        '
        'lblLayerPrefix
        '
        Me.lblLayerPrefix.AutoSize = True
        Me.lblLayerPrefix.Location = New System.Drawing.Point(510, 338)
        Me.lblLayerPrefix.Name = "lblLayerPrefix"
        Me.lblLayerPrefix.Size = New System.Drawing.Size(39, 13)
        Me.lblLayerPrefix.TabIndex = 12
        Me.lblLayerPrefix.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 477)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Display Update Status"
        '
        'cmdLoadStyle
        '
        Me.cmdLoadStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLoadStyle.BackgroundImage = My.Resources.Resources.Load_a_Style
        Me.cmdLoadStyle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdLoadStyle.Location = New System.Drawing.Point(252, 324)
        Me.cmdLoadStyle.Name = "cmdLoadStyle"
        Me.cmdLoadStyle.Size = New System.Drawing.Size(40, 40)
        Me.cmdLoadStyle.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.cmdLoadStyle, "Load Plotting Style")
        Me.cmdLoadStyle.UseVisualStyleBackColor = True
        '
        'cmdSaveAs
        '
        Me.cmdSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveAs.BackgroundImage = My.Resources.Resources.Save_a_Style
        Me.cmdSaveAs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSaveAs.Location = New System.Drawing.Point(298, 324)
        Me.cmdSaveAs.Name = "cmdSaveAs"
        Me.cmdSaveAs.Size = New System.Drawing.Size(40, 40)
        Me.cmdSaveAs.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.cmdSaveAs, "Save Plotting Style")
        Me.cmdSaveAs.UseVisualStyleBackColor = True
        '
        'cmdLayerPrefix
        '
        Me.cmdLayerPrefix.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLayerPrefix.BackgroundImage = My.Resources.Resources.g_Filter
        Me.cmdLayerPrefix.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdLayerPrefix.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLayerPrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLayerPrefix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLayerPrefix.Location = New System.Drawing.Point(415, 331)
        Me.cmdLayerPrefix.Name = "cmdLayerPrefix"
        Me.cmdLayerPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLayerPrefix.Size = New System.Drawing.Size(89, 27)
        Me.cmdLayerPrefix.TabIndex = 8
        Me.cmdLayerPrefix.Text = "Layer Filter"
        Me.cmdLayerPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLayerPrefix.UseVisualStyleBackColor = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackgroundImage = My.Resources.Resources.Update_Small1
        Me.cmdUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdUpdate.Location = New System.Drawing.Point(167, 495)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(149, 25)
        Me.cmdUpdate.TabIndex = 10
        Me.cmdUpdate.Text = "Update Display"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        Me.cmdUpdate.Visible = False
        '
        'cmdDeleteLine
        '
        Me.cmdDeleteLine.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeleteLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteLine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeleteLine.Image = My.Resources.Resources.DeleteEntry2
        Me.cmdDeleteLine.Location = New System.Drawing.Point(159, 323)
        Me.cmdDeleteLine.Name = "cmdDeleteLine"
        Me.cmdDeleteLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteLine.Size = New System.Drawing.Size(42, 42)
        Me.cmdDeleteLine.TabIndex = 7
        Me.cmdDeleteLine.UseVisualStyleBackColor = False
        '
        'cmdEdit
        '
        Me.cmdEdit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEdit.Image = My.Resources.Resources.g_EditEntry
        Me.cmdEdit.Location = New System.Drawing.Point(111, 323)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(42, 42)
        Me.cmdEdit.TabIndex = 6
        Me.cmdEdit.UseVisualStyleBackColor = False
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown.Image = My.Resources.Resources.MoveDown32x32
        Me.cmdDown.Location = New System.Drawing.Point(63, 323)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDown.Size = New System.Drawing.Size(42, 42)
        Me.cmdDown.TabIndex = 5
        Me.cmdDown.UseVisualStyleBackColor = False
        '
        'cmdUP
        '
        Me.cmdUP.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUP.Image = My.Resources.Resources.MoveUp32x32
        Me.cmdUP.Location = New System.Drawing.Point(15, 323)
        Me.cmdUP.Name = "cmdUP"
        Me.cmdUP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUP.Size = New System.Drawing.Size(42, 42)
        Me.cmdUP.TabIndex = 4
        Me.cmdUP.UseVisualStyleBackColor = False
        '
        'frmProfMainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(574, 526)
        Me.Controls.Add(Me.cmdLoadStyle)
        Me.Controls.Add(Me.cmdSaveAs)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblLayerPrefix)
        Me.Controls.Add(Me.cmdLayerPrefix)
        Me.Controls.Add(Me.cboUpdateMethod)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdPlotToLayout)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdDeleteLine)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUP)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmProfMainForm"
        Me.Text = "Driveway Profile Plotting"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.flexProfilePlotting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents flexProfilePlotting As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdDeleteLine As System.Windows.Forms.Button
    Public WithEvents cmdEdit As System.Windows.Forms.Button
    Public WithEvents cmdDown As System.Windows.Forms.Button
    Public WithEvents cmdUP As System.Windows.Forms.Button
    Public WithEvents cmdVC As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdChainages As System.Windows.Forms.Button
    Public WithEvents cmdBlankBand As System.Windows.Forms.Button
    Public WithEvents cmdComment As System.Windows.Forms.Button
    Friend WithEvents cmdPlotToLayout As System.Windows.Forms.Button
    Public WithEvents cmdTitles As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cboUpdateMethod As System.Windows.Forms.ComboBox
    Public WithEvents cmdEnvelope As System.Windows.Forms.Button
    Public WithEvents cmdLayerPrefix As System.Windows.Forms.Button
    Friend WithEvents lblLayerPrefix As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdLoadStyle As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdSaveAs As System.Windows.Forms.Button
End Class

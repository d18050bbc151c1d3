Partial Class frmXsectPlotMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmXsectPlotMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboStartChain = New System.Windows.Forms.ComboBox()
        Me.chkploteverything = New System.Windows.Forms.CheckBox()
        Me.cboChainage = New System.Windows.Forms.ComboBox()
        Me.cboPage = New System.Windows.Forms.ComboBox()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdLoadStyle = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdSaveAs = New System.Windows.Forms.Button()
        Me.cmdUP = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdVcZoomAll = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLayerPrefix = New System.Windows.Forms.Label()
        Me.cboUpdateMethod = New System.Windows.Forms.ComboBox()
        Me.cmdPlotToLayout = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdLocalUpdate = New System.Windows.Forms.Button()
        Me.cmdGlobalUpdate = New System.Windows.Forms.Button()
        Me.chainageLists = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.cboStartChNoRange = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboEndChain = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmdAddBand = New System.Windows.Forms.Button()
        Me.cboAdvanced = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboStandard = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboAnnotation = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelloToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboselection = New System.Windows.Forms.ComboBox()
        Me.cmdLayerPrefix = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkApplyStartEnd = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdProfileSheets = New System.Windows.Forms.Button()
        Me.cbochainagelist = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboStartChain
        '
        Me.cboStartChain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartChain.FormattingEnabled = True
        Me.cboStartChain.Location = New System.Drawing.Point(90, 42)
        Me.cboStartChain.Name = "cboStartChain"
        Me.cboStartChain.Size = New System.Drawing.Size(96, 21)
        Me.cboStartChain.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.cboStartChain, "Pick a Start position - the End will be adjusted to maintain the current range")
        '
        'chkploteverything
        '
        Me.chkploteverything.AutoSize = True
        Me.chkploteverything.Checked = True
        Me.chkploteverything.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkploteverything.Location = New System.Drawing.Point(170, 18)
        Me.chkploteverything.Name = "chkploteverything"
        Me.chkploteverything.Size = New System.Drawing.Size(94, 17)
        Me.chkploteverything.TabIndex = 37
        Me.chkploteverything.Text = "Plot All Sheets"
        Me.ToolTip1.SetToolTip(Me.chkploteverything, "Tick on to plot all sheets.  If unticked only the selected Sheet will be plotted")
        Me.chkploteverything.UseVisualStyleBackColor = True
        '
        'cboChainage
        '
        Me.cboChainage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainage.FormattingEnabled = True
        Me.cboChainage.Location = New System.Drawing.Point(105, 43)
        Me.cboChainage.Name = "cboChainage"
        Me.cboChainage.Size = New System.Drawing.Size(121, 21)
        Me.cboChainage.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.cboChainage, "Zoom to selected position to view section")
        '
        'cboPage
        '
        Me.cboPage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPage.FormattingEnabled = True
        Me.cboPage.Location = New System.Drawing.Point(105, 16)
        Me.cboPage.Name = "cboPage"
        Me.cboPage.Size = New System.Drawing.Size(50, 21)
        Me.cboPage.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.cboPage, "Pick a Sheet to zoom to or to plot")
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackgroundImage = My.Resources.Resources.Update_Small1
        Me.cmdUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdUpdate.Location = New System.Drawing.Point(150, 32)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(109, 22)
        Me.cmdUpdate.TabIndex = 25
        Me.cmdUpdate.Text = "Update Display"
        Me.cmdUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cmdUpdate, "Refresh output with changed settings")
        Me.cmdUpdate.UseVisualStyleBackColor = True
        Me.cmdUpdate.Visible = False
        '
        'cmdLoadStyle
        '
        Me.cmdLoadStyle.BackgroundImage = My.Resources.Resources.Load_a_Style
        Me.cmdLoadStyle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdLoadStyle.Location = New System.Drawing.Point(203, 11)
        Me.cmdLoadStyle.Name = "cmdLoadStyle"
        Me.cmdLoadStyle.Size = New System.Drawing.Size(40, 40)
        Me.cmdLoadStyle.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.cmdLoadStyle, "Load Plotting Style")
        Me.cmdLoadStyle.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = My.Resources.Resources.DeleteEntry2
        Me.cmdDelete.Location = New System.Drawing.Point(150, 10)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(42, 42)
        Me.cmdDelete.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Delete the selected entry, or remove settings control.")
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdSaveAs
        '
        Me.cmdSaveAs.BackgroundImage = My.Resources.Resources.Save_a_Style
        Me.cmdSaveAs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdSaveAs.Location = New System.Drawing.Point(247, 11)
        Me.cmdSaveAs.Name = "cmdSaveAs"
        Me.cmdSaveAs.Size = New System.Drawing.Size(40, 40)
        Me.cmdSaveAs.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.cmdSaveAs, "Save Plotting Style")
        Me.cmdSaveAs.UseVisualStyleBackColor = True
        '
        'cmdUP
        '
        Me.cmdUP.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUP.Image = My.Resources.Resources.MoveUp32x32
        Me.cmdUP.Location = New System.Drawing.Point(6, 10)
        Me.cmdUP.Name = "cmdUP"
        Me.cmdUP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUP.Size = New System.Drawing.Size(42, 42)
        Me.cmdUP.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.cmdUP, "Move entries up.  This affects plot order and band/row order.  Top band in list i" &
        "s shown at bottom.")
        Me.cmdUP.UseVisualStyleBackColor = False
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown.Image = My.Resources.Resources.MoveDown32x32
        Me.cmdDown.Location = New System.Drawing.Point(51, 10)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDown.Size = New System.Drawing.Size(42, 42)
        Me.cmdDown.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmdDown, "Move entries down.  This affects plot order and band/row order.  Bottom band in l" &
        "ist is shown at top.")
        Me.cmdDown.UseVisualStyleBackColor = False
        '
        'cmdVcZoomAll
        '
        Me.cmdVcZoomAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdVcZoomAll.BackgroundImage = CType(resources.GetObject("cmdVcZoomAll.BackgroundImage"), System.Drawing.Image)
        Me.cmdVcZoomAll.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdVcZoomAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVcZoomAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVcZoomAll.Location = New System.Drawing.Point(878, 384)
        Me.cmdVcZoomAll.Name = "cmdVcZoomAll"
        Me.cmdVcZoomAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVcZoomAll.Size = New System.Drawing.Size(33, 25)
        Me.cmdVcZoomAll.TabIndex = 36
        Me.cmdVcZoomAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdVcZoomAll, "Zoom Extents")
        Me.cmdVcZoomAll.UseVisualStyleBackColor = False
        '
        'cmdEdit
        '
        Me.cmdEdit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEdit.Image = My.Resources.Resources.g_EditEntry
        Me.cmdEdit.Location = New System.Drawing.Point(105, 10)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(42, 42)
        Me.cmdEdit.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.cmdEdit, "Edit the selected entry")
        Me.cmdEdit.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Display Update Status"
        '
        'lblLayerPrefix
        '
        Me.lblLayerPrefix.AutoSize = True
        Me.lblLayerPrefix.Location = New System.Drawing.Point(824, 391)
        Me.lblLayerPrefix.Name = "lblLayerPrefix"
        Me.lblLayerPrefix.Size = New System.Drawing.Size(39, 13)
        Me.lblLayerPrefix.TabIndex = 27
        Me.lblLayerPrefix.Text = "Label1"
        '
        'cboUpdateMethod
        '
        Me.cboUpdateMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpdateMethod.FormattingEnabled = True
        Me.cboUpdateMethod.Items.AddRange(New Object() {"Manual Update", "Dynamic Update", "Update After Edit"})
        Me.cboUpdateMethod.Location = New System.Drawing.Point(6, 32)
        Me.cboUpdateMethod.Name = "cboUpdateMethod"
        Me.cboUpdateMethod.Size = New System.Drawing.Size(138, 21)
        Me.cboUpdateMethod.TabIndex = 26
        '
        'cmdPlotToLayout
        '
        Me.cmdPlotToLayout.Location = New System.Drawing.Point(447, 23)
        Me.cmdPlotToLayout.Name = "cmdPlotToLayout"
        Me.cmdPlotToLayout.Size = New System.Drawing.Size(98, 30)
        Me.cmdPlotToLayout.TabIndex = 24
        Me.cmdPlotToLayout.Text = "Plot to Layout"
        Me.cmdPlotToLayout.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(555, 23)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(68, 30)
        Me.cmdOK.TabIndex = 22
        Me.cmdOK.Text = "Close"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TreeView1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 68)
        Me.GroupBox1.MaximumSize = New System.Drawing.Size(3000, 2000)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(628, 202)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(3, 16)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(622, 183)
        Me.TreeView1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.cmdLocalUpdate)
        Me.GroupBox3.Controls.Add(Me.cmdGlobalUpdate)
        Me.GroupBox3.Controls.Add(Me.cmdLoadStyle)
        Me.GroupBox3.Controls.Add(Me.cmdDelete)
        Me.GroupBox3.Controls.Add(Me.cmdSaveAs)
        Me.GroupBox3.Controls.Add(Me.cmdUP)
        Me.GroupBox3.Controls.Add(Me.cmdDown)
        Me.GroupBox3.Controls.Add(Me.cmdEdit)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 266)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(628, 56)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'cmdLocalUpdate
        '
        Me.cmdLocalUpdate.Location = New System.Drawing.Point(380, 19)
        Me.cmdLocalUpdate.Name = "cmdLocalUpdate"
        Me.cmdLocalUpdate.Size = New System.Drawing.Size(92, 25)
        Me.cmdLocalUpdate.TabIndex = 32
        Me.cmdLocalUpdate.Text = "Local Update"
        Me.cmdLocalUpdate.UseVisualStyleBackColor = True
        '
        'cmdGlobalUpdate
        '
        Me.cmdGlobalUpdate.Location = New System.Drawing.Point(294, 19)
        Me.cmdGlobalUpdate.Name = "cmdGlobalUpdate"
        Me.cmdGlobalUpdate.Size = New System.Drawing.Size(86, 25)
        Me.cmdGlobalUpdate.TabIndex = 31
        Me.cmdGlobalUpdate.Text = "Global Update"
        Me.cmdGlobalUpdate.UseVisualStyleBackColor = True
        '
        'chainageLists
        '
        Me.chainageLists.BackgroundImage = CType(resources.GetObject("chainageLists.BackgroundImage"), System.Drawing.Image)
        Me.chainageLists.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chainageLists.Location = New System.Drawing.Point(382, 19)
        Me.chainageLists.Name = "chainageLists"
        Me.chainageLists.Size = New System.Drawing.Size(25, 25)
        Me.chainageLists.TabIndex = 36
        Me.chainageLists.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.cmdUpdate)
        Me.GroupBox4.Controls.Add(Me.cboUpdateMethod)
        Me.GroupBox4.Controls.Add(Me.cmdFile)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.cmdPlotToLayout)
        Me.GroupBox4.Controls.Add(Me.cmdOK)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 449)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(628, 64)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        '
        'cmdFile
        '
        Me.cmdFile.Location = New System.Drawing.Point(337, 23)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.Size = New System.Drawing.Size(98, 30)
        Me.cmdFile.TabIndex = 35
        Me.cmdFile.Text = "Plot to File"
        Me.cmdFile.UseVisualStyleBackColor = True
        '
        'cboStartChNoRange
        '
        Me.cboStartChNoRange.FormattingEnabled = True
        Me.cboStartChNoRange.Location = New System.Drawing.Point(90, 16)
        Me.cboStartChNoRange.Name = "cboStartChNoRange"
        Me.cboStartChNoRange.Size = New System.Drawing.Size(96, 21)
        Me.cboStartChNoRange.TabIndex = 43
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Keep Range"
        '
        'cboEndChain
        '
        Me.cboEndChain.FormattingEnabled = True
        Me.cboEndChain.Items.AddRange(New Object() {"0.001", "10", "20", "25", "30", "35", "40", "50", "60", "70", "80", "90", "100", "200", "400", "500", "1000", "2000", "4000", "5000", "1000000"})
        Me.cboEndChain.Location = New System.Drawing.Point(246, 16)
        Me.cboEndChain.Name = "cboEndChain"
        Me.cboEndChain.Size = New System.Drawing.Size(96, 21)
        Me.cboEndChain.TabIndex = 41
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(206, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "End"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Start"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Zoom to Chainage"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Sheet"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.cmdAddBand)
        Me.GroupBox6.Controls.Add(Me.cboAdvanced)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.cboStandard)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.cboAnnotation)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 322)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(628, 66)
        Me.GroupBox6.TabIndex = 27
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Add Items"
        '
        'cmdAddBand
        '
        Me.cmdAddBand.Image = My.Resources.Resources.Add
        Me.cmdAddBand.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddBand.Location = New System.Drawing.Point(9, 35)
        Me.cmdAddBand.Name = "cmdAddBand"
        Me.cmdAddBand.Size = New System.Drawing.Size(68, 21)
        Me.cmdAddBand.TabIndex = 36
        Me.cmdAddBand.Text = "Band"
        Me.cmdAddBand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddBand.UseVisualStyleBackColor = True
        '
        'cboAdvanced
        '
        Me.cboAdvanced.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAdvanced.FormattingEnabled = True
        Me.cboAdvanced.Location = New System.Drawing.Point(262, 35)
        Me.cboAdvanced.Name = "cboAdvanced"
        Me.cboAdvanced.Size = New System.Drawing.Size(176, 21)
        Me.cboAdvanced.Sorted = True
        Me.cboAdvanced.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(259, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Other Bands"
        '
        'cboStandard
        '
        Me.cboStandard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStandard.FormattingEnabled = True
        Me.cboStandard.Location = New System.Drawing.Point(83, 35)
        Me.cboStandard.Name = "cboStandard"
        Me.cboStandard.Size = New System.Drawing.Size(173, 21)
        Me.cboStandard.Sorted = True
        Me.cboStandard.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(80, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Pre-Set Bands"
        '
        'cboAnnotation
        '
        Me.cboAnnotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAnnotation.FormattingEnabled = True
        Me.cboAnnotation.Location = New System.Drawing.Point(444, 35)
        Me.cboAnnotation.Name = "cboAnnotation"
        Me.cboAnnotation.Size = New System.Drawing.Size(176, 21)
        Me.cboAnnotation.Sorted = True
        Me.cboAnnotation.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(444, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Annotation/Objects"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelloToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(101, 26)
        '
        'HelloToolStripMenuItem
        '
        Me.HelloToolStripMenuItem.Name = "HelloToolStripMenuItem"
        Me.HelloToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.HelloToolStripMenuItem.Text = "hello"
        '
        'cboselection
        '
        Me.cboselection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboselection.FormattingEnabled = True
        Me.cboselection.Location = New System.Drawing.Point(16, 41)
        Me.cboselection.Name = "cboselection"
        Me.cboselection.Size = New System.Drawing.Size(176, 21)
        Me.cboselection.Sorted = True
        Me.cboselection.TabIndex = 1
        '
        'cmdLayerPrefix
        '
        Me.cmdLayerPrefix.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLayerPrefix.BackgroundImage = My.Resources.Resources.g_Filter
        Me.cmdLayerPrefix.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdLayerPrefix.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLayerPrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLayerPrefix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLayerPrefix.Location = New System.Drawing.Point(729, 384)
        Me.cmdLayerPrefix.Name = "cmdLayerPrefix"
        Me.cmdLayerPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLayerPrefix.Size = New System.Drawing.Size(89, 27)
        Me.cmdLayerPrefix.TabIndex = 23
        Me.cmdLayerPrefix.Text = "Layer Filter"
        Me.cmdLayerPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLayerPrefix.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label2)
        Me.GroupBox7.Controls.Add(Me.cboPage)
        Me.GroupBox7.Controls.Add(Me.cboChainage)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.chkploteverything)
        Me.GroupBox7.Location = New System.Drawing.Point(365, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(269, 72)
        Me.GroupBox7.TabIndex = 38
        Me.GroupBox7.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkApplyStartEnd)
        Me.GroupBox8.Controls.Add(Me.Label4)
        Me.GroupBox8.Controls.Add(Me.cboStartChain)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.cboStartChNoRange)
        Me.GroupBox8.Controls.Add(Me.cboEndChain)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(353, 72)
        Me.GroupBox8.TabIndex = 39
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Plot Range"
        '
        'chkApplyStartEnd
        '
        Me.chkApplyStartEnd.AutoSize = True
        Me.chkApplyStartEnd.Location = New System.Drawing.Point(209, 44)
        Me.chkApplyStartEnd.Name = "chkApplyStartEnd"
        Me.chkApplyStartEnd.Size = New System.Drawing.Size(115, 17)
        Me.chkApplyStartEnd.TabIndex = 44
        Me.chkApplyStartEnd.Text = "Plot with Start/End"
        Me.chkApplyStartEnd.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cmdProfileSheets)
        Me.GroupBox2.Controls.Add(Me.cbochainagelist)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.chainageLists)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 388)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(628, 61)
        Me.GroupBox2.TabIndex = 40
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Chainage List"
        '
        'cmdProfileSheets
        '
        Me.cmdProfileSheets.Location = New System.Drawing.Point(454, 19)
        Me.cmdProfileSheets.Name = "cmdProfileSheets"
        Me.cmdProfileSheets.Size = New System.Drawing.Size(142, 25)
        Me.cmdProfileSheets.TabIndex = 39
        Me.cmdProfileSheets.Text = "Profile Sheets"
        Me.cmdProfileSheets.UseVisualStyleBackColor = True
        Me.cmdProfileSheets.Visible = False
        '
        'cbochainagelist
        '
        Me.cbochainagelist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbochainagelist.FormattingEnabled = True
        Me.cbochainagelist.Location = New System.Drawing.Point(105, 21)
        Me.cbochainagelist.Name = "cbochainagelist"
        Me.cbochainagelist.Size = New System.Drawing.Size(275, 21)
        Me.cbochainagelist.TabIndex = 38
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Section List"
        '
        'frmXsectPlotMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(641, 519)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmdVcZoomAll)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblLayerPrefix)
        Me.Controls.Add(Me.cmdLayerPrefix)
        Me.MaximumSize = New System.Drawing.Size(657, 2000)
        Me.MinimumSize = New System.Drawing.Size(657, 350)
        Me.Name = "frmXsectMainForm"
        Me.Text = "Cross Section Plotting"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Class frmObjectGrid
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.txtdGridBorderRight = New System.Windows.Forms.TextBox()
        Me.txtdGridBorderLeft = New System.Windows.Forms.TextBox()
        Me.txtdGridBorderBelowLowest = New System.Windows.Forms.TextBox()
        Me.txtdGridBorderAboveHighest = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.txtdGridPadRight = New System.Windows.Forms.TextBox()
        Me.txtdGridPadLeft = New System.Windows.Forms.TextBox()
        Me.txtdGridPadBelowLowest = New System.Windows.Forms.TextBox()
        Me.txtDGridPadAboveHighest = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.chkVOmitGridInPaddedRegion = New System.Windows.Forms.CheckBox()
        Me.optVClipToHighest = New System.Windows.Forms.RadioButton()
        Me.optVClipToExisting = New System.Windows.Forms.RadioButton()
        Me.optVNoClipping = New System.Windows.Forms.RadioButton()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.chkHOmitGridInPaddedRegion = New System.Windows.Forms.CheckBox()
        Me.optHClipToHighest = New System.Windows.Forms.RadioButton()
        Me.optHClipToExisting = New System.Windows.Forms.RadioButton()
        Me.optHNoClipping = New System.Windows.Forms.RadioButton()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.cbohighrounding = New System.Windows.Forms.ComboBox()
        Me.cbolowrounding = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.cboLevelMinorJustRight = New System.Windows.Forms.ComboBox()
        Me.txtdtextyoffsetVSBottom = New System.Windows.Forms.TextBox()
        Me.txtdtextxoffsetVSBottom = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboLevelMinorJust = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboTextRotateVS = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtdtextyoffsetVS = New System.Windows.Forms.TextBox()
        Me.txtdtextxoffsetVS = New System.Windows.Forms.TextBox()
        Me.cboDecimalsVS = New System.Windows.Forms.ComboBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtdTickVS = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cboTickLayerVS = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtdIntervalVS = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.cboGridLineLayerVS = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.cboTextLayerVS = New System.Windows.Forms.ComboBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.cboTextStyleVS = New System.Windows.Forms.ComboBox()
        Me.txtdTextSizeVS = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboLevelMajorJustRight = New System.Windows.Forms.ComboBox()
        Me.txtdtextyoffsetVMBottom = New System.Windows.Forms.TextBox()
        Me.txtdtextxoffsetVMBottom = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboLevelMajorJust = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboTextRotateVM = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtdtextyoffsetVM = New System.Windows.Forms.TextBox()
        Me.txtdtextxoffsetVM = New System.Windows.Forms.TextBox()
        Me.cboDecimalsVM = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtdTickVM = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboTickLayerVM = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtdIntervalVM = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cboGridLineLayerVM = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cboTextLayerVM = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cboTextStyleVM = New System.Windows.Forms.ComboBox()
        Me.txtdTextSizeVM = New System.Windows.Forms.TextBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.cboEndRounding = New System.Windows.Forms.ComboBox()
        Me.cboStartRounding = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboHorizontalGridLocation = New System.Windows.Forms.ComboBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboChainMinorJustTop = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtdtextyoffsetHSRight = New System.Windows.Forms.TextBox()
        Me.cboChainMinorJust = New System.Windows.Forms.ComboBox()
        Me.txtdtextxoffsetHSRight = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboTextRotateHS = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtdtextyoffsetHS = New System.Windows.Forms.TextBox()
        Me.txtdtextxoffsetHS = New System.Windows.Forms.TextBox()
        Me.cboDecimalsHS = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtdTickHS = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cboTickLayerHS = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtdIntervalHS = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cboGridLineLayerHS = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.cboTextLayerHS = New System.Windows.Forms.ComboBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cboTextStyleHS = New System.Windows.Forms.ComboBox()
        Me.txtdTextSizeHS = New System.Windows.Forms.TextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboChainMajorJustTop = New System.Windows.Forms.ComboBox()
        Me.txtdtextyoffsetHMRight = New System.Windows.Forms.TextBox()
        Me.txtdtextxoffsetHMRight = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboChainMajorJust = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTextRotateHM = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtdtextyoffsetHM = New System.Windows.Forms.TextBox()
        Me.txtdtextxoffsetHM = New System.Windows.Forms.TextBox()
        Me.cboDecimalsHM = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtdTickHM = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cboTickLayerHM = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtdIntervalHM = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cboGridLineLayerHM = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cboTextLayerHM = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cboTextStyleHM = New System.Windows.Forms.ComboBox()
        Me.txtdTextSizeHM = New System.Windows.Forms.TextBox()
        Me.cboOffsetTextLocation = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage7.Controls.Add(Me.GroupBox16)
        Me.TabPage7.Controls.Add(Me.GroupBox15)
        Me.TabPage7.Controls.Add(Me.GroupBox12)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(521, 649)
        Me.TabPage7.TabIndex = 7
        Me.TabPage7.Text = "Grid"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.txtdGridBorderRight)
        Me.GroupBox16.Controls.Add(Me.txtdGridBorderLeft)
        Me.GroupBox16.Controls.Add(Me.txtdGridBorderBelowLowest)
        Me.GroupBox16.Controls.Add(Me.txtdGridBorderAboveHighest)
        Me.GroupBox16.Controls.Add(Me.Label78)
        Me.GroupBox16.Controls.Add(Me.Label79)
        Me.GroupBox16.Controls.Add(Me.Label80)
        Me.GroupBox16.Controls.Add(Me.Label81)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 285)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(503, 122)
        Me.GroupBox16.TabIndex = 8
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Grid Border (Drawing Units)"
        '
        'txtdGridBorderRight
        '
        Me.txtdGridBorderRight.Location = New System.Drawing.Point(214, 90)
        Me.txtdGridBorderRight.Name = "txtdGridBorderRight"
        Me.txtdGridBorderRight.Size = New System.Drawing.Size(82, 20)
        Me.txtdGridBorderRight.TabIndex = 7
        '
        'txtdGridBorderLeft
        '
        Me.txtdGridBorderLeft.Location = New System.Drawing.Point(214, 67)
        Me.txtdGridBorderLeft.Name = "txtdGridBorderLeft"
        Me.txtdGridBorderLeft.Size = New System.Drawing.Size(82, 20)
        Me.txtdGridBorderLeft.TabIndex = 6
        '
        'txtdGridBorderBelowLowest
        '
        Me.txtdGridBorderBelowLowest.Location = New System.Drawing.Point(214, 44)
        Me.txtdGridBorderBelowLowest.Name = "txtdGridBorderBelowLowest"
        Me.txtdGridBorderBelowLowest.Size = New System.Drawing.Size(82, 20)
        Me.txtdGridBorderBelowLowest.TabIndex = 5
        '
        'txtdGridBorderAboveHighest
        '
        Me.txtdGridBorderAboveHighest.Location = New System.Drawing.Point(214, 21)
        Me.txtdGridBorderAboveHighest.Name = "txtdGridBorderAboveHighest"
        Me.txtdGridBorderAboveHighest.Size = New System.Drawing.Size(82, 20)
        Me.txtdGridBorderAboveHighest.TabIndex = 4
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(16, 94)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(48, 13)
        Me.Label78.TabIndex = 3
        Me.Label78.Text = "To Right"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(16, 71)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(41, 13)
        Me.Label79.TabIndex = 2
        Me.Label79.Text = "To Left"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(16, 48)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(120, 13)
        Me.Label80.TabIndex = 1
        Me.Label80.Text = "Below Lowest Elevation"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(16, 25)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(124, 13)
        Me.Label81.TabIndex = 0
        Me.Label81.Text = "Above Highest Elevation"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.txtdGridPadRight)
        Me.GroupBox15.Controls.Add(Me.txtdGridPadLeft)
        Me.GroupBox15.Controls.Add(Me.txtdGridPadBelowLowest)
        Me.GroupBox15.Controls.Add(Me.txtDGridPadAboveHighest)
        Me.GroupBox15.Controls.Add(Me.Label77)
        Me.GroupBox15.Controls.Add(Me.Label76)
        Me.GroupBox15.Controls.Add(Me.Label75)
        Me.GroupBox15.Controls.Add(Me.Label74)
        Me.GroupBox15.Location = New System.Drawing.Point(6, 157)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(503, 122)
        Me.GroupBox15.TabIndex = 1
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Grid Padding (World Units)"
        '
        'txtdGridPadRight
        '
        Me.txtdGridPadRight.Location = New System.Drawing.Point(214, 90)
        Me.txtdGridPadRight.Name = "txtdGridPadRight"
        Me.txtdGridPadRight.Size = New System.Drawing.Size(82, 20)
        Me.txtdGridPadRight.TabIndex = 7
        '
        'txtdGridPadLeft
        '
        Me.txtdGridPadLeft.Location = New System.Drawing.Point(214, 67)
        Me.txtdGridPadLeft.Name = "txtdGridPadLeft"
        Me.txtdGridPadLeft.Size = New System.Drawing.Size(82, 20)
        Me.txtdGridPadLeft.TabIndex = 6
        '
        'txtdGridPadBelowLowest
        '
        Me.txtdGridPadBelowLowest.Location = New System.Drawing.Point(214, 44)
        Me.txtdGridPadBelowLowest.Name = "txtdGridPadBelowLowest"
        Me.txtdGridPadBelowLowest.Size = New System.Drawing.Size(82, 20)
        Me.txtdGridPadBelowLowest.TabIndex = 5
        '
        'txtDGridPadAboveHighest
        '
        Me.txtDGridPadAboveHighest.Location = New System.Drawing.Point(214, 21)
        Me.txtDGridPadAboveHighest.Name = "txtDGridPadAboveHighest"
        Me.txtDGridPadAboveHighest.Size = New System.Drawing.Size(82, 20)
        Me.txtDGridPadAboveHighest.TabIndex = 4
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(16, 94)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(48, 13)
        Me.Label77.TabIndex = 3
        Me.Label77.Text = "To Right"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(16, 71)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(41, 13)
        Me.Label76.TabIndex = 2
        Me.Label76.Text = "To Left"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(16, 48)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(120, 13)
        Me.Label75.TabIndex = 1
        Me.Label75.Text = "Below Lowest Elevation"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(16, 25)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(124, 13)
        Me.Label74.TabIndex = 0
        Me.Label74.Text = "Above Highest Elevation"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.GroupBox13)
        Me.GroupBox12.Controls.Add(Me.GroupBox14)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(503, 151)
        Me.GroupBox12.TabIndex = 0
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Grid Clipping"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.chkVOmitGridInPaddedRegion)
        Me.GroupBox13.Controls.Add(Me.optVClipToHighest)
        Me.GroupBox13.Controls.Add(Me.optVClipToExisting)
        Me.GroupBox13.Controls.Add(Me.optVNoClipping)
        Me.GroupBox13.Location = New System.Drawing.Point(272, 19)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(190, 124)
        Me.GroupBox13.TabIndex = 5
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Vertical"
        '
        'chkVOmitGridInPaddedRegion
        '
        Me.chkVOmitGridInPaddedRegion.AutoSize = True
        Me.chkVOmitGridInPaddedRegion.Location = New System.Drawing.Point(15, 88)
        Me.chkVOmitGridInPaddedRegion.Name = "chkVOmitGridInPaddedRegion"
        Me.chkVOmitGridInPaddedRegion.Size = New System.Drawing.Size(154, 17)
        Me.chkVOmitGridInPaddedRegion.TabIndex = 1
        Me.chkVOmitGridInPaddedRegion.Text = "Omit grid in padded regions"
        Me.chkVOmitGridInPaddedRegion.UseVisualStyleBackColor = True
        '
        'optVClipToHighest
        '
        Me.optVClipToHighest.AutoSize = True
        Me.optVClipToHighest.Location = New System.Drawing.Point(15, 65)
        Me.optVClipToHighest.Name = "optVClipToHighest"
        Me.optVClipToHighest.Size = New System.Drawing.Size(93, 17)
        Me.optVClipToHighest.TabIndex = 4
        Me.optVClipToHighest.Text = "Clip to Highest"
        Me.optVClipToHighest.UseVisualStyleBackColor = True
        '
        'optVClipToExisting
        '
        Me.optVClipToExisting.AutoSize = True
        Me.optVClipToExisting.Location = New System.Drawing.Point(15, 42)
        Me.optVClipToExisting.Name = "optVClipToExisting"
        Me.optVClipToExisting.Size = New System.Drawing.Size(93, 17)
        Me.optVClipToExisting.TabIndex = 3
        Me.optVClipToExisting.Text = "Clip to Existing"
        Me.optVClipToExisting.UseVisualStyleBackColor = True
        '
        'optVNoClipping
        '
        Me.optVNoClipping.AutoSize = True
        Me.optVNoClipping.Checked = True
        Me.optVNoClipping.Location = New System.Drawing.Point(15, 19)
        Me.optVNoClipping.Name = "optVNoClipping"
        Me.optVNoClipping.Size = New System.Drawing.Size(79, 17)
        Me.optVNoClipping.TabIndex = 2
        Me.optVNoClipping.TabStop = True
        Me.optVNoClipping.Text = "No Clipping"
        Me.optVNoClipping.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.chkHOmitGridInPaddedRegion)
        Me.GroupBox14.Controls.Add(Me.optHClipToHighest)
        Me.GroupBox14.Controls.Add(Me.optHClipToExisting)
        Me.GroupBox14.Controls.Add(Me.optHNoClipping)
        Me.GroupBox14.Location = New System.Drawing.Point(61, 19)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(190, 124)
        Me.GroupBox14.TabIndex = 1
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Horizontal"
        '
        'chkHOmitGridInPaddedRegion
        '
        Me.chkHOmitGridInPaddedRegion.AutoSize = True
        Me.chkHOmitGridInPaddedRegion.Location = New System.Drawing.Point(15, 88)
        Me.chkHOmitGridInPaddedRegion.Name = "chkHOmitGridInPaddedRegion"
        Me.chkHOmitGridInPaddedRegion.Size = New System.Drawing.Size(154, 17)
        Me.chkHOmitGridInPaddedRegion.TabIndex = 1
        Me.chkHOmitGridInPaddedRegion.Text = "Omit grid in padded regions"
        Me.chkHOmitGridInPaddedRegion.UseVisualStyleBackColor = True
        '
        'optHClipToHighest
        '
        Me.optHClipToHighest.AutoSize = True
        Me.optHClipToHighest.Location = New System.Drawing.Point(15, 65)
        Me.optHClipToHighest.Name = "optHClipToHighest"
        Me.optHClipToHighest.Size = New System.Drawing.Size(93, 17)
        Me.optHClipToHighest.TabIndex = 4
        Me.optHClipToHighest.Text = "Clip to Highest"
        Me.optHClipToHighest.UseVisualStyleBackColor = True
        '
        'optHClipToExisting
        '
        Me.optHClipToExisting.AutoSize = True
        Me.optHClipToExisting.Location = New System.Drawing.Point(15, 42)
        Me.optHClipToExisting.Name = "optHClipToExisting"
        Me.optHClipToExisting.Size = New System.Drawing.Size(93, 17)
        Me.optHClipToExisting.TabIndex = 3
        Me.optHClipToExisting.Text = "Clip to Existing"
        Me.optHClipToExisting.UseVisualStyleBackColor = True
        '
        'optHNoClipping
        '
        Me.optHNoClipping.AutoSize = True
        Me.optHNoClipping.Checked = True
        Me.optHNoClipping.Location = New System.Drawing.Point(15, 19)
        Me.optHNoClipping.Name = "optHNoClipping"
        Me.optHNoClipping.Size = New System.Drawing.Size(79, 17)
        Me.optHNoClipping.TabIndex = 2
        Me.optHNoClipping.TabStop = True
        Me.optHNoClipping.Text = "No Clipping"
        Me.optHNoClipping.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.cbohighrounding)
        Me.TabPage4.Controls.Add(Me.cbolowrounding)
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.GroupBox11)
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(521, 649)
        Me.TabPage4.TabIndex = 6
        Me.TabPage4.Text = "Elevations"
        '
        'cbohighrounding
        '
        Me.cbohighrounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbohighrounding.FormattingEnabled = True
        Me.cbohighrounding.Location = New System.Drawing.Point(108, 613)
        Me.cbohighrounding.Name = "cbohighrounding"
        Me.cbohighrounding.Size = New System.Drawing.Size(138, 21)
        Me.cbohighrounding.TabIndex = 124
        '
        'cbolowrounding
        '
        Me.cbolowrounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbolowrounding.FormattingEnabled = True
        Me.cbolowrounding.Location = New System.Drawing.Point(108, 577)
        Me.cbolowrounding.Name = "cbolowrounding"
        Me.cbolowrounding.Size = New System.Drawing.Size(138, 21)
        Me.cbolowrounding.TabIndex = 123
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 617)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "High Rounding"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 581)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Low rounding"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.cboLevelMinorJustRight)
        Me.GroupBox11.Controls.Add(Me.Label15)
        Me.GroupBox11.Controls.Add(Me.Label16)
        Me.GroupBox11.Controls.Add(Me.txtdtextyoffsetVSBottom)
        Me.GroupBox11.Controls.Add(Me.cboLevelMinorJust)
        Me.GroupBox11.Controls.Add(Me.txtdtextxoffsetVSBottom)
        Me.GroupBox11.Controls.Add(Me.Label8)
        Me.GroupBox11.Controls.Add(Me.cboTextRotateVS)
        Me.GroupBox11.Controls.Add(Me.Label63)
        Me.GroupBox11.Controls.Add(Me.txtdtextyoffsetVS)
        Me.GroupBox11.Controls.Add(Me.txtdtextxoffsetVS)
        Me.GroupBox11.Controls.Add(Me.cboDecimalsVS)
        Me.GroupBox11.Controls.Add(Me.Label64)
        Me.GroupBox11.Controls.Add(Me.Label65)
        Me.GroupBox11.Controls.Add(Me.txtdTickVS)
        Me.GroupBox11.Controls.Add(Me.Label66)
        Me.GroupBox11.Controls.Add(Me.cboTickLayerVS)
        Me.GroupBox11.Controls.Add(Me.Label67)
        Me.GroupBox11.Controls.Add(Me.Label68)
        Me.GroupBox11.Controls.Add(Me.txtdIntervalVS)
        Me.GroupBox11.Controls.Add(Me.Label69)
        Me.GroupBox11.Controls.Add(Me.Label70)
        Me.GroupBox11.Controls.Add(Me.cboGridLineLayerVS)
        Me.GroupBox11.Controls.Add(Me.Label71)
        Me.GroupBox11.Controls.Add(Me.Label72)
        Me.GroupBox11.Controls.Add(Me.cboTextLayerVS)
        Me.GroupBox11.Controls.Add(Me.Label73)
        Me.GroupBox11.Controls.Add(Me.cboTextStyleVS)
        Me.GroupBox11.Controls.Add(Me.txtdTextSizeVS)
        Me.GroupBox11.Location = New System.Drawing.Point(17, 281)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(471, 278)
        Me.GroupBox11.TabIndex = 115
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Minor Grid Details"
        '
        'cboLevelMinorJustRight
        '
        Me.cboLevelMinorJustRight.BackColor = System.Drawing.SystemColors.Window
        Me.cboLevelMinorJustRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLevelMinorJustRight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLevelMinorJustRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLevelMinorJustRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLevelMinorJustRight.Location = New System.Drawing.Point(81, 241)
        Me.cboLevelMinorJustRight.Name = "cboLevelMinorJustRight"
        Me.cboLevelMinorJustRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLevelMinorJustRight.Size = New System.Drawing.Size(87, 21)
        Me.cboLevelMinorJustRight.TabIndex = 125
        '
        'txtdtextyoffsetVSBottom
        '
        Me.txtdtextyoffsetVSBottom.AcceptsReturn = True
        Me.txtdtextyoffsetVSBottom.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetVSBottom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetVSBottom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetVSBottom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetVSBottom.Location = New System.Drawing.Point(81, 214)
        Me.txtdtextyoffsetVSBottom.MaxLength = 0
        Me.txtdtextyoffsetVSBottom.Name = "txtdtextyoffsetVSBottom"
        Me.txtdtextyoffsetVSBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetVSBottom.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetVSBottom.TabIndex = 124
        '
        'txtdtextxoffsetVSBottom
        '
        Me.txtdtextxoffsetVSBottom.AcceptsReturn = True
        Me.txtdtextxoffsetVSBottom.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetVSBottom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetVSBottom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetVSBottom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetVSBottom.Location = New System.Drawing.Point(81, 185)
        Me.txtdtextxoffsetVSBottom.MaxLength = 0
        Me.txtdtextxoffsetVSBottom.Name = "txtdtextxoffsetVSBottom"
        Me.txtdtextxoffsetVSBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetVSBottom.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetVSBottom.TabIndex = 123
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(293, 165)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(32, 13)
        Me.Label15.TabIndex = 122
        Me.Label15.Text = "Right"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(108, 165)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(26, 13)
        Me.Label16.TabIndex = 121
        Me.Label16.Text = "Left"
        '
        'cboLevelMinorJust
        '
        Me.cboLevelMinorJust.BackColor = System.Drawing.SystemColors.Window
        Me.cboLevelMinorJust.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLevelMinorJust.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLevelMinorJust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLevelMinorJust.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLevelMinorJust.Location = New System.Drawing.Point(266, 241)
        Me.cboLevelMinorJust.Name = "cboLevelMinorJust"
        Me.cboLevelMinorJust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLevelMinorJust.Size = New System.Drawing.Size(87, 21)
        Me.cboLevelMinorJust.TabIndex = 115
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(6, 245)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 114
        Me.Label8.Text = "Justify"
        '
        'cboTextRotateVS
        '
        Me.cboTextRotateVS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextRotateVS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextRotateVS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextRotateVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextRotateVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextRotateVS.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cboTextRotateVS.Location = New System.Drawing.Point(373, 107)
        Me.cboTextRotateVS.Name = "cboTextRotateVS"
        Me.cboTextRotateVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextRotateVS.Size = New System.Drawing.Size(87, 21)
        Me.cboTextRotateVS.TabIndex = 111
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(305, 111)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(48, 13)
        Me.Label63.TabIndex = 110
        Me.Label63.Text = "Rotation"
        '
        'txtdtextyoffsetVS
        '
        Me.txtdtextyoffsetVS.AcceptsReturn = True
        Me.txtdtextyoffsetVS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetVS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetVS.Location = New System.Drawing.Point(266, 214)
        Me.txtdtextyoffsetVS.MaxLength = 0
        Me.txtdtextyoffsetVS.Name = "txtdtextyoffsetVS"
        Me.txtdtextyoffsetVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetVS.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetVS.TabIndex = 109
        '
        'txtdtextxoffsetVS
        '
        Me.txtdtextxoffsetVS.AcceptsReturn = True
        Me.txtdtextxoffsetVS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetVS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetVS.Location = New System.Drawing.Point(266, 185)
        Me.txtdtextxoffsetVS.MaxLength = 0
        Me.txtdtextxoffsetVS.Name = "txtdtextxoffsetVS"
        Me.txtdtextxoffsetVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetVS.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetVS.TabIndex = 108
        '
        'cboDecimalsVS
        '
        Me.cboDecimalsVS.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimalsVS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimalsVS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimalsVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalsVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimalsVS.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboDecimalsVS.Location = New System.Drawing.Point(266, 80)
        Me.cboDecimalsVS.Name = "cboDecimalsVS"
        Me.cboDecimalsVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimalsVS.Size = New System.Drawing.Size(87, 21)
        Me.cboDecimalsVS.TabIndex = 104
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label64.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(6, 189)
        Me.Label64.Name = "Label64"
        Me.Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label64.Size = New System.Drawing.Size(47, 13)
        Me.Label64.TabIndex = 102
        Me.Label64.Text = "X Offset"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(6, 218)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(47, 13)
        Me.Label65.TabIndex = 100
        Me.Label65.Text = "Y Offset"
        '
        'txtdTickVS
        '
        Me.txtdTickVS.AcceptsReturn = True
        Me.txtdTickVS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTickVS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTickVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTickVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTickVS.Location = New System.Drawing.Point(81, 50)
        Me.txtdTickVS.MaxLength = 0
        Me.txtdTickVS.Name = "txtdTickVS"
        Me.txtdTickVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTickVS.Size = New System.Drawing.Size(106, 21)
        Me.txtdTickVS.TabIndex = 107
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(6, 25)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(62, 13)
        Me.Label66.TabIndex = 78
        Me.Label66.Text = "Interval (W)"
        '
        'cboTickLayerVS
        '
        Me.cboTickLayerVS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTickLayerVS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTickLayerVS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTickLayerVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTickLayerVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTickLayerVS.Location = New System.Drawing.Point(266, 50)
        Me.cboTickLayerVS.Name = "cboTickLayerVS"
        Me.cboTickLayerVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTickLayerVS.Size = New System.Drawing.Size(194, 21)
        Me.cboTickLayerVS.TabIndex = 106
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(204, 54)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(57, 13)
        Me.Label67.TabIndex = 105
        Me.Label67.Text = "Tick Layer"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(204, 84)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(48, 13)
        Me.Label68.TabIndex = 98
        Me.Label68.Text = "Decimals"
        '
        'txtdIntervalVS
        '
        Me.txtdIntervalVS.AcceptsReturn = True
        Me.txtdIntervalVS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdIntervalVS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdIntervalVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdIntervalVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdIntervalVS.Location = New System.Drawing.Point(81, 21)
        Me.txtdIntervalVS.MaxLength = 0
        Me.txtdIntervalVS.Name = "txtdIntervalVS"
        Me.txtdIntervalVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdIntervalVS.Size = New System.Drawing.Size(106, 21)
        Me.txtdIntervalVS.TabIndex = 82
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(204, 25)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(56, 13)
        Me.Label69.TabIndex = 93
        Me.Label69.Text = "Line Layer"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(6, 111)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(59, 13)
        Me.Label70.TabIndex = 75
        Me.Label70.Text = "Text Layer"
        '
        'cboGridLineLayerVS
        '
        Me.cboGridLineLayerVS.BackColor = System.Drawing.SystemColors.Window
        Me.cboGridLineLayerVS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGridLineLayerVS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridLineLayerVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGridLineLayerVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGridLineLayerVS.Location = New System.Drawing.Point(266, 21)
        Me.cboGridLineLayerVS.Name = "cboGridLineLayerVS"
        Me.cboGridLineLayerVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGridLineLayerVS.Size = New System.Drawing.Size(194, 21)
        Me.cboGridLineLayerVS.TabIndex = 95
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(6, 138)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(56, 13)
        Me.Label71.TabIndex = 76
        Me.Label71.Text = "Text Style"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(6, 54)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(65, 13)
        Me.Label72.TabIndex = 101
        Me.Label72.Text = "Tick Size (D)"
        '
        'cboTextLayerVS
        '
        Me.cboTextLayerVS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayerVS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayerVS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayerVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayerVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayerVS.Location = New System.Drawing.Point(81, 107)
        Me.cboTextLayerVS.Name = "cboTextLayerVS"
        Me.cboTextLayerVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayerVS.Size = New System.Drawing.Size(210, 21)
        Me.cboTextLayerVS.TabIndex = 72
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(6, 84)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(63, 13)
        Me.Label73.TabIndex = 77
        Me.Label73.Text = "Text Height"
        '
        'cboTextStyleVS
        '
        Me.cboTextStyleVS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyleVS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyleVS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyleVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyleVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyleVS.Location = New System.Drawing.Point(81, 134)
        Me.cboTextStyleVS.Name = "cboTextStyleVS"
        Me.cboTextStyleVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyleVS.Size = New System.Drawing.Size(210, 21)
        Me.cboTextStyleVS.TabIndex = 73
        '
        'txtdTextSizeVS
        '
        Me.txtdTextSizeVS.AcceptsReturn = True
        Me.txtdTextSizeVS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTextSizeVS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTextSizeVS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTextSizeVS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTextSizeVS.Location = New System.Drawing.Point(81, 80)
        Me.txtdTextSizeVS.MaxLength = 0
        Me.txtdTextSizeVS.Name = "txtdTextSizeVS"
        Me.txtdTextSizeVS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTextSizeVS.Size = New System.Drawing.Size(106, 21)
        Me.txtdTextSizeVS.TabIndex = 74
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label14)
        Me.GroupBox7.Controls.Add(Me.cboLevelMajorJustRight)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.cboLevelMajorJust)
        Me.GroupBox7.Controls.Add(Me.txtdtextyoffsetVMBottom)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.cboTextRotateVM)
        Me.GroupBox7.Controls.Add(Me.txtdtextxoffsetVMBottom)
        Me.GroupBox7.Controls.Add(Me.Label29)
        Me.GroupBox7.Controls.Add(Me.txtdtextyoffsetVM)
        Me.GroupBox7.Controls.Add(Me.txtdtextxoffsetVM)
        Me.GroupBox7.Controls.Add(Me.cboDecimalsVM)
        Me.GroupBox7.Controls.Add(Me.Label30)
        Me.GroupBox7.Controls.Add(Me.Label31)
        Me.GroupBox7.Controls.Add(Me.txtdTickVM)
        Me.GroupBox7.Controls.Add(Me.Label32)
        Me.GroupBox7.Controls.Add(Me.cboTickLayerVM)
        Me.GroupBox7.Controls.Add(Me.Label33)
        Me.GroupBox7.Controls.Add(Me.Label34)
        Me.GroupBox7.Controls.Add(Me.txtdIntervalVM)
        Me.GroupBox7.Controls.Add(Me.Label35)
        Me.GroupBox7.Controls.Add(Me.Label36)
        Me.GroupBox7.Controls.Add(Me.cboGridLineLayerVM)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Controls.Add(Me.Label38)
        Me.GroupBox7.Controls.Add(Me.cboTextLayerVM)
        Me.GroupBox7.Controls.Add(Me.Label62)
        Me.GroupBox7.Controls.Add(Me.cboTextStyleVM)
        Me.GroupBox7.Controls.Add(Me.txtdTextSizeVM)
        Me.GroupBox7.Location = New System.Drawing.Point(17, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(471, 269)
        Me.GroupBox7.TabIndex = 114
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Major Grid Details (Elevation Horizontal Lines)"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(293, 164)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 120
        Me.Label14.Text = "Right"
        '
        'cboLevelMajorJustRight
        '
        Me.cboLevelMajorJustRight.BackColor = System.Drawing.SystemColors.Window
        Me.cboLevelMajorJustRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLevelMajorJustRight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLevelMajorJustRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLevelMajorJustRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLevelMajorJustRight.Location = New System.Drawing.Point(81, 238)
        Me.cboLevelMajorJustRight.Name = "cboLevelMajorJustRight"
        Me.cboLevelMajorJustRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLevelMajorJustRight.Size = New System.Drawing.Size(87, 21)
        Me.cboLevelMajorJustRight.TabIndex = 119
        '
        'txtdtextyoffsetVMBottom
        '
        Me.txtdtextyoffsetVMBottom.AcceptsReturn = True
        Me.txtdtextyoffsetVMBottom.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetVMBottom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetVMBottom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetVMBottom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetVMBottom.Location = New System.Drawing.Point(81, 211)
        Me.txtdtextyoffsetVMBottom.MaxLength = 0
        Me.txtdtextyoffsetVMBottom.Name = "txtdtextyoffsetVMBottom"
        Me.txtdtextyoffsetVMBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetVMBottom.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetVMBottom.TabIndex = 118
        '
        'txtdtextxoffsetVMBottom
        '
        Me.txtdtextxoffsetVMBottom.AcceptsReturn = True
        Me.txtdtextxoffsetVMBottom.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetVMBottom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetVMBottom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetVMBottom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetVMBottom.Location = New System.Drawing.Point(81, 184)
        Me.txtdtextxoffsetVMBottom.MaxLength = 0
        Me.txtdtextxoffsetVMBottom.Name = "txtdtextxoffsetVMBottom"
        Me.txtdtextxoffsetVMBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetVMBottom.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetVMBottom.TabIndex = 117
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(108, 164)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(26, 13)
        Me.Label13.TabIndex = 116
        Me.Label13.Text = "Left"
        '
        'cboLevelMajorJust
        '
        Me.cboLevelMajorJust.BackColor = System.Drawing.SystemColors.Window
        Me.cboLevelMajorJust.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLevelMajorJust.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLevelMajorJust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLevelMajorJust.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLevelMajorJust.Location = New System.Drawing.Point(266, 238)
        Me.cboLevelMajorJust.Name = "cboLevelMajorJust"
        Me.cboLevelMajorJust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLevelMajorJust.Size = New System.Drawing.Size(87, 21)
        Me.cboLevelMajorJust.TabIndex = 115
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 242)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 114
        Me.Label7.Text = "Justify"
        '
        'cboTextRotateVM
        '
        Me.cboTextRotateVM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextRotateVM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextRotateVM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextRotateVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextRotateVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextRotateVM.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cboTextRotateVM.Location = New System.Drawing.Point(373, 107)
        Me.cboTextRotateVM.Name = "cboTextRotateVM"
        Me.cboTextRotateVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextRotateVM.Size = New System.Drawing.Size(87, 21)
        Me.cboTextRotateVM.TabIndex = 111
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(305, 111)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(48, 13)
        Me.Label29.TabIndex = 110
        Me.Label29.Text = "Rotation"
        '
        'txtdtextyoffsetVM
        '
        Me.txtdtextyoffsetVM.AcceptsReturn = True
        Me.txtdtextyoffsetVM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetVM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetVM.Location = New System.Drawing.Point(266, 211)
        Me.txtdtextyoffsetVM.MaxLength = 0
        Me.txtdtextyoffsetVM.Name = "txtdtextyoffsetVM"
        Me.txtdtextyoffsetVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetVM.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetVM.TabIndex = 109
        '
        'txtdtextxoffsetVM
        '
        Me.txtdtextxoffsetVM.AcceptsReturn = True
        Me.txtdtextxoffsetVM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetVM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetVM.Location = New System.Drawing.Point(266, 184)
        Me.txtdtextxoffsetVM.MaxLength = 0
        Me.txtdtextxoffsetVM.Name = "txtdtextxoffsetVM"
        Me.txtdtextxoffsetVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetVM.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetVM.TabIndex = 108
        '
        'cboDecimalsVM
        '
        Me.cboDecimalsVM.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimalsVM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimalsVM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimalsVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalsVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimalsVM.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboDecimalsVM.Location = New System.Drawing.Point(266, 80)
        Me.cboDecimalsVM.Name = "cboDecimalsVM"
        Me.cboDecimalsVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimalsVM.Size = New System.Drawing.Size(87, 21)
        Me.cboDecimalsVM.TabIndex = 104
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(6, 188)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(47, 13)
        Me.Label30.TabIndex = 102
        Me.Label30.Text = "X Offset"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(6, 215)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(47, 13)
        Me.Label31.TabIndex = 100
        Me.Label31.Text = "Y Offset"
        '
        'txtdTickVM
        '
        Me.txtdTickVM.AcceptsReturn = True
        Me.txtdTickVM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTickVM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTickVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTickVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTickVM.Location = New System.Drawing.Point(81, 50)
        Me.txtdTickVM.MaxLength = 0
        Me.txtdTickVM.Name = "txtdTickVM"
        Me.txtdTickVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTickVM.Size = New System.Drawing.Size(106, 21)
        Me.txtdTickVM.TabIndex = 107
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 25)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(62, 13)
        Me.Label32.TabIndex = 78
        Me.Label32.Text = "Interval (W)"
        '
        'cboTickLayerVM
        '
        Me.cboTickLayerVM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTickLayerVM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTickLayerVM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTickLayerVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTickLayerVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTickLayerVM.Location = New System.Drawing.Point(266, 50)
        Me.cboTickLayerVM.Name = "cboTickLayerVM"
        Me.cboTickLayerVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTickLayerVM.Size = New System.Drawing.Size(194, 21)
        Me.cboTickLayerVM.TabIndex = 106
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(204, 54)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(57, 13)
        Me.Label33.TabIndex = 105
        Me.Label33.Text = "Tick Layer"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(204, 84)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(48, 13)
        Me.Label34.TabIndex = 98
        Me.Label34.Text = "Decimals"
        '
        'txtdIntervalVM
        '
        Me.txtdIntervalVM.AcceptsReturn = True
        Me.txtdIntervalVM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdIntervalVM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdIntervalVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdIntervalVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdIntervalVM.Location = New System.Drawing.Point(81, 21)
        Me.txtdIntervalVM.MaxLength = 0
        Me.txtdIntervalVM.Name = "txtdIntervalVM"
        Me.txtdIntervalVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdIntervalVM.Size = New System.Drawing.Size(106, 21)
        Me.txtdIntervalVM.TabIndex = 82
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(204, 25)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(56, 13)
        Me.Label35.TabIndex = 93
        Me.Label35.Text = "Line Layer"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(6, 111)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(59, 13)
        Me.Label36.TabIndex = 75
        Me.Label36.Text = "Text Layer"
        '
        'cboGridLineLayerVM
        '
        Me.cboGridLineLayerVM.BackColor = System.Drawing.SystemColors.Window
        Me.cboGridLineLayerVM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGridLineLayerVM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridLineLayerVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGridLineLayerVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGridLineLayerVM.Location = New System.Drawing.Point(266, 21)
        Me.cboGridLineLayerVM.Name = "cboGridLineLayerVM"
        Me.cboGridLineLayerVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGridLineLayerVM.Size = New System.Drawing.Size(194, 21)
        Me.cboGridLineLayerVM.TabIndex = 95
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(6, 138)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(56, 13)
        Me.Label37.TabIndex = 76
        Me.Label37.Text = "Text Style"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(6, 54)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 101
        Me.Label38.Text = "Tick Size (D)"
        '
        'cboTextLayerVM
        '
        Me.cboTextLayerVM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayerVM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayerVM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayerVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayerVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayerVM.Location = New System.Drawing.Point(81, 107)
        Me.cboTextLayerVM.Name = "cboTextLayerVM"
        Me.cboTextLayerVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayerVM.Size = New System.Drawing.Size(210, 21)
        Me.cboTextLayerVM.TabIndex = 72
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(6, 84)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(63, 13)
        Me.Label62.TabIndex = 77
        Me.Label62.Text = "Text Height"
        '
        'cboTextStyleVM
        '
        Me.cboTextStyleVM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyleVM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyleVM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyleVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyleVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyleVM.Location = New System.Drawing.Point(81, 134)
        Me.cboTextStyleVM.Name = "cboTextStyleVM"
        Me.cboTextStyleVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyleVM.Size = New System.Drawing.Size(210, 21)
        Me.cboTextStyleVM.TabIndex = 73
        '
        'txtdTextSizeVM
        '
        Me.txtdTextSizeVM.AcceptsReturn = True
        Me.txtdTextSizeVM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTextSizeVM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTextSizeVM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTextSizeVM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTextSizeVM.Location = New System.Drawing.Point(81, 80)
        Me.txtdTextSizeVM.MaxLength = 0
        Me.txtdTextSizeVM.Name = "txtdTextSizeVM"
        Me.txtdTextSizeVM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTextSizeVM.Size = New System.Drawing.Size(106, 21)
        Me.txtdTextSizeVM.TabIndex = 74
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Controls.Add(Me.cboEndRounding)
        Me.TabPage6.Controls.Add(Me.cboStartRounding)
        Me.TabPage6.Controls.Add(Me.Label2)
        Me.TabPage6.Controls.Add(Me.Label1)
        Me.TabPage6.Controls.Add(Me.cboHorizontalGridLocation)
        Me.TabPage6.Controls.Add(Me.Label96)
        Me.TabPage6.Controls.Add(Me.GroupBox8)
        Me.TabPage6.Controls.Add(Me.GroupBox10)
        Me.TabPage6.Controls.Add(Me.cboOffsetTextLocation)
        Me.TabPage6.Controls.Add(Me.Label47)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(521, 649)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Stations"
        '
        'cboEndRounding
        '
        Me.cboEndRounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEndRounding.FormattingEnabled = True
        Me.cboEndRounding.Location = New System.Drawing.Point(363, 615)
        Me.cboEndRounding.Name = "cboEndRounding"
        Me.cboEndRounding.Size = New System.Drawing.Size(138, 21)
        Me.cboEndRounding.TabIndex = 120
        '
        'cboStartRounding
        '
        Me.cboStartRounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartRounding.FormattingEnabled = True
        Me.cboStartRounding.Location = New System.Drawing.Point(363, 579)
        Me.cboStartRounding.Name = "cboStartRounding"
        Me.cboStartRounding.Size = New System.Drawing.Size(138, 21)
        Me.cboStartRounding.TabIndex = 119
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(278, 619)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 118
        Me.Label2.Text = "End Rounding"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(278, 583)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 117
        Me.Label1.Text = "Start rounding"
        '
        'cboHorizontalGridLocation
        '
        Me.cboHorizontalGridLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHorizontalGridLocation.FormattingEnabled = True
        Me.cboHorizontalGridLocation.Items.AddRange(New Object() {" ", "Beneath Grid", "Beneath Bands"})
        Me.cboHorizontalGridLocation.Location = New System.Drawing.Point(123, 579)
        Me.cboHorizontalGridLocation.Name = "cboHorizontalGridLocation"
        Me.cboHorizontalGridLocation.Size = New System.Drawing.Size(122, 21)
        Me.cboHorizontalGridLocation.TabIndex = 116
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(16, 583)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(94, 13)
        Me.Label96.TabIndex = 115
        Me.Label96.Text = "Grid Text Location"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.cboChainMinorJustTop)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.txtdtextyoffsetHSRight)
        Me.GroupBox8.Controls.Add(Me.cboChainMinorJust)
        Me.GroupBox8.Controls.Add(Me.txtdtextxoffsetHSRight)
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Controls.Add(Me.cboTextRotateHS)
        Me.GroupBox8.Controls.Add(Me.Label44)
        Me.GroupBox8.Controls.Add(Me.txtdtextyoffsetHS)
        Me.GroupBox8.Controls.Add(Me.txtdtextxoffsetHS)
        Me.GroupBox8.Controls.Add(Me.cboDecimalsHS)
        Me.GroupBox8.Controls.Add(Me.Label45)
        Me.GroupBox8.Controls.Add(Me.Label52)
        Me.GroupBox8.Controls.Add(Me.txtdTickHS)
        Me.GroupBox8.Controls.Add(Me.Label53)
        Me.GroupBox8.Controls.Add(Me.cboTickLayerHS)
        Me.GroupBox8.Controls.Add(Me.Label54)
        Me.GroupBox8.Controls.Add(Me.Label55)
        Me.GroupBox8.Controls.Add(Me.txtdIntervalHS)
        Me.GroupBox8.Controls.Add(Me.Label56)
        Me.GroupBox8.Controls.Add(Me.Label57)
        Me.GroupBox8.Controls.Add(Me.cboGridLineLayerHS)
        Me.GroupBox8.Controls.Add(Me.Label58)
        Me.GroupBox8.Controls.Add(Me.Label59)
        Me.GroupBox8.Controls.Add(Me.cboTextLayerHS)
        Me.GroupBox8.Controls.Add(Me.Label61)
        Me.GroupBox8.Controls.Add(Me.cboTextStyleHS)
        Me.GroupBox8.Controls.Add(Me.txtdTextSizeHS)
        Me.GroupBox8.Location = New System.Drawing.Point(20, 304)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(471, 269)
        Me.GroupBox8.TabIndex = 112
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Minor Grid Details"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(296, 164)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(25, 13)
        Me.Label12.TabIndex = 119
        Me.Label12.Text = "Top"
        '
        'cboChainMinorJustTop
        '
        Me.cboChainMinorJustTop.BackColor = System.Drawing.SystemColors.Window
        Me.cboChainMinorJustTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboChainMinorJustTop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainMinorJustTop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChainMinorJustTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboChainMinorJustTop.Location = New System.Drawing.Point(266, 236)
        Me.cboChainMinorJustTop.Name = "cboChainMinorJustTop"
        Me.cboChainMinorJustTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboChainMinorJustTop.Size = New System.Drawing.Size(87, 21)
        Me.cboChainMinorJustTop.TabIndex = 121
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(111, 164)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 119
        Me.Label11.Text = "Bottom"
        '
        'txtdtextyoffsetHSRight
        '
        Me.txtdtextyoffsetHSRight.AcceptsReturn = True
        Me.txtdtextyoffsetHSRight.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetHSRight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetHSRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetHSRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetHSRight.Location = New System.Drawing.Point(266, 209)
        Me.txtdtextyoffsetHSRight.MaxLength = 0
        Me.txtdtextyoffsetHSRight.Name = "txtdtextyoffsetHSRight"
        Me.txtdtextyoffsetHSRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetHSRight.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetHSRight.TabIndex = 120
        '
        'cboChainMinorJust
        '
        Me.cboChainMinorJust.BackColor = System.Drawing.SystemColors.Window
        Me.cboChainMinorJust.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboChainMinorJust.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainMinorJust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChainMinorJust.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboChainMinorJust.Location = New System.Drawing.Point(81, 236)
        Me.cboChainMinorJust.Name = "cboChainMinorJust"
        Me.cboChainMinorJust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboChainMinorJust.Size = New System.Drawing.Size(87, 21)
        Me.cboChainMinorJust.TabIndex = 114
        '
        'txtdtextxoffsetHSRight
        '
        Me.txtdtextxoffsetHSRight.AcceptsReturn = True
        Me.txtdtextxoffsetHSRight.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetHSRight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetHSRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetHSRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetHSRight.Location = New System.Drawing.Point(266, 185)
        Me.txtdtextxoffsetHSRight.MaxLength = 0
        Me.txtdtextxoffsetHSRight.Name = "txtdtextxoffsetHSRight"
        Me.txtdtextxoffsetHSRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetHSRight.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetHSRight.TabIndex = 119
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(6, 240)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 113
        Me.Label6.Text = "Justify"
        '
        'cboTextRotateHS
        '
        Me.cboTextRotateHS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextRotateHS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextRotateHS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextRotateHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextRotateHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextRotateHS.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cboTextRotateHS.Location = New System.Drawing.Point(373, 107)
        Me.cboTextRotateHS.Name = "cboTextRotateHS"
        Me.cboTextRotateHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextRotateHS.Size = New System.Drawing.Size(87, 21)
        Me.cboTextRotateHS.TabIndex = 111
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(305, 111)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(48, 13)
        Me.Label44.TabIndex = 110
        Me.Label44.Text = "Rotation"
        '
        'txtdtextyoffsetHS
        '
        Me.txtdtextyoffsetHS.AcceptsReturn = True
        Me.txtdtextyoffsetHS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetHS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetHS.Location = New System.Drawing.Point(81, 209)
        Me.txtdtextyoffsetHS.MaxLength = 0
        Me.txtdtextyoffsetHS.Name = "txtdtextyoffsetHS"
        Me.txtdtextyoffsetHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetHS.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetHS.TabIndex = 109
        '
        'txtdtextxoffsetHS
        '
        Me.txtdtextxoffsetHS.AcceptsReturn = True
        Me.txtdtextxoffsetHS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetHS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetHS.Location = New System.Drawing.Point(81, 185)
        Me.txtdtextxoffsetHS.MaxLength = 0
        Me.txtdtextxoffsetHS.Name = "txtdtextxoffsetHS"
        Me.txtdtextxoffsetHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetHS.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetHS.TabIndex = 108
        '
        'cboDecimalsHS
        '
        Me.cboDecimalsHS.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimalsHS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimalsHS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimalsHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalsHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimalsHS.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboDecimalsHS.Location = New System.Drawing.Point(266, 80)
        Me.cboDecimalsHS.Name = "cboDecimalsHS"
        Me.cboDecimalsHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimalsHS.Size = New System.Drawing.Size(87, 21)
        Me.cboDecimalsHS.TabIndex = 104
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(6, 186)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(47, 13)
        Me.Label45.TabIndex = 102
        Me.Label45.Text = "X Offset"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(6, 213)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(47, 13)
        Me.Label52.TabIndex = 100
        Me.Label52.Text = "Y Offset"
        '
        'txtdTickHS
        '
        Me.txtdTickHS.AcceptsReturn = True
        Me.txtdTickHS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTickHS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTickHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTickHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTickHS.Location = New System.Drawing.Point(81, 50)
        Me.txtdTickHS.MaxLength = 0
        Me.txtdTickHS.Name = "txtdTickHS"
        Me.txtdTickHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTickHS.Size = New System.Drawing.Size(106, 21)
        Me.txtdTickHS.TabIndex = 107
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(6, 25)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(62, 13)
        Me.Label53.TabIndex = 78
        Me.Label53.Text = "Interval (W)"
        '
        'cboTickLayerHS
        '
        Me.cboTickLayerHS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTickLayerHS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTickLayerHS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTickLayerHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTickLayerHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTickLayerHS.Location = New System.Drawing.Point(266, 50)
        Me.cboTickLayerHS.Name = "cboTickLayerHS"
        Me.cboTickLayerHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTickLayerHS.Size = New System.Drawing.Size(194, 21)
        Me.cboTickLayerHS.TabIndex = 106
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(204, 54)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(57, 13)
        Me.Label54.TabIndex = 105
        Me.Label54.Text = "Tick Layer"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(204, 84)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(48, 13)
        Me.Label55.TabIndex = 98
        Me.Label55.Text = "Decimals"
        '
        'txtdIntervalHS
        '
        Me.txtdIntervalHS.AcceptsReturn = True
        Me.txtdIntervalHS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdIntervalHS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdIntervalHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdIntervalHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdIntervalHS.Location = New System.Drawing.Point(81, 21)
        Me.txtdIntervalHS.MaxLength = 0
        Me.txtdIntervalHS.Name = "txtdIntervalHS"
        Me.txtdIntervalHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdIntervalHS.Size = New System.Drawing.Size(106, 21)
        Me.txtdIntervalHS.TabIndex = 82
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(204, 25)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(56, 13)
        Me.Label56.TabIndex = 93
        Me.Label56.Text = "Line Layer"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(6, 111)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(59, 13)
        Me.Label57.TabIndex = 75
        Me.Label57.Text = "Text Layer"
        '
        'cboGridLineLayerHS
        '
        Me.cboGridLineLayerHS.BackColor = System.Drawing.SystemColors.Window
        Me.cboGridLineLayerHS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGridLineLayerHS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridLineLayerHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGridLineLayerHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGridLineLayerHS.Location = New System.Drawing.Point(266, 21)
        Me.cboGridLineLayerHS.Name = "cboGridLineLayerHS"
        Me.cboGridLineLayerHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGridLineLayerHS.Size = New System.Drawing.Size(194, 21)
        Me.cboGridLineLayerHS.TabIndex = 95
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(6, 138)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(56, 13)
        Me.Label58.TabIndex = 76
        Me.Label58.Text = "Text Style"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(6, 54)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(65, 13)
        Me.Label59.TabIndex = 101
        Me.Label59.Text = "Tick Size (D)"
        '
        'cboTextLayerHS
        '
        Me.cboTextLayerHS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayerHS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayerHS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayerHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayerHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayerHS.Location = New System.Drawing.Point(81, 107)
        Me.cboTextLayerHS.Name = "cboTextLayerHS"
        Me.cboTextLayerHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayerHS.Size = New System.Drawing.Size(210, 21)
        Me.cboTextLayerHS.TabIndex = 72
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(6, 84)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(63, 13)
        Me.Label61.TabIndex = 77
        Me.Label61.Text = "Text Height"
        '
        'cboTextStyleHS
        '
        Me.cboTextStyleHS.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyleHS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyleHS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyleHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyleHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyleHS.Location = New System.Drawing.Point(81, 134)
        Me.cboTextStyleHS.Name = "cboTextStyleHS"
        Me.cboTextStyleHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyleHS.Size = New System.Drawing.Size(210, 21)
        Me.cboTextStyleHS.TabIndex = 73
        '
        'txtdTextSizeHS
        '
        Me.txtdTextSizeHS.AcceptsReturn = True
        Me.txtdTextSizeHS.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTextSizeHS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTextSizeHS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTextSizeHS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTextSizeHS.Location = New System.Drawing.Point(81, 80)
        Me.txtdTextSizeHS.MaxLength = 0
        Me.txtdTextSizeHS.Name = "txtdTextSizeHS"
        Me.txtdTextSizeHS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTextSizeHS.Size = New System.Drawing.Size(106, 21)
        Me.txtdTextSizeHS.TabIndex = 74
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label10)
        Me.GroupBox10.Controls.Add(Me.cboChainMajorJustTop)
        Me.GroupBox10.Controls.Add(Me.txtdtextyoffsetHMRight)
        Me.GroupBox10.Controls.Add(Me.txtdtextxoffsetHMRight)
        Me.GroupBox10.Controls.Add(Me.Label9)
        Me.GroupBox10.Controls.Add(Me.cboChainMajorJust)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.cboTextRotateHM)
        Me.GroupBox10.Controls.Add(Me.Label60)
        Me.GroupBox10.Controls.Add(Me.txtdtextyoffsetHM)
        Me.GroupBox10.Controls.Add(Me.txtdtextxoffsetHM)
        Me.GroupBox10.Controls.Add(Me.cboDecimalsHM)
        Me.GroupBox10.Controls.Add(Me.Label50)
        Me.GroupBox10.Controls.Add(Me.Label48)
        Me.GroupBox10.Controls.Add(Me.txtdTickHM)
        Me.GroupBox10.Controls.Add(Me.Label39)
        Me.GroupBox10.Controls.Add(Me.cboTickLayerHM)
        Me.GroupBox10.Controls.Add(Me.Label51)
        Me.GroupBox10.Controls.Add(Me.Label46)
        Me.GroupBox10.Controls.Add(Me.txtdIntervalHM)
        Me.GroupBox10.Controls.Add(Me.Label43)
        Me.GroupBox10.Controls.Add(Me.Label40)
        Me.GroupBox10.Controls.Add(Me.cboGridLineLayerHM)
        Me.GroupBox10.Controls.Add(Me.Label41)
        Me.GroupBox10.Controls.Add(Me.Label49)
        Me.GroupBox10.Controls.Add(Me.cboTextLayerHM)
        Me.GroupBox10.Controls.Add(Me.Label42)
        Me.GroupBox10.Controls.Add(Me.cboTextStyleHM)
        Me.GroupBox10.Controls.Add(Me.txtdTextSizeHM)
        Me.GroupBox10.Location = New System.Drawing.Point(20, 33)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(471, 265)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Major Grid Details (Vertical Lines)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(296, 161)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(25, 13)
        Me.Label10.TabIndex = 118
        Me.Label10.Text = "Top"
        '
        'cboChainMajorJustTop
        '
        Me.cboChainMajorJustTop.BackColor = System.Drawing.SystemColors.Window
        Me.cboChainMajorJustTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboChainMajorJustTop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainMajorJustTop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChainMajorJustTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboChainMajorJustTop.Location = New System.Drawing.Point(266, 231)
        Me.cboChainMajorJustTop.Name = "cboChainMajorJustTop"
        Me.cboChainMajorJustTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboChainMajorJustTop.Size = New System.Drawing.Size(87, 21)
        Me.cboChainMajorJustTop.TabIndex = 117
        '
        'txtdtextyoffsetHMRight
        '
        Me.txtdtextyoffsetHMRight.AcceptsReturn = True
        Me.txtdtextyoffsetHMRight.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetHMRight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetHMRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetHMRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetHMRight.Location = New System.Drawing.Point(266, 207)
        Me.txtdtextyoffsetHMRight.MaxLength = 0
        Me.txtdtextyoffsetHMRight.Name = "txtdtextyoffsetHMRight"
        Me.txtdtextyoffsetHMRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetHMRight.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetHMRight.TabIndex = 116
        '
        'txtdtextxoffsetHMRight
        '
        Me.txtdtextxoffsetHMRight.AcceptsReturn = True
        Me.txtdtextxoffsetHMRight.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetHMRight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetHMRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetHMRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetHMRight.Location = New System.Drawing.Point(266, 181)
        Me.txtdtextxoffsetHMRight.MaxLength = 0
        Me.txtdtextxoffsetHMRight.Name = "txtdtextxoffsetHMRight"
        Me.txtdtextxoffsetHMRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetHMRight.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetHMRight.TabIndex = 115
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(111, 161)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 114
        Me.Label9.Text = "Bottom"
        '
        'cboChainMajorJust
        '
        Me.cboChainMajorJust.BackColor = System.Drawing.SystemColors.Window
        Me.cboChainMajorJust.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboChainMajorJust.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainMajorJust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChainMajorJust.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboChainMajorJust.Location = New System.Drawing.Point(81, 231)
        Me.cboChainMajorJust.Name = "cboChainMajorJust"
        Me.cboChainMajorJust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboChainMajorJust.Size = New System.Drawing.Size(87, 21)
        Me.cboChainMajorJust.TabIndex = 113
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(6, 235)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 112
        Me.Label5.Text = "Justify"
        '
        'cboTextRotateHM
        '
        Me.cboTextRotateHM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextRotateHM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextRotateHM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextRotateHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextRotateHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextRotateHM.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cboTextRotateHM.Location = New System.Drawing.Point(373, 107)
        Me.cboTextRotateHM.Name = "cboTextRotateHM"
        Me.cboTextRotateHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextRotateHM.Size = New System.Drawing.Size(87, 21)
        Me.cboTextRotateHM.TabIndex = 111
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(305, 111)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(48, 13)
        Me.Label60.TabIndex = 110
        Me.Label60.Text = "Rotation"
        '
        'txtdtextyoffsetHM
        '
        Me.txtdtextyoffsetHM.AcceptsReturn = True
        Me.txtdtextyoffsetHM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextyoffsetHM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextyoffsetHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextyoffsetHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextyoffsetHM.Location = New System.Drawing.Point(81, 207)
        Me.txtdtextyoffsetHM.MaxLength = 0
        Me.txtdtextyoffsetHM.Name = "txtdtextyoffsetHM"
        Me.txtdtextyoffsetHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextyoffsetHM.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextyoffsetHM.TabIndex = 109
        '
        'txtdtextxoffsetHM
        '
        Me.txtdtextxoffsetHM.AcceptsReturn = True
        Me.txtdtextxoffsetHM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdtextxoffsetHM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdtextxoffsetHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdtextxoffsetHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdtextxoffsetHM.Location = New System.Drawing.Point(81, 181)
        Me.txtdtextxoffsetHM.MaxLength = 0
        Me.txtdtextxoffsetHM.Name = "txtdtextxoffsetHM"
        Me.txtdtextxoffsetHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdtextxoffsetHM.Size = New System.Drawing.Size(106, 21)
        Me.txtdtextxoffsetHM.TabIndex = 108
        '
        'cboDecimalsHM
        '
        Me.cboDecimalsHM.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimalsHM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimalsHM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimalsHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalsHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimalsHM.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboDecimalsHM.Location = New System.Drawing.Point(266, 80)
        Me.cboDecimalsHM.Name = "cboDecimalsHM"
        Me.cboDecimalsHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimalsHM.Size = New System.Drawing.Size(87, 21)
        Me.cboDecimalsHM.TabIndex = 104
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(6, 185)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(47, 13)
        Me.Label50.TabIndex = 102
        Me.Label50.Text = "X Offset"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(6, 211)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(47, 13)
        Me.Label48.TabIndex = 100
        Me.Label48.Text = "Y Offset"
        '
        'txtdTickHM
        '
        Me.txtdTickHM.AcceptsReturn = True
        Me.txtdTickHM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTickHM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTickHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTickHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTickHM.Location = New System.Drawing.Point(81, 50)
        Me.txtdTickHM.MaxLength = 0
        Me.txtdTickHM.Name = "txtdTickHM"
        Me.txtdTickHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTickHM.Size = New System.Drawing.Size(106, 21)
        Me.txtdTickHM.TabIndex = 107
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 25)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(62, 13)
        Me.Label39.TabIndex = 78
        Me.Label39.Text = "Interval (W)"
        '
        'cboTickLayerHM
        '
        Me.cboTickLayerHM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTickLayerHM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTickLayerHM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTickLayerHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTickLayerHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTickLayerHM.Location = New System.Drawing.Point(266, 50)
        Me.cboTickLayerHM.Name = "cboTickLayerHM"
        Me.cboTickLayerHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTickLayerHM.Size = New System.Drawing.Size(194, 21)
        Me.cboTickLayerHM.TabIndex = 106
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(204, 54)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(57, 13)
        Me.Label51.TabIndex = 105
        Me.Label51.Text = "Tick Layer"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(204, 84)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(48, 13)
        Me.Label46.TabIndex = 98
        Me.Label46.Text = "Decimals"
        '
        'txtdIntervalHM
        '
        Me.txtdIntervalHM.AcceptsReturn = True
        Me.txtdIntervalHM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdIntervalHM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdIntervalHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdIntervalHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdIntervalHM.Location = New System.Drawing.Point(81, 21)
        Me.txtdIntervalHM.MaxLength = 0
        Me.txtdIntervalHM.Name = "txtdIntervalHM"
        Me.txtdIntervalHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdIntervalHM.Size = New System.Drawing.Size(106, 21)
        Me.txtdIntervalHM.TabIndex = 82
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(204, 25)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(56, 13)
        Me.Label43.TabIndex = 93
        Me.Label43.Text = "Line Layer"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(6, 111)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(59, 13)
        Me.Label40.TabIndex = 75
        Me.Label40.Text = "Text Layer"
        '
        'cboGridLineLayerHM
        '
        Me.cboGridLineLayerHM.BackColor = System.Drawing.SystemColors.Window
        Me.cboGridLineLayerHM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGridLineLayerHM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGridLineLayerHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGridLineLayerHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGridLineLayerHM.Location = New System.Drawing.Point(266, 21)
        Me.cboGridLineLayerHM.Name = "cboGridLineLayerHM"
        Me.cboGridLineLayerHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGridLineLayerHM.Size = New System.Drawing.Size(194, 21)
        Me.cboGridLineLayerHM.TabIndex = 95
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(6, 138)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(56, 13)
        Me.Label41.TabIndex = 76
        Me.Label41.Text = "Text Style"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(6, 54)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(65, 13)
        Me.Label49.TabIndex = 101
        Me.Label49.Text = "Tick Size (D)"
        '
        'cboTextLayerHM
        '
        Me.cboTextLayerHM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayerHM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayerHM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayerHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayerHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayerHM.Location = New System.Drawing.Point(81, 107)
        Me.cboTextLayerHM.Name = "cboTextLayerHM"
        Me.cboTextLayerHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayerHM.Size = New System.Drawing.Size(210, 21)
        Me.cboTextLayerHM.TabIndex = 72
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(6, 84)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(63, 13)
        Me.Label42.TabIndex = 77
        Me.Label42.Text = "Text Height"
        '
        'cboTextStyleHM
        '
        Me.cboTextStyleHM.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyleHM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyleHM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyleHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyleHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyleHM.Location = New System.Drawing.Point(81, 134)
        Me.cboTextStyleHM.Name = "cboTextStyleHM"
        Me.cboTextStyleHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyleHM.Size = New System.Drawing.Size(210, 21)
        Me.cboTextStyleHM.TabIndex = 73
        '
        'txtdTextSizeHM
        '
        Me.txtdTextSizeHM.AcceptsReturn = True
        Me.txtdTextSizeHM.BackColor = System.Drawing.SystemColors.Window
        Me.txtdTextSizeHM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdTextSizeHM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTextSizeHM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdTextSizeHM.Location = New System.Drawing.Point(81, 80)
        Me.txtdTextSizeHM.MaxLength = 0
        Me.txtdTextSizeHM.Name = "txtdTextSizeHM"
        Me.txtdTextSizeHM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdTextSizeHM.Size = New System.Drawing.Size(106, 21)
        Me.txtdTextSizeHM.TabIndex = 74
        '
        'cboOffsetTextLocation
        '
        Me.cboOffsetTextLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cboOffsetTextLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboOffsetTextLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffsetTextLocation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOffsetTextLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboOffsetTextLocation.Items.AddRange(New Object() {"Bottom", "Top", "Top and Bottom"})
        Me.cboOffsetTextLocation.Location = New System.Drawing.Point(157, 615)
        Me.cboOffsetTextLocation.Name = "cboOffsetTextLocation"
        Me.cboOffsetTextLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboOffsetTextLocation.Size = New System.Drawing.Size(87, 21)
        Me.cboOffsetTextLocation.TabIndex = 103
        Me.cboOffsetTextLocation.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(24, 619)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(111, 13)
        Me.Label47.TabIndex = 99
        Me.Label47.Text = "Offsets Text Location"
        Me.Label47.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(529, 675)
        Me.TabControl1.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(174, 693)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(99, 32)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(279, 693)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(99, 32)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmObjectGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 740)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmObjectGrid"
        Me.Text = "Grid Specification"
        Me.TopMost = True
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

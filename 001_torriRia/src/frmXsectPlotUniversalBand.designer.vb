Partial Class frmXsectPlotUniversalBand
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmXsectPlotUniversalBand))
        Me.frameDisplayControls2 = New System.Windows.Forms.GroupBox()
        Me.chkSurfaceLabels = New System.Windows.Forms.CheckBox()
        Me.cboLineLayer = New System.Windows.Forms.ComboBox()
        Me.chkPlotBand = New System.Windows.Forms.CheckBox()
        Me.chkDrawLines = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtdEndChainage = New System.Windows.Forms.TextBox()
        Me.txtdStartChainage = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDBandHeight = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtDCrankDistance = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtdTextDistFromCrank = New System.Windows.Forms.TextBox()
        Me.frameFigures6 = New System.Windows.Forms.GroupBox()
        Me.cboFiguresDecimal = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboFiguresStyle = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboFiguresLayer = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtdFiguresHeight = New System.Windows.Forms.TextBox()
        Me.frameHeadings4 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboHeadingTextStyle = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtdHeadingHeight = New System.Windows.Forms.TextBox()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtsHeadingLine1 = New System.Windows.Forms.TextBox()
        Me.txtsHeadingLine2 = New System.Windows.Forms.TextBox()
        Me.txtsBandName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FrameDataSource1 = New System.Windows.Forms.GroupBox()
        Me.cmdCodeLookUp = New System.Windows.Forms.Button()
        Me.LblAdvancedSummary = New System.Windows.Forms.Label()
        Me.cmdEditAdvanced = New System.Windows.Forms.Button()
        Me.cboAdvancedType = New System.Windows.Forms.ComboBox()
        Me.optDataSourceAdvanced = New System.Windows.Forms.RadioButton()
        Me.cboStandardSelection = New System.Windows.Forms.ComboBox()
        Me.optDataSourceStandard = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.frameRange3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkLineControl = New System.Windows.Forms.CheckBox()
        Me.frameMerging8 = New System.Windows.Forms.GroupBox()
        Me.flexMergeItems = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.frameLabelStylesMain5 = New System.Windows.Forms.GroupBox()
        Me.chkApplyLabelStyle = New System.Windows.Forms.CheckBox()
        Me.cboLabelStyle = New System.Windows.Forms.ComboBox()
        Me.cmdstartedit = New System.Windows.Forms.Button()
        Me.frameLabelStyles7 = New System.Windows.Forms.GroupBox()
        Me.cmdLineLabelStyleEdit = New System.Windows.Forms.Button()
        Me.cboLineLabelStyle = New System.Windows.Forms.ComboBox()
        Me.cmdLeftLabelStyleEdit = New System.Windows.Forms.Button()
        Me.cboLeftLabelStyle = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.frameLineControls15 = New System.Windows.Forms.GroupBox()
        Me.chkheadbottom = New System.Windows.Forms.CheckBox()
        Me.chkBandBottom = New System.Windows.Forms.CheckBox()
        Me.chkBandRight = New System.Windows.Forms.CheckBox()
        Me.chkheadleft = New System.Windows.Forms.CheckBox()
        Me.chkBandLeft = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkBandTop = New System.Windows.Forms.CheckBox()
        Me.chkheadright = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.chkheadtop = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.frameplotoptions11 = New System.Windows.Forms.GroupBox()
        Me.cboCrankSettings = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.frameFiltering12 = New System.Windows.Forms.GroupBox()
        Me.cboProcessing = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtdHeightDifference = New System.Windows.Forms.TextBox()
        Me.chkHeightDifference = New System.Windows.Forms.CheckBox()
        Me.txtdMinimumDistance = New System.Windows.Forms.TextBox()
        Me.txtdChordOffset = New System.Windows.Forms.TextBox()
        Me.txtdGradeBreak = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkMinDist = New System.Windows.Forms.CheckBox()
        Me.chkChordOffset = New System.Windows.Forms.CheckBox()
        Me.chkGradeBreak = New System.Windows.Forms.CheckBox()
        Me.frameUseGroups10 = New System.Windows.Forms.GroupBox()
        Me.optNothing = New System.Windows.Forms.RadioButton()
        Me.cboUseThisOffsetGroup = New System.Windows.Forms.ComboBox()
        Me.optJustALine = New System.Windows.Forms.RadioButton()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.optInterpolateALL = New System.Windows.Forms.RadioButton()
        Me.frameAddoffsetstogroups9 = New System.Windows.Forms.GroupBox()
        Me.flexAddTo = New System.Windows.Forms.DataGridView()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblSection = New System.Windows.Forms.Label()
        Me.cmdSUrfaceLabelStyle = New System.Windows.Forms.Button()
        Me.chkShowXFalls = New System.Windows.Forms.CheckBox()
        Me.frameXfalls13 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboMidPointText = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cboFlagSetting = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cboXfallCodesLinesExtents = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.optAverage = New System.Windows.Forms.RadioButton()
        Me.optMidPoint = New System.Windows.Forms.RadioButton()
        Me.optXFallNormal = New System.Windows.Forms.RadioButton()
        Me.chkRemoveTrailingDecimal = New System.Windows.Forms.CheckBox()
        Me.chkRemoveTrailingZeros = New System.Windows.Forms.CheckBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtdxfallmax = New System.Windows.Forms.TextBox()
        Me.cboxfalldecimals = New System.Windows.Forms.ComboBox()
        Me.cboxfalltextstyle = New System.Windows.Forms.ComboBox()
        Me.cboxfalltextlayer = New System.Windows.Forms.ComboBox()
        Me.txtdxfallheight = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboSUrfaceLabelStyle = New System.Windows.Forms.ComboBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.frameMasking14 = New System.Windows.Forms.GroupBox()
        Me.optNoMasking = New System.Windows.Forms.RadioButton()
        Me.optDeleteInbetween = New System.Windows.Forms.RadioButton()
        Me.optToLeftRight = New System.Windows.Forms.RadioButton()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.optrightmaskNoPoint2 = New System.Windows.Forms.RadioButton()
        Me.cborightmaskAlignment = New System.Windows.Forms.ComboBox()
        Me.optRightMaskOffset = New System.Windows.Forms.RadioButton()
        Me.cborightmaskcode = New System.Windows.Forms.ComboBox()
        Me.optRightMaskCode = New System.Windows.Forms.RadioButton()
        Me.txtdrightmaskoffset = New System.Windows.Forms.TextBox()
        Me.optRightMaskAlignment = New System.Windows.Forms.RadioButton()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.optNoPoint1 = New System.Windows.Forms.RadioButton()
        Me.cboLeftMaskAlignment = New System.Windows.Forms.ComboBox()
        Me.cboLeftMaskCode = New System.Windows.Forms.ComboBox()
        Me.txtdLeftMaskOffset = New System.Windows.Forms.TextBox()
        Me.optAlignmentPoint1 = New System.Windows.Forms.RadioButton()
        Me.optCodePoint1 = New System.Windows.Forms.RadioButton()
        Me.optOffsetPoint1 = New System.Windows.Forms.RadioButton()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdUpdateButtons = New System.Windows.Forms.Button()
        Me.frameDisplayControls2.SuspendLayout()
        Me.frameFigures6.SuspendLayout()
        Me.frameHeadings4.SuspendLayout()
        Me.FrameDataSource1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.frameRange3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.frameMerging8.SuspendLayout()
        CType(Me.flexMergeItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameLabelStylesMain5.SuspendLayout()
        Me.frameLabelStyles7.SuspendLayout()
        Me.frameLineControls15.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.frameplotoptions11.SuspendLayout()
        Me.frameFiltering12.SuspendLayout()
        Me.frameUseGroups10.SuspendLayout()
        Me.frameAddoffsetstogroups9.SuspendLayout()
        CType(Me.flexAddTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.frameXfalls13.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.frameMasking14.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameDisplayControls2
        '
        Me.frameDisplayControls2.Controls.Add(Me.chkSurfaceLabels)
        Me.frameDisplayControls2.Controls.Add(Me.cboLineLayer)
        Me.frameDisplayControls2.Controls.Add(Me.chkPlotBand)
        Me.frameDisplayControls2.Controls.Add(Me.chkDrawLines)
        Me.frameDisplayControls2.Controls.Add(Me.Label4)
        Me.frameDisplayControls2.Location = New System.Drawing.Point(12, 123)
        Me.frameDisplayControls2.Name = "frameDisplayControls2"
        Me.frameDisplayControls2.Size = New System.Drawing.Size(447, 86)
        Me.frameDisplayControls2.TabIndex = 0
        Me.frameDisplayControls2.TabStop = False
        Me.frameDisplayControls2.Text = "Display Controls"
        '
        'chkSurfaceLabels
        '
        Me.chkSurfaceLabels.AutoSize = True
        Me.chkSurfaceLabels.Checked = True
        Me.chkSurfaceLabels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSurfaceLabels.Location = New System.Drawing.Point(11, 65)
        Me.chkSurfaceLabels.Name = "chkSurfaceLabels"
        Me.chkSurfaceLabels.Size = New System.Drawing.Size(124, 17)
        Me.chkSurfaceLabels.TabIndex = 29
        Me.chkSurfaceLabels.Text = "Draw Section Labels"
        Me.chkSurfaceLabels.UseVisualStyleBackColor = True
        '
        'cboLineLayer
        '
        Me.cboLineLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineLayer.FormattingEnabled = True
        Me.cboLineLayer.Location = New System.Drawing.Point(183, 40)
        Me.cboLineLayer.Name = "cboLineLayer"
        Me.cboLineLayer.Size = New System.Drawing.Size(247, 21)
        Me.cboLineLayer.TabIndex = 2
        '
        'chkPlotBand
        '
        Me.chkPlotBand.AutoSize = True
        Me.chkPlotBand.Checked = True
        Me.chkPlotBand.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPlotBand.Location = New System.Drawing.Point(11, 19)
        Me.chkPlotBand.Name = "chkPlotBand"
        Me.chkPlotBand.Size = New System.Drawing.Size(79, 17)
        Me.chkPlotBand.TabIndex = 0
        Me.chkPlotBand.Text = "Draw Band"
        Me.chkPlotBand.UseVisualStyleBackColor = True
        '
        'chkDrawLines
        '
        Me.chkDrawLines.AutoSize = True
        Me.chkDrawLines.Checked = True
        Me.chkDrawLines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDrawLines.Location = New System.Drawing.Point(11, 42)
        Me.chkDrawLines.Name = "chkDrawLines"
        Me.chkDrawLines.Size = New System.Drawing.Size(113, 17)
        Me.chkDrawLines.TabIndex = 1
        Me.chkDrawLines.Text = "Draw Section Line"
        Me.chkDrawLines.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(135, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Layer"
        '
        'txtdEndChainage
        '
        Me.txtdEndChainage.Location = New System.Drawing.Point(340, 18)
        Me.txtdEndChainage.Name = "txtdEndChainage"
        Me.txtdEndChainage.Size = New System.Drawing.Size(90, 20)
        Me.txtdEndChainage.TabIndex = 4
        Me.txtdEndChainage.Visible = False
        '
        'txtdStartChainage
        '
        Me.txtdStartChainage.Location = New System.Drawing.Point(209, 18)
        Me.txtdStartChainage.Name = "txtdStartChainage"
        Me.txtdStartChainage.Size = New System.Drawing.Size(90, 20)
        Me.txtdStartChainage.TabIndex = 2
        Me.txtdStartChainage.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(308, 21)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(26, 13)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "End"
        Me.Label26.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(174, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Start"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Band Height Override"
        '
        'txtDBandHeight
        '
        Me.txtDBandHeight.Location = New System.Drawing.Point(144, 7)
        Me.txtDBandHeight.Name = "txtDBandHeight"
        Me.txtDBandHeight.Size = New System.Drawing.Size(74, 20)
        Me.txtDBandHeight.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 101)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(127, 13)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "Text Offset from Top Line"
        '
        'txtDCrankDistance
        '
        Me.txtDCrankDistance.Location = New System.Drawing.Point(173, 42)
        Me.txtDCrankDistance.Name = "txtDCrankDistance"
        Me.txtDCrankDistance.Size = New System.Drawing.Size(74, 20)
        Me.txtDCrankDistance.TabIndex = 3
        Me.txtDCrankDistance.Text = "0"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "In Band Crank Distance"
        '
        'txtdTextDistFromCrank
        '
        Me.txtdTextDistFromCrank.Location = New System.Drawing.Point(244, 98)
        Me.txtdTextDistFromCrank.Name = "txtdTextDistFromCrank"
        Me.txtdTextDistFromCrank.Size = New System.Drawing.Size(74, 20)
        Me.txtdTextDistFromCrank.TabIndex = 9
        Me.txtdTextDistFromCrank.Text = "1"
        '
        'frameFigures6
        '
        Me.frameFigures6.Controls.Add(Me.cboFiguresDecimal)
        Me.frameFigures6.Controls.Add(Me.Label11)
        Me.frameFigures6.Controls.Add(Me.cboFiguresStyle)
        Me.frameFigures6.Controls.Add(Me.Label12)
        Me.frameFigures6.Controls.Add(Me.cboFiguresLayer)
        Me.frameFigures6.Controls.Add(Me.Label13)
        Me.frameFigures6.Controls.Add(Me.Label14)
        Me.frameFigures6.Controls.Add(Me.txtdFiguresHeight)
        Me.frameFigures6.Controls.Add(Me.Label24)
        Me.frameFigures6.Controls.Add(Me.txtdTextDistFromCrank)
        Me.frameFigures6.Location = New System.Drawing.Point(4, 250)
        Me.frameFigures6.Name = "frameFigures6"
        Me.frameFigures6.Size = New System.Drawing.Size(353, 132)
        Me.frameFigures6.TabIndex = 3
        Me.frameFigures6.TabStop = False
        Me.frameFigures6.Text = "Band Text Display"
        '
        'cboFiguresDecimal
        '
        Me.cboFiguresDecimal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiguresDecimal.FormattingEnabled = True
        Me.cboFiguresDecimal.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboFiguresDecimal.Location = New System.Drawing.Point(244, 71)
        Me.cboFiguresDecimal.Name = "cboFiguresDecimal"
        Me.cboFiguresDecimal.Size = New System.Drawing.Size(74, 21)
        Me.cboFiguresDecimal.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Layer"
        '
        'cboFiguresStyle
        '
        Me.cboFiguresStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiguresStyle.FormattingEnabled = True
        Me.cboFiguresStyle.Location = New System.Drawing.Point(79, 45)
        Me.cboFiguresStyle.Name = "cboFiguresStyle"
        Me.cboFiguresStyle.Size = New System.Drawing.Size(239, 21)
        Me.cboFiguresStyle.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Text Style"
        '
        'cboFiguresLayer
        '
        Me.cboFiguresLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiguresLayer.FormattingEnabled = True
        Me.cboFiguresLayer.Location = New System.Drawing.Point(79, 19)
        Me.cboFiguresLayer.Name = "cboFiguresLayer"
        Me.cboFiguresLayer.Size = New System.Drawing.Size(239, 21)
        Me.cboFiguresLayer.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Text Height"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(188, 74)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 13)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Decimals"
        '
        'txtdFiguresHeight
        '
        Me.txtdFiguresHeight.Location = New System.Drawing.Point(79, 72)
        Me.txtdFiguresHeight.Name = "txtdFiguresHeight"
        Me.txtdFiguresHeight.Size = New System.Drawing.Size(74, 20)
        Me.txtdFiguresHeight.TabIndex = 5
        Me.txtdFiguresHeight.Text = "2.5"
        '
        'frameHeadings4
        '
        Me.frameHeadings4.Controls.Add(Me.Label6)
        Me.frameHeadings4.Controls.Add(Me.Label7)
        Me.frameHeadings4.Controls.Add(Me.Label8)
        Me.frameHeadings4.Controls.Add(Me.cboHeadingTextStyle)
        Me.frameHeadings4.Controls.Add(Me.Label9)
        Me.frameHeadings4.Controls.Add(Me.txtdHeadingHeight)
        Me.frameHeadings4.Controls.Add(Me.cboHeadingLayer)
        Me.frameHeadings4.Controls.Add(Me.Label10)
        Me.frameHeadings4.Controls.Add(Me.txtsHeadingLine1)
        Me.frameHeadings4.Controls.Add(Me.txtsHeadingLine2)
        Me.frameHeadings4.Location = New System.Drawing.Point(4, 33)
        Me.frameHeadings4.Name = "frameHeadings4"
        Me.frameHeadings4.Size = New System.Drawing.Size(353, 151)
        Me.frameHeadings4.TabIndex = 1
        Me.frameHeadings4.TabStop = False
        Me.frameHeadings4.Text = "Heading Display"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Line 1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Line 2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Layer"
        '
        'cboHeadingTextStyle
        '
        Me.cboHeadingTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingTextStyle.FormattingEnabled = True
        Me.cboHeadingTextStyle.Location = New System.Drawing.Point(79, 96)
        Me.cboHeadingTextStyle.Name = "cboHeadingTextStyle"
        Me.cboHeadingTextStyle.Size = New System.Drawing.Size(239, 21)
        Me.cboHeadingTextStyle.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 99)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Text Style"
        '
        'txtdHeadingHeight
        '
        Me.txtdHeadingHeight.Location = New System.Drawing.Point(79, 122)
        Me.txtdHeadingHeight.Name = "txtdHeadingHeight"
        Me.txtdHeadingHeight.Size = New System.Drawing.Size(74, 20)
        Me.txtdHeadingHeight.TabIndex = 9
        Me.txtdHeadingHeight.Text = "2.5"
        '
        'cboHeadingLayer
        '
        Me.cboHeadingLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingLayer.FormattingEnabled = True
        Me.cboHeadingLayer.Location = New System.Drawing.Point(79, 70)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.Size = New System.Drawing.Size(239, 21)
        Me.cboHeadingLayer.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 125)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Text Height"
        '
        'txtsHeadingLine1
        '
        Me.txtsHeadingLine1.Location = New System.Drawing.Point(79, 18)
        Me.txtsHeadingLine1.Name = "txtsHeadingLine1"
        Me.txtsHeadingLine1.Size = New System.Drawing.Size(239, 20)
        Me.txtsHeadingLine1.TabIndex = 1
        '
        'txtsHeadingLine2
        '
        Me.txtsHeadingLine2.Location = New System.Drawing.Point(79, 44)
        Me.txtsHeadingLine2.Name = "txtsHeadingLine2"
        Me.txtsHeadingLine2.Size = New System.Drawing.Size(239, 20)
        Me.txtsHeadingLine2.TabIndex = 3
        '
        'txtsBandName
        '
        Me.txtsBandName.Location = New System.Drawing.Point(120, 447)
        Me.txtsBandName.Name = "txtsBandName"
        Me.txtsBandName.Size = New System.Drawing.Size(240, 20)
        Me.txtsBandName.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 451)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Band Identifier"
        '
        'FrameDataSource1
        '
        Me.FrameDataSource1.Controls.Add(Me.cmdCodeLookUp)
        Me.FrameDataSource1.Controls.Add(Me.LblAdvancedSummary)
        Me.FrameDataSource1.Controls.Add(Me.cmdEditAdvanced)
        Me.FrameDataSource1.Controls.Add(Me.cboAdvancedType)
        Me.FrameDataSource1.Controls.Add(Me.optDataSourceAdvanced)
        Me.FrameDataSource1.Controls.Add(Me.cboStandardSelection)
        Me.FrameDataSource1.Controls.Add(Me.optDataSourceStandard)
        Me.FrameDataSource1.Location = New System.Drawing.Point(12, 15)
        Me.FrameDataSource1.Name = "FrameDataSource1"
        Me.FrameDataSource1.Size = New System.Drawing.Size(447, 108)
        Me.FrameDataSource1.TabIndex = 1
        Me.FrameDataSource1.TabStop = False
        Me.FrameDataSource1.Text = "Data Source"
        '
        'cmdCodeLookUp
        '
        Me.cmdCodeLookUp.Location = New System.Drawing.Point(305, 17)
        Me.cmdCodeLookUp.Name = "cmdCodeLookUp"
        Me.cmdCodeLookUp.Size = New System.Drawing.Size(125, 25)
        Me.cmdCodeLookUp.TabIndex = 2
        Me.cmdCodeLookUp.Text = "Set Code Names"
        Me.cmdCodeLookUp.UseVisualStyleBackColor = True
        '
        'LblAdvancedSummary
        '
        Me.LblAdvancedSummary.AutoSize = True
        Me.LblAdvancedSummary.Location = New System.Drawing.Point(101, 76)
        Me.LblAdvancedSummary.Name = "LblAdvancedSummary"
        Me.LblAdvancedSummary.Size = New System.Drawing.Size(39, 13)
        Me.LblAdvancedSummary.TabIndex = 6
        Me.LblAdvancedSummary.Text = "Label1"
        '
        'cmdEditAdvanced
        '
        Me.cmdEditAdvanced.Image = CType(resources.GetObject("cmdEditAdvanced.Image"), System.Drawing.Image)
        Me.cmdEditAdvanced.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEditAdvanced.Location = New System.Drawing.Point(305, 49)
        Me.cmdEditAdvanced.Name = "cmdEditAdvanced"
        Me.cmdEditAdvanced.Size = New System.Drawing.Size(125, 25)
        Me.cmdEditAdvanced.TabIndex = 5
        Me.cmdEditAdvanced.Text = "Configure Source"
        Me.cmdEditAdvanced.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEditAdvanced.UseVisualStyleBackColor = True
        '
        'cboAdvancedType
        '
        Me.cboAdvancedType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAdvancedType.FormattingEnabled = True
        Me.cboAdvancedType.Location = New System.Drawing.Point(104, 51)
        Me.cboAdvancedType.Name = "cboAdvancedType"
        Me.cboAdvancedType.Size = New System.Drawing.Size(195, 21)
        Me.cboAdvancedType.TabIndex = 4
        '
        'optDataSourceAdvanced
        '
        Me.optDataSourceAdvanced.AutoSize = True
        Me.optDataSourceAdvanced.Location = New System.Drawing.Point(11, 51)
        Me.optDataSourceAdvanced.Name = "optDataSourceAdvanced"
        Me.optDataSourceAdvanced.Size = New System.Drawing.Size(70, 17)
        Me.optDataSourceAdvanced.TabIndex = 3
        Me.optDataSourceAdvanced.Text = "Configure"
        Me.optDataSourceAdvanced.UseVisualStyleBackColor = True
        '
        'cboStandardSelection
        '
        Me.cboStandardSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStandardSelection.FormattingEnabled = True
        Me.cboStandardSelection.Location = New System.Drawing.Point(104, 19)
        Me.cboStandardSelection.Name = "cboStandardSelection"
        Me.cboStandardSelection.Size = New System.Drawing.Size(195, 21)
        Me.cboStandardSelection.TabIndex = 1
        '
        'optDataSourceStandard
        '
        Me.optDataSourceStandard.AutoSize = True
        Me.optDataSourceStandard.Checked = True
        Me.optDataSourceStandard.Location = New System.Drawing.Point(11, 19)
        Me.optDataSourceStandard.Name = "optDataSourceStandard"
        Me.optDataSourceStandard.Size = New System.Drawing.Size(68, 17)
        Me.optDataSourceStandard.TabIndex = 0
        Me.optDataSourceStandard.TabStop = True
        Me.optDataSourceStandard.Text = "Standard"
        Me.optDataSourceStandard.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(480, 519)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(98, 35)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(584, 519)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(98, 35)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(676, 507)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.frameRange3)
        Me.TabPage1.Controls.Add(Me.frameDisplayControls2)
        Me.TabPage1.Controls.Add(Me.FrameDataSource1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtsBandName)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(668, 481)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Basic Settings"
        '
        'frameRange3
        '
        Me.frameRange3.Controls.Add(Me.CheckBox1)
        Me.frameRange3.Controls.Add(Me.Label3)
        Me.frameRange3.Controls.Add(Me.Label26)
        Me.frameRange3.Controls.Add(Me.txtdEndChainage)
        Me.frameRange3.Controls.Add(Me.txtdStartChainage)
        Me.frameRange3.Location = New System.Drawing.Point(12, 215)
        Me.frameRange3.Name = "frameRange3"
        Me.frameRange3.Size = New System.Drawing.Size(447, 48)
        Me.frameRange3.TabIndex = 21
        Me.frameRange3.TabStop = False
        Me.frameRange3.Text = "Range"
        Me.frameRange3.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(11, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(99, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Plot Full Length"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.chkLineControl)
        Me.TabPage3.Controls.Add(Me.frameMerging8)
        Me.TabPage3.Controls.Add(Me.frameLabelStylesMain5)
        Me.TabPage3.Controls.Add(Me.frameHeadings4)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.txtDBandHeight)
        Me.TabPage3.Controls.Add(Me.frameLabelStyles7)
        Me.TabPage3.Controls.Add(Me.frameFigures6)
        Me.TabPage3.Controls.Add(Me.frameLineControls15)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(668, 481)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Band Controls"
        '
        'chkLineControl
        '
        Me.chkLineControl.AutoSize = True
        Me.chkLineControl.Location = New System.Drawing.Point(364, 365)
        Me.chkLineControl.Name = "chkLineControl"
        Me.chkLineControl.Size = New System.Drawing.Size(180, 17)
        Me.chkLineControl.TabIndex = 6
        Me.chkLineControl.Text = "Override band border line display"
        Me.chkLineControl.UseVisualStyleBackColor = True
        '
        'frameMerging8
        '
        Me.frameMerging8.Controls.Add(Me.flexMergeItems)
        Me.frameMerging8.Location = New System.Drawing.Point(364, 33)
        Me.frameMerging8.Name = "frameMerging8"
        Me.frameMerging8.Size = New System.Drawing.Size(299, 151)
        Me.frameMerging8.TabIndex = 5
        Me.frameMerging8.TabStop = False
        Me.frameMerging8.Text = "Merge Band (Heights Interpolated)"
        '
        'flexMergeItems
        '
        Me.flexMergeItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexMergeItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.flexMergeItems.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexMergeItems.Location = New System.Drawing.Point(6, 18)
        Me.flexMergeItems.Name = "flexMergeItems"
        Me.flexMergeItems.RowHeadersVisible = False
        Me.flexMergeItems.Size = New System.Drawing.Size(287, 124)
        Me.flexMergeItems.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Band Identifier"
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'frameLabelStylesMain5
        '
        Me.frameLabelStylesMain5.Controls.Add(Me.chkApplyLabelStyle)
        Me.frameLabelStylesMain5.Controls.Add(Me.cboLabelStyle)
        Me.frameLabelStylesMain5.Controls.Add(Me.cmdstartedit)
        Me.frameLabelStylesMain5.Location = New System.Drawing.Point(4, 191)
        Me.frameLabelStylesMain5.Name = "frameLabelStylesMain5"
        Me.frameLabelStylesMain5.Size = New System.Drawing.Size(353, 53)
        Me.frameLabelStylesMain5.TabIndex = 2
        Me.frameLabelStylesMain5.TabStop = False
        Me.frameLabelStylesMain5.Text = "Band Text Label Method"
        '
        'chkApplyLabelStyle
        '
        Me.chkApplyLabelStyle.AutoSize = True
        Me.chkApplyLabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApplyLabelStyle.Location = New System.Drawing.Point(6, 22)
        Me.chkApplyLabelStyle.Name = "chkApplyLabelStyle"
        Me.chkApplyLabelStyle.Size = New System.Drawing.Size(83, 17)
        Me.chkApplyLabelStyle.TabIndex = 0
        Me.chkApplyLabelStyle.Text = "Label Styles"
        Me.chkApplyLabelStyle.UseVisualStyleBackColor = True
        '
        'cboLabelStyle
        '
        Me.cboLabelStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabelStyle.DropDownWidth = 250
        Me.cboLabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLabelStyle.FormattingEnabled = True
        Me.cboLabelStyle.Location = New System.Drawing.Point(119, 19)
        Me.cboLabelStyle.Name = "cboLabelStyle"
        Me.cboLabelStyle.Size = New System.Drawing.Size(199, 21)
        Me.cboLabelStyle.TabIndex = 1
        '
        'cmdstartedit
        '
        Me.cmdstartedit.Image = CType(resources.GetObject("cmdstartedit.Image"), System.Drawing.Image)
        Me.cmdstartedit.Location = New System.Drawing.Point(319, 17)
        Me.cmdstartedit.Name = "cmdstartedit"
        Me.cmdstartedit.Size = New System.Drawing.Size(25, 25)
        Me.cmdstartedit.TabIndex = 2
        Me.cmdstartedit.UseVisualStyleBackColor = True
        '
        'frameLabelStyles7
        '
        Me.frameLabelStyles7.Controls.Add(Me.cmdLineLabelStyleEdit)
        Me.frameLabelStyles7.Controls.Add(Me.cboLineLabelStyle)
        Me.frameLabelStyles7.Controls.Add(Me.cmdLeftLabelStyleEdit)
        Me.frameLabelStyles7.Controls.Add(Me.cboLeftLabelStyle)
        Me.frameLabelStyles7.Controls.Add(Me.Label19)
        Me.frameLabelStyles7.Controls.Add(Me.Label18)
        Me.frameLabelStyles7.Location = New System.Drawing.Point(2, 388)
        Me.frameLabelStyles7.Name = "frameLabelStyles7"
        Me.frameLabelStyles7.Size = New System.Drawing.Size(355, 85)
        Me.frameLabelStyles7.TabIndex = 4
        Me.frameLabelStyles7.TabStop = False
        Me.frameLabelStyles7.Text = "Label Styles"
        '
        'cmdLineLabelStyleEdit
        '
        Me.cmdLineLabelStyleEdit.Image = CType(resources.GetObject("cmdLineLabelStyleEdit.Image"), System.Drawing.Image)
        Me.cmdLineLabelStyleEdit.Location = New System.Drawing.Point(321, 49)
        Me.cmdLineLabelStyleEdit.Name = "cmdLineLabelStyleEdit"
        Me.cmdLineLabelStyleEdit.Size = New System.Drawing.Size(25, 25)
        Me.cmdLineLabelStyleEdit.TabIndex = 26
        Me.cmdLineLabelStyleEdit.UseVisualStyleBackColor = True
        '
        'cboLineLabelStyle
        '
        Me.cboLineLabelStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineLabelStyle.DropDownWidth = 250
        Me.cboLineLabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLineLabelStyle.FormattingEnabled = True
        Me.cboLineLabelStyle.Location = New System.Drawing.Point(122, 51)
        Me.cboLineLabelStyle.Name = "cboLineLabelStyle"
        Me.cboLineLabelStyle.Size = New System.Drawing.Size(199, 21)
        Me.cboLineLabelStyle.TabIndex = 3
        '
        'cmdLeftLabelStyleEdit
        '
        Me.cmdLeftLabelStyleEdit.Image = CType(resources.GetObject("cmdLeftLabelStyleEdit.Image"), System.Drawing.Image)
        Me.cmdLeftLabelStyleEdit.Location = New System.Drawing.Point(321, 18)
        Me.cmdLeftLabelStyleEdit.Name = "cmdLeftLabelStyleEdit"
        Me.cmdLeftLabelStyleEdit.Size = New System.Drawing.Size(25, 25)
        Me.cmdLeftLabelStyleEdit.TabIndex = 24
        Me.cmdLeftLabelStyleEdit.UseVisualStyleBackColor = True
        '
        'cboLeftLabelStyle
        '
        Me.cboLeftLabelStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLeftLabelStyle.DropDownWidth = 250
        Me.cboLeftLabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLeftLabelStyle.FormattingEnabled = True
        Me.cboLeftLabelStyle.Location = New System.Drawing.Point(122, 20)
        Me.cboLeftLabelStyle.Name = "cboLeftLabelStyle"
        Me.cboLeftLabelStyle.Size = New System.Drawing.Size(199, 21)
        Me.cboLeftLabelStyle.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 55)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Line Labels"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Leftmost Label"
        '
        'frameLineControls15
        '
        Me.frameLineControls15.Controls.Add(Me.chkheadbottom)
        Me.frameLineControls15.Controls.Add(Me.chkBandBottom)
        Me.frameLineControls15.Controls.Add(Me.chkBandRight)
        Me.frameLineControls15.Controls.Add(Me.chkheadleft)
        Me.frameLineControls15.Controls.Add(Me.chkBandLeft)
        Me.frameLineControls15.Controls.Add(Me.GroupBox11)
        Me.frameLineControls15.Controls.Add(Me.chkheadright)
        Me.frameLineControls15.Controls.Add(Me.GroupBox10)
        Me.frameLineControls15.Location = New System.Drawing.Point(364, 388)
        Me.frameLineControls15.Name = "frameLineControls15"
        Me.frameLineControls15.Size = New System.Drawing.Size(299, 85)
        Me.frameLineControls15.TabIndex = 1
        Me.frameLineControls15.TabStop = False
        Me.frameLineControls15.Text = "Band Line Display"
        '
        'chkheadbottom
        '
        Me.chkheadbottom.AutoSize = True
        Me.chkheadbottom.Location = New System.Drawing.Point(63, 59)
        Me.chkheadbottom.Name = "chkheadbottom"
        Me.chkheadbottom.Size = New System.Drawing.Size(15, 14)
        Me.chkheadbottom.TabIndex = 2
        Me.chkheadbottom.UseVisualStyleBackColor = True
        '
        'chkBandBottom
        '
        Me.chkBandBottom.AutoSize = True
        Me.chkBandBottom.Location = New System.Drawing.Point(201, 59)
        Me.chkBandBottom.Name = "chkBandBottom"
        Me.chkBandBottom.Size = New System.Drawing.Size(15, 14)
        Me.chkBandBottom.TabIndex = 5
        Me.chkBandBottom.UseVisualStyleBackColor = True
        '
        'chkBandRight
        '
        Me.chkBandRight.AutoSize = True
        Me.chkBandRight.Location = New System.Drawing.Point(278, 38)
        Me.chkBandRight.Name = "chkBandRight"
        Me.chkBandRight.Size = New System.Drawing.Size(15, 14)
        Me.chkBandRight.TabIndex = 4
        Me.chkBandRight.UseVisualStyleBackColor = True
        '
        'chkheadleft
        '
        Me.chkheadleft.AutoSize = True
        Me.chkheadleft.Location = New System.Drawing.Point(6, 40)
        Me.chkheadleft.Name = "chkheadleft"
        Me.chkheadleft.Size = New System.Drawing.Size(15, 14)
        Me.chkheadleft.TabIndex = 0
        Me.chkheadleft.UseVisualStyleBackColor = True
        '
        'chkBandLeft
        '
        Me.chkBandLeft.AutoSize = True
        Me.chkBandLeft.Location = New System.Drawing.Point(128, 41)
        Me.chkBandLeft.Name = "chkBandLeft"
        Me.chkBandLeft.Size = New System.Drawing.Size(15, 14)
        Me.chkBandLeft.TabIndex = 3
        Me.chkBandLeft.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label31)
        Me.GroupBox11.Controls.Add(Me.chkBandTop)
        Me.GroupBox11.Location = New System.Drawing.Point(131, 21)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(153, 45)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label31.Location = New System.Drawing.Point(49, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(62, 13)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "Data Frame"
        '
        'chkBandTop
        '
        Me.chkBandTop.AutoSize = True
        Me.chkBandTop.Location = New System.Drawing.Point(70, 0)
        Me.chkBandTop.Name = "chkBandTop"
        Me.chkBandTop.Size = New System.Drawing.Size(15, 14)
        Me.chkBandTop.TabIndex = 0
        Me.chkBandTop.UseVisualStyleBackColor = True
        '
        'chkheadright
        '
        Me.chkheadright.AutoSize = True
        Me.chkheadright.Location = New System.Drawing.Point(112, 41)
        Me.chkheadright.Name = "chkheadright"
        Me.chkheadright.Size = New System.Drawing.Size(15, 14)
        Me.chkheadright.TabIndex = 1
        Me.chkheadright.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label30)
        Me.GroupBox10.Controls.Add(Me.chkheadtop)
        Me.GroupBox10.Location = New System.Drawing.Point(10, 21)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(110, 45)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label30.Location = New System.Drawing.Point(17, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Heading Frame"
        '
        'chkheadtop
        '
        Me.chkheadtop.AutoSize = True
        Me.chkheadtop.Location = New System.Drawing.Point(53, 0)
        Me.chkheadtop.Name = "chkheadtop"
        Me.chkheadtop.Size = New System.Drawing.Size(15, 14)
        Me.chkheadtop.TabIndex = 0
        Me.chkheadtop.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.frameplotoptions11)
        Me.TabPage2.Controls.Add(Me.frameFiltering12)
        Me.TabPage2.Controls.Add(Me.frameUseGroups10)
        Me.TabPage2.Controls.Add(Me.frameAddoffsetstogroups9)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(668, 481)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Offset Controls"
        '
        'frameplotoptions11
        '
        Me.frameplotoptions11.Controls.Add(Me.cboCrankSettings)
        Me.frameplotoptions11.Controls.Add(Me.Label28)
        Me.frameplotoptions11.Controls.Add(Me.Label25)
        Me.frameplotoptions11.Controls.Add(Me.txtDCrankDistance)
        Me.frameplotoptions11.Location = New System.Drawing.Point(6, 245)
        Me.frameplotoptions11.Name = "frameplotoptions11"
        Me.frameplotoptions11.Size = New System.Drawing.Size(377, 71)
        Me.frameplotoptions11.TabIndex = 2
        Me.frameplotoptions11.TabStop = False
        Me.frameplotoptions11.Text = "Text Crank Controls"
        '
        'cboCrankSettings
        '
        Me.cboCrankSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCrankSettings.DropDownWidth = 250
        Me.cboCrankSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCrankSettings.FormattingEnabled = True
        Me.cboCrankSettings.Items.AddRange(New Object() {"None", "MoveText", "Default"})
        Me.cboCrankSettings.Location = New System.Drawing.Point(173, 15)
        Me.cboCrankSettings.Name = "cboCrankSettings"
        Me.cboCrankSettings.Size = New System.Drawing.Size(141, 21)
        Me.cboCrankSettings.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(95, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Text Crank Setting"
        '
        'frameFiltering12
        '
        Me.frameFiltering12.Controls.Add(Me.cboProcessing)
        Me.frameFiltering12.Controls.Add(Me.Label16)
        Me.frameFiltering12.Controls.Add(Me.txtdHeightDifference)
        Me.frameFiltering12.Controls.Add(Me.chkHeightDifference)
        Me.frameFiltering12.Controls.Add(Me.txtdMinimumDistance)
        Me.frameFiltering12.Controls.Add(Me.txtdChordOffset)
        Me.frameFiltering12.Controls.Add(Me.txtdGradeBreak)
        Me.frameFiltering12.Controls.Add(Me.Label15)
        Me.frameFiltering12.Controls.Add(Me.Label17)
        Me.frameFiltering12.Controls.Add(Me.chkMinDist)
        Me.frameFiltering12.Controls.Add(Me.chkChordOffset)
        Me.frameFiltering12.Controls.Add(Me.chkGradeBreak)
        Me.frameFiltering12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameFiltering12.Location = New System.Drawing.Point(6, 322)
        Me.frameFiltering12.Name = "frameFiltering12"
        Me.frameFiltering12.Size = New System.Drawing.Size(377, 153)
        Me.frameFiltering12.TabIndex = 3
        Me.frameFiltering12.TabStop = False
        Me.frameFiltering12.Text = "Offset Filtering for Plotting"
        '
        'cboProcessing
        '
        Me.cboProcessing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProcessing.FormattingEnabled = True
        Me.cboProcessing.Location = New System.Drawing.Point(173, 124)
        Me.cboProcessing.Name = "cboProcessing"
        Me.cboProcessing.Size = New System.Drawing.Size(149, 21)
        Me.cboProcessing.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(25, 127)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(116, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Direction of Processing"
        '
        'txtdHeightDifference
        '
        Me.txtdHeightDifference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdHeightDifference.Location = New System.Drawing.Point(173, 48)
        Me.txtdHeightDifference.Name = "txtdHeightDifference"
        Me.txtdHeightDifference.Size = New System.Drawing.Size(77, 20)
        Me.txtdHeightDifference.TabIndex = 3
        '
        'chkHeightDifference
        '
        Me.chkHeightDifference.AutoSize = True
        Me.chkHeightDifference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHeightDifference.Location = New System.Drawing.Point(28, 50)
        Me.chkHeightDifference.Name = "chkHeightDifference"
        Me.chkHeightDifference.Size = New System.Drawing.Size(109, 17)
        Me.chkHeightDifference.TabIndex = 2
        Me.chkHeightDifference.Text = "Height Difference"
        Me.chkHeightDifference.UseVisualStyleBackColor = True
        '
        'txtdMinimumDistance
        '
        Me.txtdMinimumDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdMinimumDistance.Location = New System.Drawing.Point(173, 73)
        Me.txtdMinimumDistance.Name = "txtdMinimumDistance"
        Me.txtdMinimumDistance.Size = New System.Drawing.Size(77, 20)
        Me.txtdMinimumDistance.TabIndex = 5
        '
        'txtdChordOffset
        '
        Me.txtdChordOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdChordOffset.Location = New System.Drawing.Point(173, 98)
        Me.txtdChordOffset.Name = "txtdChordOffset"
        Me.txtdChordOffset.Size = New System.Drawing.Size(77, 20)
        Me.txtdChordOffset.TabIndex = 7
        '
        'txtdGradeBreak
        '
        Me.txtdGradeBreak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdGradeBreak.Location = New System.Drawing.Point(173, 23)
        Me.txtdGradeBreak.Name = "txtdGradeBreak"
        Me.txtdGradeBreak.Size = New System.Drawing.Size(77, 20)
        Me.txtdGradeBreak.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(216, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(122, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "(In order of computation)"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(19, 115)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(0, 13)
        Me.Label17.TabIndex = 3
        '
        'chkMinDist
        '
        Me.chkMinDist.AutoSize = True
        Me.chkMinDist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMinDist.Location = New System.Drawing.Point(28, 75)
        Me.chkMinDist.Name = "chkMinDist"
        Me.chkMinDist.Size = New System.Drawing.Size(98, 17)
        Me.chkMinDist.TabIndex = 4
        Me.chkMinDist.Text = "Minimum Offset"
        Me.chkMinDist.UseVisualStyleBackColor = True
        '
        'chkChordOffset
        '
        Me.chkChordOffset.AutoSize = True
        Me.chkChordOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChordOffset.Location = New System.Drawing.Point(28, 100)
        Me.chkChordOffset.Name = "chkChordOffset"
        Me.chkChordOffset.Size = New System.Drawing.Size(140, 17)
        Me.chkChordOffset.TabIndex = 6
        Me.chkChordOffset.Text = "Chord Height Difference"
        Me.chkChordOffset.UseVisualStyleBackColor = True
        '
        'chkGradeBreak
        '
        Me.chkGradeBreak.AutoSize = True
        Me.chkGradeBreak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGradeBreak.Location = New System.Drawing.Point(28, 25)
        Me.chkGradeBreak.Name = "chkGradeBreak"
        Me.chkGradeBreak.Size = New System.Drawing.Size(103, 17)
        Me.chkGradeBreak.TabIndex = 0
        Me.chkGradeBreak.Text = "Grade Break (%)"
        Me.chkGradeBreak.UseVisualStyleBackColor = True
        '
        'frameUseGroups10
        '
        Me.frameUseGroups10.Controls.Add(Me.optNothing)
        Me.frameUseGroups10.Controls.Add(Me.cboUseThisOffsetGroup)
        Me.frameUseGroups10.Controls.Add(Me.optJustALine)
        Me.frameUseGroups10.Controls.Add(Me.Label29)
        Me.frameUseGroups10.Controls.Add(Me.optInterpolateALL)
        Me.frameUseGroups10.Location = New System.Drawing.Point(6, 120)
        Me.frameUseGroups10.Name = "frameUseGroups10"
        Me.frameUseGroups10.Size = New System.Drawing.Size(377, 119)
        Me.frameUseGroups10.TabIndex = 1
        Me.frameUseGroups10.TabStop = False
        Me.frameUseGroups10.Text = "Offset Controls"
        '
        'optNothing
        '
        Me.optNothing.AutoSize = True
        Me.optNothing.Location = New System.Drawing.Point(109, 69)
        Me.optNothing.Name = "optNothing"
        Me.optNothing.Size = New System.Drawing.Size(241, 17)
        Me.optNothing.TabIndex = 3
        Me.optNothing.Text = "Show Offsets for this band only (ignore Group)"
        Me.optNothing.UseVisualStyleBackColor = True
        '
        'cboUseThisOffsetGroup
        '
        Me.cboUseThisOffsetGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUseThisOffsetGroup.FormattingEnabled = True
        Me.cboUseThisOffsetGroup.Location = New System.Drawing.Point(109, 19)
        Me.cboUseThisOffsetGroup.Name = "cboUseThisOffsetGroup"
        Me.cboUseThisOffsetGroup.Size = New System.Drawing.Size(260, 21)
        Me.cboUseThisOffsetGroup.TabIndex = 1
        '
        'optJustALine
        '
        Me.optJustALine.AutoSize = True
        Me.optJustALine.Location = New System.Drawing.Point(109, 92)
        Me.optJustALine.Name = "optJustALine"
        Me.optJustALine.Size = New System.Drawing.Size(240, 17)
        Me.optJustALine.TabIndex = 4
        Me.optJustALine.Text = "Show a line only for Offsets not from this band"
        Me.optJustALine.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 22)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(67, 13)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Offset Group"
        '
        'optInterpolateALL
        '
        Me.optInterpolateALL.AutoSize = True
        Me.optInterpolateALL.Checked = True
        Me.optInterpolateALL.Location = New System.Drawing.Point(109, 46)
        Me.optInterpolateALL.Name = "optInterpolateALL"
        Me.optInterpolateALL.Size = New System.Drawing.Size(248, 17)
        Me.optInterpolateALL.TabIndex = 2
        Me.optInterpolateALL.TabStop = True
        Me.optInterpolateALL.Text = "Show all Offsets from the selected Offset Group"
        Me.optInterpolateALL.UseVisualStyleBackColor = True
        '
        'frameAddoffsetstogroups9
        '
        Me.frameAddoffsetstogroups9.Controls.Add(Me.flexAddTo)
        Me.frameAddoffsetstogroups9.Location = New System.Drawing.Point(6, 6)
        Me.frameAddoffsetstogroups9.Name = "frameAddoffsetstogroups9"
        Me.frameAddoffsetstogroups9.Size = New System.Drawing.Size(377, 108)
        Me.frameAddoffsetstogroups9.TabIndex = 0
        Me.frameAddoffsetstogroups9.TabStop = False
        Me.frameAddoffsetstogroups9.Text = "Add Band Offsets to Groups"
        '
        'flexAddTo
        '
        Me.flexAddTo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexAddTo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2})
        Me.flexAddTo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexAddTo.Location = New System.Drawing.Point(17, 19)
        Me.flexAddTo.Name = "flexAddTo"
        Me.flexAddTo.RowHeadersVisible = False
        Me.flexAddTo.Size = New System.Drawing.Size(352, 78)
        Me.flexAddTo.TabIndex = 0
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Group to Add"
        Me.Column2.Name = "Column2"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(668, 481)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Section Labels"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblSection)
        Me.GroupBox1.Controls.Add(Me.cmdSUrfaceLabelStyle)
        Me.GroupBox1.Controls.Add(Me.chkShowXFalls)
        Me.GroupBox1.Controls.Add(Me.frameXfalls13)
        Me.GroupBox1.Controls.Add(Me.cboSUrfaceLabelStyle)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(393, 475)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        '
        'lblSection
        '
        Me.lblSection.AutoSize = True
        Me.lblSection.Location = New System.Drawing.Point(6, 16)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(98, 13)
        Me.lblSection.TabIndex = 27
        Me.lblSection.Text = "Section Label Style"
        '
        'cmdSUrfaceLabelStyle
        '
        Me.cmdSUrfaceLabelStyle.Image = CType(resources.GetObject("cmdSUrfaceLabelStyle.Image"), System.Drawing.Image)
        Me.cmdSUrfaceLabelStyle.Location = New System.Drawing.Point(359, 11)
        Me.cmdSUrfaceLabelStyle.Name = "cmdSUrfaceLabelStyle"
        Me.cmdSUrfaceLabelStyle.Size = New System.Drawing.Size(25, 25)
        Me.cmdSUrfaceLabelStyle.TabIndex = 1
        Me.cmdSUrfaceLabelStyle.UseVisualStyleBackColor = True
        '
        'chkShowXFalls
        '
        Me.chkShowXFalls.AutoSize = True
        Me.chkShowXFalls.Location = New System.Drawing.Point(9, 49)
        Me.chkShowXFalls.Name = "chkShowXFalls"
        Me.chkShowXFalls.Size = New System.Drawing.Size(106, 17)
        Me.chkShowXFalls.TabIndex = 0
        Me.chkShowXFalls.Text = "Show Cross Falls"
        Me.chkShowXFalls.UseVisualStyleBackColor = True
        '
        'frameXfalls13
        '
        Me.frameXfalls13.Controls.Add(Me.GroupBox2)
        Me.frameXfalls13.Controls.Add(Me.chkRemoveTrailingDecimal)
        Me.frameXfalls13.Controls.Add(Me.chkRemoveTrailingZeros)
        Me.frameXfalls13.Controls.Add(Me.Label32)
        Me.frameXfalls13.Controls.Add(Me.txtdxfallmax)
        Me.frameXfalls13.Controls.Add(Me.cboxfalldecimals)
        Me.frameXfalls13.Controls.Add(Me.cboxfalltextstyle)
        Me.frameXfalls13.Controls.Add(Me.cboxfalltextlayer)
        Me.frameXfalls13.Controls.Add(Me.txtdxfallheight)
        Me.frameXfalls13.Controls.Add(Me.Label1)
        Me.frameXfalls13.Controls.Add(Me.Label20)
        Me.frameXfalls13.Controls.Add(Me.Label21)
        Me.frameXfalls13.Controls.Add(Me.Label22)
        Me.frameXfalls13.Controls.Add(Me.Label23)
        Me.frameXfalls13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.frameXfalls13.Location = New System.Drawing.Point(3, 72)
        Me.frameXfalls13.Name = "frameXfalls13"
        Me.frameXfalls13.Size = New System.Drawing.Size(387, 400)
        Me.frameXfalls13.TabIndex = 2
        Me.frameXfalls13.TabStop = False
        Me.frameXfalls13.Text = "Cross Fall Display"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboMidPointText)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.cboFlagSetting)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.cboXfallCodesLinesExtents)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.optAverage)
        Me.GroupBox2.Controls.Add(Me.optMidPoint)
        Me.GroupBox2.Controls.Add(Me.optXFallNormal)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(3, 188)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 209)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Crossfall Calculation Controls"
        Me.GroupBox2.Visible = False
        '
        'cboMidPointText
        '
        Me.cboMidPointText.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMidPointText.FormattingEnabled = True
        Me.cboMidPointText.Location = New System.Drawing.Point(161, 123)
        Me.cboMidPointText.Name = "cboMidPointText"
        Me.cboMidPointText.Size = New System.Drawing.Size(197, 21)
        Me.cboMidPointText.TabIndex = 29
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(15, 126)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(74, 13)
        Me.Label27.TabIndex = 30
        Me.Label27.Text = "Mid Text Style"
        '
        'cboFlagSetting
        '
        Me.cboFlagSetting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFlagSetting.FormattingEnabled = True
        Me.cboFlagSetting.Location = New System.Drawing.Point(161, 154)
        Me.cboFlagSetting.Name = "cboFlagSetting"
        Me.cboFlagSetting.Size = New System.Drawing.Size(127, 21)
        Me.cboFlagSetting.TabIndex = 42
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(15, 158)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(135, 13)
        Me.Label35.TabIndex = 41
        Me.Label35.Text = "Apply Plot Status on Codes"
        '
        'cboXfallCodesLinesExtents
        '
        Me.cboXfallCodesLinesExtents.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboXfallCodesLinesExtents.FormattingEnabled = True
        Me.cboXfallCodesLinesExtents.Location = New System.Drawing.Point(161, 96)
        Me.cboXfallCodesLinesExtents.Name = "cboXfallCodesLinesExtents"
        Me.cboXfallCodesLinesExtents.Size = New System.Drawing.Size(197, 21)
        Me.cboXfallCodesLinesExtents.TabIndex = 21
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(17, 102)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(138, 13)
        Me.Label33.TabIndex = 20
        Me.Label33.Text = "Display Slope Line on Layer"
        '
        'optAverage
        '
        Me.optAverage.AutoSize = True
        Me.optAverage.Location = New System.Drawing.Point(20, 71)
        Me.optAverage.Name = "optAverage"
        Me.optAverage.Size = New System.Drawing.Size(173, 17)
        Me.optAverage.TabIndex = 2
        Me.optAverage.Text = "Average Slope Between Codes"
        Me.optAverage.UseVisualStyleBackColor = True
        '
        'optMidPoint
        '
        Me.optMidPoint.AutoSize = True
        Me.optMidPoint.Location = New System.Drawing.Point(20, 48)
        Me.optMidPoint.Name = "optMidPoint"
        Me.optMidPoint.Size = New System.Drawing.Size(142, 17)
        Me.optMidPoint.TabIndex = 1
        Me.optMidPoint.Text = "Midpoint between Codes"
        Me.optMidPoint.UseVisualStyleBackColor = True
        '
        'optXFallNormal
        '
        Me.optXFallNormal.AutoSize = True
        Me.optXFallNormal.Checked = True
        Me.optXFallNormal.Location = New System.Drawing.Point(20, 25)
        Me.optXFallNormal.Name = "optXFallNormal"
        Me.optXFallNormal.Size = New System.Drawing.Size(271, 17)
        Me.optXFallNormal.TabIndex = 0
        Me.optXFallNormal.TabStop = True
        Me.optXFallNormal.Text = "Default is used - Midpoint Between All Grade Breaks"
        Me.optXFallNormal.UseVisualStyleBackColor = True
        '
        'chkRemoveTrailingDecimal
        '
        Me.chkRemoveTrailingDecimal.AutoSize = True
        Me.chkRemoveTrailingDecimal.Location = New System.Drawing.Point(6, 165)
        Me.chkRemoveTrailingDecimal.Name = "chkRemoveTrailingDecimal"
        Me.chkRemoveTrailingDecimal.Size = New System.Drawing.Size(144, 17)
        Me.chkRemoveTrailingDecimal.TabIndex = 38
        Me.chkRemoveTrailingDecimal.Text = "Remove Trailing Decimal"
        Me.chkRemoveTrailingDecimal.UseVisualStyleBackColor = True
        '
        'chkRemoveTrailingZeros
        '
        Me.chkRemoveTrailingZeros.AutoSize = True
        Me.chkRemoveTrailingZeros.Location = New System.Drawing.Point(6, 140)
        Me.chkRemoveTrailingZeros.Name = "chkRemoveTrailingZeros"
        Me.chkRemoveTrailingZeros.Size = New System.Drawing.Size(133, 17)
        Me.chkRemoveTrailingZeros.TabIndex = 28
        Me.chkRemoveTrailingZeros.Text = "Remove Trailing Zeros"
        Me.chkRemoveTrailingZeros.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(352, 108)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(15, 13)
        Me.Label32.TabIndex = 36
        Me.Label32.Text = "%"
        '
        'txtdxfallmax
        '
        Me.txtdxfallmax.Location = New System.Drawing.Point(275, 114)
        Me.txtdxfallmax.Name = "txtdxfallmax"
        Me.txtdxfallmax.Size = New System.Drawing.Size(74, 20)
        Me.txtdxfallmax.TabIndex = 5
        Me.txtdxfallmax.Text = "10"
        '
        'cboxfalldecimals
        '
        Me.cboxfalldecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxfalldecimals.FormattingEnabled = True
        Me.cboxfalldecimals.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboxfalldecimals.Location = New System.Drawing.Point(275, 78)
        Me.cboxfalldecimals.Name = "cboxfalldecimals"
        Me.cboxfalldecimals.Size = New System.Drawing.Size(74, 21)
        Me.cboxfalldecimals.TabIndex = 4
        '
        'cboxfalltextstyle
        '
        Me.cboxfalltextstyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxfalltextstyle.FormattingEnabled = True
        Me.cboxfalltextstyle.Location = New System.Drawing.Point(110, 52)
        Me.cboxfalltextstyle.Name = "cboxfalltextstyle"
        Me.cboxfalltextstyle.Size = New System.Drawing.Size(239, 21)
        Me.cboxfalltextstyle.TabIndex = 2
        '
        'cboxfalltextlayer
        '
        Me.cboxfalltextlayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxfalltextlayer.FormattingEnabled = True
        Me.cboxfalltextlayer.Location = New System.Drawing.Point(110, 25)
        Me.cboxfalltextlayer.Name = "cboxfalltextlayer"
        Me.cboxfalltextlayer.Size = New System.Drawing.Size(239, 21)
        Me.cboxfalltextlayer.TabIndex = 1
        '
        'txtdxfallheight
        '
        Me.txtdxfallheight.Location = New System.Drawing.Point(110, 79)
        Me.txtdxfallheight.Name = "txtdxfallheight"
        Me.txtdxfallheight.Size = New System.Drawing.Size(74, 20)
        Me.txtdxfallheight.TabIndex = 3
        Me.txtdxfallheight.Text = "2.5"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(230, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Display as a slope (1:X) when crossfall exceeds"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(210, 82)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(50, 13)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Decimals"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 82)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 13)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Text Height"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 55)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "Text Style"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 28)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(33, 13)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Layer"
        '
        'cboSUrfaceLabelStyle
        '
        Me.cboSUrfaceLabelStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSUrfaceLabelStyle.DropDownWidth = 250
        Me.cboSUrfaceLabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSUrfaceLabelStyle.FormattingEnabled = True
        Me.cboSUrfaceLabelStyle.Location = New System.Drawing.Point(119, 13)
        Me.cboSUrfaceLabelStyle.Name = "cboSUrfaceLabelStyle"
        Me.cboSUrfaceLabelStyle.Size = New System.Drawing.Size(239, 21)
        Me.cboSUrfaceLabelStyle.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.frameMasking14)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(668, 481)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Masking"
        '
        'frameMasking14
        '
        Me.frameMasking14.Controls.Add(Me.optNoMasking)
        Me.frameMasking14.Controls.Add(Me.optDeleteInbetween)
        Me.frameMasking14.Controls.Add(Me.optToLeftRight)
        Me.frameMasking14.Controls.Add(Me.GroupBox16)
        Me.frameMasking14.Controls.Add(Me.GroupBox15)
        Me.frameMasking14.Location = New System.Drawing.Point(12, 12)
        Me.frameMasking14.Name = "frameMasking14"
        Me.frameMasking14.Size = New System.Drawing.Size(537, 439)
        Me.frameMasking14.TabIndex = 0
        Me.frameMasking14.TabStop = False
        '
        'optNoMasking
        '
        Me.optNoMasking.AutoSize = True
        Me.optNoMasking.Checked = True
        Me.optNoMasking.Location = New System.Drawing.Point(22, 27)
        Me.optNoMasking.Name = "optNoMasking"
        Me.optNoMasking.Size = New System.Drawing.Size(82, 17)
        Me.optNoMasking.TabIndex = 0
        Me.optNoMasking.TabStop = True
        Me.optNoMasking.Text = "No Masking"
        Me.optNoMasking.UseVisualStyleBackColor = True
        '
        'optDeleteInbetween
        '
        Me.optDeleteInbetween.AutoSize = True
        Me.optDeleteInbetween.Location = New System.Drawing.Point(22, 50)
        Me.optDeleteInbetween.Name = "optDeleteInbetween"
        Me.optDeleteInbetween.Size = New System.Drawing.Size(201, 17)
        Me.optDeleteInbetween.TabIndex = 4
        Me.optDeleteInbetween.Text = "Delete inbetween Point 1 and Point 2"
        Me.optDeleteInbetween.UseVisualStyleBackColor = True
        '
        'optToLeftRight
        '
        Me.optToLeftRight.AutoSize = True
        Me.optToLeftRight.Location = New System.Drawing.Point(22, 73)
        Me.optToLeftRight.Name = "optToLeftRight"
        Me.optToLeftRight.Size = New System.Drawing.Size(236, 17)
        Me.optToLeftRight.TabIndex = 1
        Me.optToLeftRight.Text = "Delete to Left of Point1 AND Right of Point 2"
        Me.optToLeftRight.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.optrightmaskNoPoint2)
        Me.GroupBox16.Controls.Add(Me.cborightmaskAlignment)
        Me.GroupBox16.Controls.Add(Me.optRightMaskOffset)
        Me.GroupBox16.Controls.Add(Me.cborightmaskcode)
        Me.GroupBox16.Controls.Add(Me.optRightMaskCode)
        Me.GroupBox16.Controls.Add(Me.txtdrightmaskoffset)
        Me.GroupBox16.Controls.Add(Me.optRightMaskAlignment)
        Me.GroupBox16.Location = New System.Drawing.Point(22, 263)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(500, 163)
        Me.GroupBox16.TabIndex = 4
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Point2"
        '
        'optrightmaskNoPoint2
        '
        Me.optrightmaskNoPoint2.AutoSize = True
        Me.optrightmaskNoPoint2.Checked = True
        Me.optrightmaskNoPoint2.Location = New System.Drawing.Point(22, 36)
        Me.optrightmaskNoPoint2.Name = "optrightmaskNoPoint2"
        Me.optrightmaskNoPoint2.Size = New System.Drawing.Size(75, 17)
        Me.optrightmaskNoPoint2.TabIndex = 0
        Me.optrightmaskNoPoint2.TabStop = True
        Me.optrightmaskNoPoint2.Text = "No Point 2"
        Me.optrightmaskNoPoint2.UseVisualStyleBackColor = True
        '
        'cborightmaskAlignment
        '
        Me.cborightmaskAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cborightmaskAlignment.FormattingEnabled = True
        Me.cborightmaskAlignment.Location = New System.Drawing.Point(122, 127)
        Me.cborightmaskAlignment.Name = "cborightmaskAlignment"
        Me.cborightmaskAlignment.Size = New System.Drawing.Size(356, 21)
        Me.cborightmaskAlignment.TabIndex = 6
        '
        'optRightMaskOffset
        '
        Me.optRightMaskOffset.AutoSize = True
        Me.optRightMaskOffset.Location = New System.Drawing.Point(22, 67)
        Me.optRightMaskOffset.Name = "optRightMaskOffset"
        Me.optRightMaskOffset.Size = New System.Drawing.Size(53, 17)
        Me.optRightMaskOffset.TabIndex = 1
        Me.optRightMaskOffset.Text = "Offset"
        Me.optRightMaskOffset.UseVisualStyleBackColor = True
        '
        'cborightmaskcode
        '
        Me.cborightmaskcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cborightmaskcode.FormattingEnabled = True
        Me.cborightmaskcode.Location = New System.Drawing.Point(122, 96)
        Me.cborightmaskcode.Name = "cborightmaskcode"
        Me.cborightmaskcode.Size = New System.Drawing.Size(93, 21)
        Me.cborightmaskcode.TabIndex = 4
        '
        'optRightMaskCode
        '
        Me.optRightMaskCode.AutoSize = True
        Me.optRightMaskCode.Location = New System.Drawing.Point(22, 98)
        Me.optRightMaskCode.Name = "optRightMaskCode"
        Me.optRightMaskCode.Size = New System.Drawing.Size(50, 17)
        Me.optRightMaskCode.TabIndex = 3
        Me.optRightMaskCode.Text = "Code"
        Me.optRightMaskCode.UseVisualStyleBackColor = True
        '
        'txtdrightmaskoffset
        '
        Me.txtdrightmaskoffset.Location = New System.Drawing.Point(122, 65)
        Me.txtdrightmaskoffset.Name = "txtdrightmaskoffset"
        Me.txtdrightmaskoffset.Size = New System.Drawing.Size(97, 20)
        Me.txtdrightmaskoffset.TabIndex = 2
        '
        'optRightMaskAlignment
        '
        Me.optRightMaskAlignment.AutoSize = True
        Me.optRightMaskAlignment.Location = New System.Drawing.Point(22, 129)
        Me.optRightMaskAlignment.Name = "optRightMaskAlignment"
        Me.optRightMaskAlignment.Size = New System.Drawing.Size(71, 17)
        Me.optRightMaskAlignment.TabIndex = 5
        Me.optRightMaskAlignment.Text = "Alignment"
        Me.optRightMaskAlignment.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.optNoPoint1)
        Me.GroupBox15.Controls.Add(Me.cboLeftMaskAlignment)
        Me.GroupBox15.Controls.Add(Me.cboLeftMaskCode)
        Me.GroupBox15.Controls.Add(Me.txtdLeftMaskOffset)
        Me.GroupBox15.Controls.Add(Me.optAlignmentPoint1)
        Me.GroupBox15.Controls.Add(Me.optCodePoint1)
        Me.GroupBox15.Controls.Add(Me.optOffsetPoint1)
        Me.GroupBox15.Location = New System.Drawing.Point(22, 102)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(500, 155)
        Me.GroupBox15.TabIndex = 3
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Point1"
        '
        'optNoPoint1
        '
        Me.optNoPoint1.AutoSize = True
        Me.optNoPoint1.Checked = True
        Me.optNoPoint1.Location = New System.Drawing.Point(22, 30)
        Me.optNoPoint1.Name = "optNoPoint1"
        Me.optNoPoint1.Size = New System.Drawing.Size(75, 17)
        Me.optNoPoint1.TabIndex = 0
        Me.optNoPoint1.TabStop = True
        Me.optNoPoint1.Text = "No Point 1"
        Me.optNoPoint1.UseVisualStyleBackColor = True
        '
        'cboLeftMaskAlignment
        '
        Me.cboLeftMaskAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLeftMaskAlignment.FormattingEnabled = True
        Me.cboLeftMaskAlignment.Location = New System.Drawing.Point(122, 121)
        Me.cboLeftMaskAlignment.Name = "cboLeftMaskAlignment"
        Me.cboLeftMaskAlignment.Size = New System.Drawing.Size(356, 21)
        Me.cboLeftMaskAlignment.TabIndex = 6
        '
        'cboLeftMaskCode
        '
        Me.cboLeftMaskCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLeftMaskCode.FormattingEnabled = True
        Me.cboLeftMaskCode.Location = New System.Drawing.Point(122, 90)
        Me.cboLeftMaskCode.Name = "cboLeftMaskCode"
        Me.cboLeftMaskCode.Size = New System.Drawing.Size(93, 21)
        Me.cboLeftMaskCode.TabIndex = 4
        '
        'txtdLeftMaskOffset
        '
        Me.txtdLeftMaskOffset.Location = New System.Drawing.Point(122, 59)
        Me.txtdLeftMaskOffset.Name = "txtdLeftMaskOffset"
        Me.txtdLeftMaskOffset.Size = New System.Drawing.Size(97, 20)
        Me.txtdLeftMaskOffset.TabIndex = 2
        '
        'optAlignmentPoint1
        '
        Me.optAlignmentPoint1.AutoSize = True
        Me.optAlignmentPoint1.Location = New System.Drawing.Point(22, 123)
        Me.optAlignmentPoint1.Name = "optAlignmentPoint1"
        Me.optAlignmentPoint1.Size = New System.Drawing.Size(71, 17)
        Me.optAlignmentPoint1.TabIndex = 5
        Me.optAlignmentPoint1.Text = "Alignment"
        Me.optAlignmentPoint1.UseVisualStyleBackColor = True
        '
        'optCodePoint1
        '
        Me.optCodePoint1.AutoSize = True
        Me.optCodePoint1.Location = New System.Drawing.Point(22, 92)
        Me.optCodePoint1.Name = "optCodePoint1"
        Me.optCodePoint1.Size = New System.Drawing.Size(50, 17)
        Me.optCodePoint1.TabIndex = 3
        Me.optCodePoint1.Text = "Code"
        Me.optCodePoint1.UseVisualStyleBackColor = True
        '
        'optOffsetPoint1
        '
        Me.optOffsetPoint1.AutoSize = True
        Me.optOffsetPoint1.Location = New System.Drawing.Point(22, 61)
        Me.optOffsetPoint1.Name = "optOffsetPoint1"
        Me.optOffsetPoint1.Size = New System.Drawing.Size(53, 17)
        Me.optOffsetPoint1.TabIndex = 1
        Me.optOffsetPoint1.Text = "Offset"
        Me.optOffsetPoint1.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(6, 519)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(98, 35)
        Me.cmdUpdate.TabIndex = 1
        Me.cmdUpdate.Text = "Apply"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdUpdateButtons
        '
        Me.cmdUpdateButtons.Location = New System.Drawing.Point(258, 519)
        Me.cmdUpdateButtons.Name = "cmdUpdateButtons"
        Me.cmdUpdateButtons.Size = New System.Drawing.Size(98, 35)
        Me.cmdUpdateButtons.TabIndex = 4
        Me.cmdUpdateButtons.Text = "Update Controls"
        Me.cmdUpdateButtons.UseVisualStyleBackColor = True
        Me.cmdUpdateButtons.Visible = False
        '
        'frmXsectPlotUniversalBand
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(687, 559)
        Me.Controls.Add(Me.cmdUpdateButtons)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectPlotUniversalBand"
        Me.Text = "Create Band"
        Me.TopMost = True
        Me.frameDisplayControls2.ResumeLayout(False)
        Me.frameDisplayControls2.PerformLayout()
        Me.frameFigures6.ResumeLayout(False)
        Me.frameFigures6.PerformLayout()
        Me.frameHeadings4.ResumeLayout(False)
        Me.frameHeadings4.PerformLayout()
        Me.FrameDataSource1.ResumeLayout(False)
        Me.FrameDataSource1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.frameRange3.ResumeLayout(False)
        Me.frameRange3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.frameMerging8.ResumeLayout(False)
        CType(Me.flexMergeItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameLabelStylesMain5.ResumeLayout(False)
        Me.frameLabelStylesMain5.PerformLayout()
        Me.frameLabelStyles7.ResumeLayout(False)
        Me.frameLabelStyles7.PerformLayout()
        Me.frameLineControls15.ResumeLayout(False)
        Me.frameLineControls15.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.frameplotoptions11.ResumeLayout(False)
        Me.frameplotoptions11.PerformLayout()
        Me.frameFiltering12.ResumeLayout(False)
        Me.frameFiltering12.PerformLayout()
        Me.frameUseGroups10.ResumeLayout(False)
        Me.frameUseGroups10.PerformLayout()
        Me.frameAddoffsetstogroups9.ResumeLayout(False)
        CType(Me.flexAddTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.frameXfalls13.ResumeLayout(False)
        Me.frameXfalls13.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.frameMasking14.ResumeLayout(False)
        Me.frameMasking14.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfLevels
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.txtDTextHeight = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSTextPrefix = New System.Windows.Forms.TextBox()
        Me.txtSHeadingLine1 = New System.Windows.Forms.TextBox()
        Me.cboDecimals = New System.Windows.Forms.ComboBox()
        Me.txtSHeadingLine2 = New System.Windows.Forms.TextBox()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.cboHeadingStyle = New System.Windows.Forms.ComboBox()
        Me.txtSTextSuffix = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDRowHeight = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.txtDHeadingHeight = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkCrestChainages = New System.Windows.Forms.CheckBox()
        Me.chkSagChainages = New System.Windows.Forms.CheckBox()
        Me.chkStartEndChainages = New System.Windows.Forms.CheckBox()
        Me.chkIPChainages = New System.Windows.Forms.CheckBox()
        Me.txtDSuperEndCh = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtDSuperSTartCh = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cboRoadToUse = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkDrawTextInBands = New System.Windows.Forms.CheckBox()
        Me.chkVCDetails = New System.Windows.Forms.CheckBox()
        Me.chkProfileLineWork = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtDLineOffsetForDatumShift = New System.Windows.Forms.TextBox()
        Me.cboLinesLayer = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboExistingSUrface = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDFixedOffset = New System.Windows.Forms.TextBox()
        Me.cboOffsetCode = New System.Windows.Forms.ComboBox()
        Me.cboOffsetAlignment = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboProfileType = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.cboContinuationArrow = New System.Windows.Forms.ComboBox()
        Me.cboNormalArrow = New System.Windows.Forms.ComboBox()
        Me.cboNormalArrowLayer = New System.Windows.Forms.ComboBox()
        Me.cboContinuationArrowLayer = New System.Windows.Forms.ComboBox()
        Me.cboLengthLineLayer = New System.Windows.Forms.ComboBox()
        Me.cboGradeLineLayer = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cboGradeDisplayMethod = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.flexGradesText = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.cboDisplayMethodLength = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.flexLengthText = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn7 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.cboUSCOntArrowBlock = New System.Windows.Forms.ComboBox()
        Me.cboUSNormalArrowBlock = New System.Windows.Forms.ComboBox()
        Me.cboUSContLayer = New System.Windows.Forms.ComboBox()
        Me.cboUSNormalLayer = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.FlexSimpleVC = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.flexvcstartend = New System.Windows.Forms.DataGridView()
        Me.DataGridViewComboBoxColumn4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn8 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn9 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.flexVCTangents = New System.Windows.Forms.DataGridView()
        Me.DataGridViewComboBoxColumn10 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn11 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn12 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.flexHighLow = New System.Windows.Forms.DataGridView()
        Me.DataGridViewComboBoxColumn13 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn14 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn15 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn7 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.flexAlignStartEnd = New System.Windows.Forms.DataGridView()
        Me.DataGridViewComboBoxColumn16 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn17 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn18 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn9 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn10 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboVCTextLayerDefault = New System.Windows.Forms.ComboBox()
        Me.cboVCTextStyleMidBands = New System.Windows.Forms.ComboBox()
        Me.txtDVCMidBandTextHeight = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.flexGradesText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.flexLengthText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        CType(Me.FlexSimpleVC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        CType(Me.flexvcstartend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10.SuspendLayout()
        CType(Me.flexVCTangents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage11.SuspendLayout()
        CType(Me.flexHighLow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage12.SuspendLayout()
        CType(Me.flexAlignStartEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboTextLayer
        '
        Me.cboTextLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayer.Location = New System.Drawing.Point(128, 24)
        Me.cboTextLayer.Name = "cboTextLayer"
        Me.cboTextLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboTextLayer.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(18, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Text Height(D)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(18, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Heading Style"
        '
        'cboTextStyle
        '
        Me.cboTextStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyle.Location = New System.Drawing.Point(128, 48)
        Me.cboTextStyle.Name = "cboTextStyle"
        Me.cboTextStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyle.Size = New System.Drawing.Size(96, 21)
        Me.cboTextStyle.TabIndex = 1
        '
        'txtDTextHeight
        '
        Me.txtDTextHeight.AcceptsReturn = True
        Me.txtDTextHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDTextHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDTextHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDTextHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDTextHeight.Location = New System.Drawing.Point(128, 72)
        Me.txtDTextHeight.MaxLength = 0
        Me.txtDTextHeight.Name = "txtDTextHeight"
        Me.txtDTextHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDTextHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDTextHeight.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(18, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Heading Layer"
        '
        'txtSTextPrefix
        '
        Me.txtSTextPrefix.AcceptsReturn = True
        Me.txtSTextPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSTextPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSTextPrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTextPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSTextPrefix.Location = New System.Drawing.Point(128, 96)
        Me.txtSTextPrefix.MaxLength = 0
        Me.txtSTextPrefix.Name = "txtSTextPrefix"
        Me.txtSTextPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSTextPrefix.Size = New System.Drawing.Size(96, 21)
        Me.txtSTextPrefix.TabIndex = 3
        '
        'txtSHeadingLine1
        '
        Me.txtSHeadingLine1.AcceptsReturn = True
        Me.txtSHeadingLine1.BackColor = System.Drawing.SystemColors.Window
        Me.txtSHeadingLine1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSHeadingLine1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSHeadingLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSHeadingLine1.Location = New System.Drawing.Point(128, 24)
        Me.txtSHeadingLine1.MaxLength = 0
        Me.txtSHeadingLine1.Name = "txtSHeadingLine1"
        Me.txtSHeadingLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSHeadingLine1.Size = New System.Drawing.Size(210, 21)
        Me.txtSHeadingLine1.TabIndex = 0
        '
        'cboDecimals
        '
        Me.cboDecimals.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimals.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimals.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimals.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimals.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboDecimals.Location = New System.Drawing.Point(128, 144)
        Me.cboDecimals.Name = "cboDecimals"
        Me.cboDecimals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimals.Size = New System.Drawing.Size(96, 21)
        Me.cboDecimals.TabIndex = 5
        '
        'txtSHeadingLine2
        '
        Me.txtSHeadingLine2.AcceptsReturn = True
        Me.txtSHeadingLine2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSHeadingLine2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSHeadingLine2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSHeadingLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSHeadingLine2.Location = New System.Drawing.Point(128, 48)
        Me.txtSHeadingLine2.MaxLength = 0
        Me.txtSHeadingLine2.Name = "txtSHeadingLine2"
        Me.txtSHeadingLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSHeadingLine2.Size = New System.Drawing.Size(210, 21)
        Me.txtSHeadingLine2.TabIndex = 1
        '
        'cboHeadingLayer
        '
        Me.cboHeadingLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingLayer.Location = New System.Drawing.Point(128, 72)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboHeadingLayer.TabIndex = 2
        '
        'cboHeadingStyle
        '
        Me.cboHeadingStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingStyle.Location = New System.Drawing.Point(128, 96)
        Me.cboHeadingStyle.Name = "cboHeadingStyle"
        Me.cboHeadingStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingStyle.Size = New System.Drawing.Size(96, 21)
        Me.cboHeadingStyle.TabIndex = 3
        '
        'txtSTextSuffix
        '
        Me.txtSTextSuffix.AcceptsReturn = True
        Me.txtSTextSuffix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSTextSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSTextSuffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTextSuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSTextSuffix.Location = New System.Drawing.Point(128, 120)
        Me.txtSTextSuffix.MaxLength = 0
        Me.txtSTextSuffix.Name = "txtSTextSuffix"
        Me.txtSTextSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSTextSuffix.Size = New System.Drawing.Size(96, 21)
        Me.txtSTextSuffix.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(18, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Heading Line 2"
        '
        'txtDRowHeight
        '
        Me.txtDRowHeight.AcceptsReturn = True
        Me.txtDRowHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDRowHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDRowHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDRowHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDRowHeight.Location = New System.Drawing.Point(128, 168)
        Me.txtDRowHeight.MaxLength = 0
        Me.txtDRowHeight.Name = "txtDRowHeight"
        Me.txtDRowHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDRowHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDRowHeight.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Text Layer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(18, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Text Style"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Text Height"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(18, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Heading Line 1"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cboTextLayer)
        Me.Frame2.Controls.Add(Me.cboTextStyle)
        Me.Frame2.Controls.Add(Me.txtDTextHeight)
        Me.Frame2.Controls.Add(Me.txtSTextPrefix)
        Me.Frame2.Controls.Add(Me.cboDecimals)
        Me.Frame2.Controls.Add(Me.txtSTextSuffix)
        Me.Frame2.Controls.Add(Me.txtDRowHeight)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(387, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(352, 200)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Levels Text Definition"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(18, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Prefix Text"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Suffix Text"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(18, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Decimals"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(18, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(77, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Row Height(D)"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Label8)
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Controls.Add(Me.txtSHeadingLine1)
        Me.Frame4.Controls.Add(Me.txtSHeadingLine2)
        Me.Frame4.Controls.Add(Me.cboHeadingLayer)
        Me.Frame4.Controls.Add(Me.cboHeadingStyle)
        Me.Frame4.Controls.Add(Me.txtDHeadingHeight)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(12, 16)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(352, 152)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Levels Heading Definition"
        '
        'txtDHeadingHeight
        '
        Me.txtDHeadingHeight.AcceptsReturn = True
        Me.txtDHeadingHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeadingHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeadingHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeadingHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeadingHeight.Location = New System.Drawing.Point(128, 120)
        Me.txtDHeadingHeight.MaxLength = 0
        Me.txtDHeadingHeight.Name = "txtDHeadingHeight"
        Me.txtDHeadingHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeadingHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDHeadingHeight.TabIndex = 4
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(338, 404)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(96, 27)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(442, 404)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(96, 27)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(875, 392)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(867, 366)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Profile Selection"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.txtDSuperEndCh)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txtDSuperSTartCh)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.cboRoadToUse)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.cboExistingSUrface)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtDFixedOffset)
        Me.GroupBox1.Controls.Add(Me.cboOffsetCode)
        Me.GroupBox1.Controls.Add(Me.cboOffsetAlignment)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cboProfileType)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(861, 360)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkCrestChainages)
        Me.GroupBox6.Controls.Add(Me.chkSagChainages)
        Me.GroupBox6.Controls.Add(Me.chkStartEndChainages)
        Me.GroupBox6.Controls.Add(Me.chkIPChainages)
        Me.GroupBox6.Location = New System.Drawing.Point(477, 112)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(339, 162)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Chainages"
        Me.GroupBox6.Visible = False
        '
        'chkCrestChainages
        '
        Me.chkCrestChainages.AutoSize = True
        Me.chkCrestChainages.Location = New System.Drawing.Point(24, 88)
        Me.chkCrestChainages.Name = "chkCrestChainages"
        Me.chkCrestChainages.Size = New System.Drawing.Size(141, 17)
        Me.chkCrestChainages.TabIndex = 3
        Me.chkCrestChainages.Text = "Include Crest Chainages"
        Me.chkCrestChainages.UseVisualStyleBackColor = True
        '
        'chkSagChainages
        '
        Me.chkSagChainages.AutoSize = True
        Me.chkSagChainages.Location = New System.Drawing.Point(24, 66)
        Me.chkSagChainages.Name = "chkSagChainages"
        Me.chkSagChainages.Size = New System.Drawing.Size(136, 17)
        Me.chkSagChainages.TabIndex = 2
        Me.chkSagChainages.Text = "Include Sag Chainages"
        Me.chkSagChainages.UseVisualStyleBackColor = True
        '
        'chkStartEndChainages
        '
        Me.chkStartEndChainages.AutoSize = True
        Me.chkStartEndChainages.Location = New System.Drawing.Point(24, 44)
        Me.chkStartEndChainages.Name = "chkStartEndChainages"
        Me.chkStartEndChainages.Size = New System.Drawing.Size(163, 17)
        Me.chkStartEndChainages.TabIndex = 1
        Me.chkStartEndChainages.Text = "Include Start/End Chainages"
        Me.chkStartEndChainages.UseVisualStyleBackColor = True
        '
        'chkIPChainages
        '
        Me.chkIPChainages.AutoSize = True
        Me.chkIPChainages.Location = New System.Drawing.Point(24, 22)
        Me.chkIPChainages.Name = "chkIPChainages"
        Me.chkIPChainages.Size = New System.Drawing.Size(127, 17)
        Me.chkIPChainages.TabIndex = 0
        Me.chkIPChainages.Text = "Include IP Chainages"
        Me.chkIPChainages.UseVisualStyleBackColor = True
        '
        'txtDSuperEndCh
        '
        Me.txtDSuperEndCh.Location = New System.Drawing.Point(587, 24)
        Me.txtDSuperEndCh.Name = "txtDSuperEndCh"
        Me.txtDSuperEndCh.Size = New System.Drawing.Size(91, 20)
        Me.txtDSuperEndCh.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(536, 28)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 13)
        Me.Label26.TabIndex = 21
        Me.Label26.Text = "End Ch:"
        '
        'txtDSuperSTartCh
        '
        Me.txtDSuperSTartCh.Location = New System.Drawing.Point(427, 24)
        Me.txtDSuperSTartCh.Name = "txtDSuperSTartCh"
        Me.txtDSuperSTartCh.Size = New System.Drawing.Size(91, 20)
        Me.txtDSuperSTartCh.TabIndex = 3
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(360, 28)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 13)
        Me.Label25.TabIndex = 19
        Me.Label25.Text = "Start Ch:"
        '
        'cboRoadToUse
        '
        Me.cboRoadToUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoadToUse.FormattingEnabled = True
        Me.cboRoadToUse.Location = New System.Drawing.Point(123, 24)
        Me.cboRoadToUse.Name = "cboRoadToUse"
        Me.cboRoadToUse.Size = New System.Drawing.Size(178, 21)
        Me.cboRoadToUse.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(30, 28)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 13)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "Object to Use"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkDrawTextInBands)
        Me.GroupBox5.Controls.Add(Me.chkVCDetails)
        Me.GroupBox5.Controls.Add(Me.chkProfileLineWork)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.txtDLineOffsetForDatumShift)
        Me.GroupBox5.Controls.Add(Me.cboLinesLayer)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Location = New System.Drawing.Point(25, 112)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(430, 162)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Display Output Controls"
        '
        'chkDrawTextInBands
        '
        Me.chkDrawTextInBands.AutoSize = True
        Me.chkDrawTextInBands.Checked = True
        Me.chkDrawTextInBands.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDrawTextInBands.Location = New System.Drawing.Point(28, 19)
        Me.chkDrawTextInBands.Name = "chkDrawTextInBands"
        Me.chkDrawTextInBands.Size = New System.Drawing.Size(108, 17)
        Me.chkDrawTextInBands.TabIndex = 0
        Me.chkDrawTextInBands.Text = "Show Row/Band"
        Me.chkDrawTextInBands.UseVisualStyleBackColor = True
        '
        'chkVCDetails
        '
        Me.chkVCDetails.AutoSize = True
        Me.chkVCDetails.Checked = True
        Me.chkVCDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVCDetails.Location = New System.Drawing.Point(28, 98)
        Me.chkVCDetails.Name = "chkVCDetails"
        Me.chkVCDetails.Size = New System.Drawing.Size(105, 17)
        Me.chkVCDetails.TabIndex = 6
        Me.chkVCDetails.Text = "Show VC Details"
        Me.chkVCDetails.UseVisualStyleBackColor = True
        '
        'chkProfileLineWork
        '
        Me.chkProfileLineWork.AutoSize = True
        Me.chkProfileLineWork.Checked = True
        Me.chkProfileLineWork.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProfileLineWork.Location = New System.Drawing.Point(28, 42)
        Me.chkProfileLineWork.Name = "chkProfileLineWork"
        Me.chkProfileLineWork.Size = New System.Drawing.Size(85, 17)
        Me.chkProfileLineWork.TabIndex = 1
        Me.chkProfileLineWork.Text = "Show Profile"
        Me.chkProfileLineWork.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(174, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 13)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Layer"
        '
        'txtDLineOffsetForDatumShift
        '
        Me.txtDLineOffsetForDatumShift.Location = New System.Drawing.Point(244, 71)
        Me.txtDLineOffsetForDatumShift.Name = "txtDLineOffsetForDatumShift"
        Me.txtDLineOffsetForDatumShift.Size = New System.Drawing.Size(178, 20)
        Me.txtDLineOffsetForDatumShift.TabIndex = 5
        '
        'cboLinesLayer
        '
        Me.cboLinesLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLinesLayer.FormattingEnabled = True
        Me.cboLinesLayer.Location = New System.Drawing.Point(244, 41)
        Me.cboLinesLayer.Name = "cboLinesLayer"
        Me.cboLinesLayer.Size = New System.Drawing.Size(178, 21)
        Me.cboLinesLayer.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(174, 71)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Plot Offset"
        '
        'cboExistingSUrface
        '
        Me.cboExistingSUrface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExistingSUrface.FormattingEnabled = True
        Me.cboExistingSUrface.Location = New System.Drawing.Point(123, 82)
        Me.cboExistingSUrface.Name = "cboExistingSUrface"
        Me.cboExistingSUrface.Size = New System.Drawing.Size(178, 21)
        Me.cboExistingSUrface.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(30, 86)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(44, 13)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "Surface"
        '
        'txtDFixedOffset
        '
        Me.txtDFixedOffset.Location = New System.Drawing.Point(746, 53)
        Me.txtDFixedOffset.Name = "txtDFixedOffset"
        Me.txtDFixedOffset.Size = New System.Drawing.Size(97, 20)
        Me.txtDFixedOffset.TabIndex = 7
        '
        'cboOffsetCode
        '
        Me.cboOffsetCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffsetCode.FormattingEnabled = True
        Me.cboOffsetCode.Location = New System.Drawing.Point(591, 53)
        Me.cboOffsetCode.Name = "cboOffsetCode"
        Me.cboOffsetCode.Size = New System.Drawing.Size(149, 21)
        Me.cboOffsetCode.TabIndex = 6
        '
        'cboOffsetAlignment
        '
        Me.cboOffsetAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffsetAlignment.FormattingEnabled = True
        Me.cboOffsetAlignment.Location = New System.Drawing.Point(427, 53)
        Me.cboOffsetAlignment.Name = "cboOffsetAlignment"
        Me.cboOffsetAlignment.Size = New System.Drawing.Size(149, 21)
        Me.cboOffsetAlignment.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(360, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Alignment"
        '
        'cboProfileType
        '
        Me.cboProfileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProfileType.FormattingEnabled = True
        Me.cboProfileType.Items.AddRange(New Object() {"Design VC", "Design Code", "Design Offset", "Design Offset Alignment", "Existing C.L.", "Existing Code", "Existing Offset", "Existing Alignment", " "})
        Me.cboProfileType.Location = New System.Drawing.Point(123, 53)
        Me.cboProfileType.Name = "cboProfileType"
        Me.cboProfileType.Size = New System.Drawing.Size(178, 21)
        Me.cboProfileType.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(30, 57)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Profile Type"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.Frame4)
        Me.TabPage2.Controls.Add(Me.Frame2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(867, 366)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Row/Band Details"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(867, 366)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "VC Details as Line Work"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TabControl2)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox7.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(861, 360)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(3, 16)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(855, 341)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox9)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(847, 315)
        Me.TabPage7.TabIndex = 2
        Me.TabPage7.Text = "Line Work"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.cboContinuationArrow)
        Me.GroupBox9.Controls.Add(Me.cboNormalArrow)
        Me.GroupBox9.Controls.Add(Me.cboNormalArrowLayer)
        Me.GroupBox9.Controls.Add(Me.cboContinuationArrowLayer)
        Me.GroupBox9.Controls.Add(Me.cboLengthLineLayer)
        Me.GroupBox9.Controls.Add(Me.cboGradeLineLayer)
        Me.GroupBox9.Controls.Add(Me.Label37)
        Me.GroupBox9.Controls.Add(Me.Label38)
        Me.GroupBox9.Controls.Add(Me.Label39)
        Me.GroupBox9.Controls.Add(Me.Label40)
        Me.GroupBox9.Controls.Add(Me.Label41)
        Me.GroupBox9.Controls.Add(Me.Label42)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(0, 8)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(847, 307)
        Me.GroupBox9.TabIndex = 29
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Line Work Definition"
        '
        'cboContinuationArrow
        '
        Me.cboContinuationArrow.BackColor = System.Drawing.SystemColors.Window
        Me.cboContinuationArrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboContinuationArrow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContinuationArrow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboContinuationArrow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboContinuationArrow.Location = New System.Drawing.Point(575, 71)
        Me.cboContinuationArrow.Name = "cboContinuationArrow"
        Me.cboContinuationArrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboContinuationArrow.Size = New System.Drawing.Size(210, 21)
        Me.cboContinuationArrow.TabIndex = 4
        '
        'cboNormalArrow
        '
        Me.cboNormalArrow.BackColor = System.Drawing.SystemColors.Window
        Me.cboNormalArrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboNormalArrow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNormalArrow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboNormalArrow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNormalArrow.Location = New System.Drawing.Point(173, 71)
        Me.cboNormalArrow.Name = "cboNormalArrow"
        Me.cboNormalArrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboNormalArrow.Size = New System.Drawing.Size(210, 21)
        Me.cboNormalArrow.TabIndex = 2
        '
        'cboNormalArrowLayer
        '
        Me.cboNormalArrowLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboNormalArrowLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboNormalArrowLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNormalArrowLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboNormalArrowLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNormalArrowLayer.Location = New System.Drawing.Point(173, 96)
        Me.cboNormalArrowLayer.Name = "cboNormalArrowLayer"
        Me.cboNormalArrowLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboNormalArrowLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboNormalArrowLayer.TabIndex = 3
        '
        'cboContinuationArrowLayer
        '
        Me.cboContinuationArrowLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboContinuationArrowLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboContinuationArrowLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContinuationArrowLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboContinuationArrowLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboContinuationArrowLayer.Location = New System.Drawing.Point(575, 96)
        Me.cboContinuationArrowLayer.Name = "cboContinuationArrowLayer"
        Me.cboContinuationArrowLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboContinuationArrowLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboContinuationArrowLayer.TabIndex = 5
        '
        'cboLengthLineLayer
        '
        Me.cboLengthLineLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboLengthLineLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLengthLineLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLengthLineLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLengthLineLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLengthLineLayer.Location = New System.Drawing.Point(173, 46)
        Me.cboLengthLineLayer.Name = "cboLengthLineLayer"
        Me.cboLengthLineLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLengthLineLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboLengthLineLayer.TabIndex = 1
        '
        'cboGradeLineLayer
        '
        Me.cboGradeLineLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboGradeLineLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGradeLineLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGradeLineLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGradeLineLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboGradeLineLayer.Location = New System.Drawing.Point(173, 21)
        Me.cboGradeLineLayer.Name = "cboGradeLineLayer"
        Me.cboGradeLineLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboGradeLineLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboGradeLineLayer.TabIndex = 0
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(408, 100)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(125, 13)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "Continuation Arrow Layer"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(6, 100)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(99, 13)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "Normal Arrow Layer"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(408, 75)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(126, 13)
        Me.Label39.TabIndex = 3
        Me.Label39.Text = "Continuation Arrow Block"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(6, 75)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(100, 13)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "Normal Arrow Block"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(6, 50)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(97, 13)
        Me.Label41.TabIndex = 1
        Me.Label41.Text = "Length Lines Layer"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(6, 25)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(93, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Grade Lines Layer"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox4)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(847, 315)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Grades"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboGradeDisplayMethod)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.flexGradesText)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox4.Location = New System.Drawing.Point(3, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(841, 307)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Select Items for Grades"
        '
        'cboGradeDisplayMethod
        '
        Me.cboGradeDisplayMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGradeDisplayMethod.FormattingEnabled = True
        Me.cboGradeDisplayMethod.Location = New System.Drawing.Point(120, 134)
        Me.cboGradeDisplayMethod.Name = "cboGradeDisplayMethod"
        Me.cboGradeDisplayMethod.Size = New System.Drawing.Size(174, 21)
        Me.cboGradeDisplayMethod.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(9, 137)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(105, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Text Display Position"
        '
        'flexGradesText
        '
        Me.flexGradesText.BackgroundColor = System.Drawing.SystemColors.Control
        Me.flexGradesText.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexGradesText.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewComboBoxColumn1, Me.DataGridViewComboBoxColumn2, Me.DataGridViewComboBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewCheckBoxColumn1})
        Me.flexGradesText.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexGradesText.Location = New System.Drawing.Point(12, 18)
        Me.flexGradesText.Name = "flexGradesText"
        Me.flexGradesText.RowHeadersVisible = False
        Me.flexGradesText.Size = New System.Drawing.Size(813, 105)
        Me.flexGradesText.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Item"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Prefix"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 50
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Suffix"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 50
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.HeaderText = "Decimals"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Width = 70
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.HeaderText = "Layer"
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        '
        'DataGridViewComboBoxColumn3
        '
        Me.DataGridViewComboBoxColumn3.HeaderText = "Text Style"
        Me.DataGridViewComboBoxColumn3.Name = "DataGridViewComboBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Text Height"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Show"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 50
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox8)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(847, 315)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Length"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cboDisplayMethodLength)
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.flexLengthText)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox8.Location = New System.Drawing.Point(3, 5)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(841, 307)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Select Items for Length"
        '
        'cboDisplayMethodLength
        '
        Me.cboDisplayMethodLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDisplayMethodLength.FormattingEnabled = True
        Me.cboDisplayMethodLength.Location = New System.Drawing.Point(120, 136)
        Me.cboDisplayMethodLength.Name = "cboDisplayMethodLength"
        Me.cboDisplayMethodLength.Size = New System.Drawing.Size(174, 21)
        Me.cboDisplayMethodLength.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 139)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(105, 13)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Text Display Position"
        '
        'flexLengthText
        '
        Me.flexLengthText.BackgroundColor = System.Drawing.SystemColors.Control
        Me.flexLengthText.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexLengthText.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewComboBoxColumn5, Me.DataGridViewComboBoxColumn6, Me.DataGridViewComboBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewCheckBoxColumn2})
        Me.flexLengthText.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexLengthText.Location = New System.Drawing.Point(12, 20)
        Me.flexLengthText.Name = "flexLengthText"
        Me.flexLengthText.RowHeadersVisible = False
        Me.flexLengthText.Size = New System.Drawing.Size(813, 105)
        Me.flexLengthText.TabIndex = 0
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = "Item"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Prefix"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 50
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Suffix"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewComboBoxColumn5
        '
        Me.DataGridViewComboBoxColumn5.HeaderText = "Decimals"
        Me.DataGridViewComboBoxColumn5.Name = "DataGridViewComboBoxColumn5"
        Me.DataGridViewComboBoxColumn5.Width = 70
        '
        'DataGridViewComboBoxColumn6
        '
        Me.DataGridViewComboBoxColumn6.HeaderText = "Layer"
        Me.DataGridViewComboBoxColumn6.Name = "DataGridViewComboBoxColumn6"
        '
        'DataGridViewComboBoxColumn7
        '
        Me.DataGridViewComboBoxColumn7.HeaderText = "Text Style"
        Me.DataGridViewComboBoxColumn7.Name = "DataGridViewComboBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Text Height"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Show"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Width = 50
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(867, 366)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "VC Details on Profile"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.cboUSCOntArrowBlock)
        Me.GroupBox10.Controls.Add(Me.cboUSNormalArrowBlock)
        Me.GroupBox10.Controls.Add(Me.cboUSContLayer)
        Me.GroupBox10.Controls.Add(Me.cboUSNormalLayer)
        Me.GroupBox10.Controls.Add(Me.Label28)
        Me.GroupBox10.Controls.Add(Me.Label29)
        Me.GroupBox10.Location = New System.Drawing.Point(361, 244)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(498, 109)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Arrows"
        '
        'cboUSCOntArrowBlock
        '
        Me.cboUSCOntArrowBlock.BackColor = System.Drawing.SystemColors.Window
        Me.cboUSCOntArrowBlock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUSCOntArrowBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSCOntArrowBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUSCOntArrowBlock.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboUSCOntArrowBlock.Location = New System.Drawing.Point(154, 69)
        Me.cboUSCOntArrowBlock.Name = "cboUSCOntArrowBlock"
        Me.cboUSCOntArrowBlock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboUSCOntArrowBlock.Size = New System.Drawing.Size(154, 21)
        Me.cboUSCOntArrowBlock.TabIndex = 11
        '
        'cboUSNormalArrowBlock
        '
        Me.cboUSNormalArrowBlock.BackColor = System.Drawing.SystemColors.Window
        Me.cboUSNormalArrowBlock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUSNormalArrowBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSNormalArrowBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUSNormalArrowBlock.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboUSNormalArrowBlock.Location = New System.Drawing.Point(154, 19)
        Me.cboUSNormalArrowBlock.Name = "cboUSNormalArrowBlock"
        Me.cboUSNormalArrowBlock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboUSNormalArrowBlock.Size = New System.Drawing.Size(154, 21)
        Me.cboUSNormalArrowBlock.TabIndex = 11
        '
        'cboUSContLayer
        '
        Me.cboUSContLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboUSContLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUSContLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSContLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUSContLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboUSContLayer.Location = New System.Drawing.Point(314, 69)
        Me.cboUSContLayer.Name = "cboUSContLayer"
        Me.cboUSContLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboUSContLayer.Size = New System.Drawing.Size(154, 21)
        Me.cboUSContLayer.TabIndex = 12
        '
        'cboUSNormalLayer
        '
        Me.cboUSNormalLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboUSNormalLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUSNormalLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSNormalLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUSNormalLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboUSNormalLayer.Location = New System.Drawing.Point(314, 19)
        Me.cboUSNormalLayer.Name = "cboUSNormalLayer"
        Me.cboUSNormalLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboUSNormalLayer.Size = New System.Drawing.Size(154, 21)
        Me.cboUSNormalLayer.TabIndex = 13
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(17, 51)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(157, 13)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "Continuation Arrow Block/Layer"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(17, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(131, 13)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "Normal Arrow Block/Layer"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TabControl3)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(856, 221)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Items"
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage8)
        Me.TabControl3.Controls.Add(Me.TabPage9)
        Me.TabControl3.Controls.Add(Me.TabPage10)
        Me.TabControl3.Controls.Add(Me.TabPage11)
        Me.TabControl3.Controls.Add(Me.TabPage12)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(3, 16)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(850, 202)
        Me.TabControl3.TabIndex = 0
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.FlexSimpleVC)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(842, 176)
        Me.TabPage8.TabIndex = 0
        Me.TabPage8.Text = "IP Details"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'FlexSimpleVC
        '
        Me.FlexSimpleVC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlexSimpleVC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
        Me.FlexSimpleVC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexSimpleVC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.FlexSimpleVC.Location = New System.Drawing.Point(3, 3)
        Me.FlexSimpleVC.Name = "FlexSimpleVC"
        Me.FlexSimpleVC.RowHeadersVisible = False
        Me.FlexSimpleVC.Size = New System.Drawing.Size(836, 170)
        Me.FlexSimpleVC.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.HeaderText = "Item"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 130
        '
        'Column2
        '
        Me.Column2.HeaderText = "Prefix"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 50
        '
        'Column3
        '
        Me.Column3.HeaderText = "Suffix"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 50
        '
        'Column4
        '
        Me.Column4.HeaderText = "Decimals"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 65
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.HeaderText = "Override Layer"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Override Size"
        Me.Column6.Name = "Column6"
        '
        'Column7
        '
        Me.Column7.HeaderText = "Show"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 50
        '
        'Column8
        '
        Me.Column8.HeaderText = "Merge"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 50
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.flexvcstartend)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(842, 176)
        Me.TabPage9.TabIndex = 1
        Me.TabPage9.Text = "VC Start/End"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'flexvcstartend
        '
        Me.flexvcstartend.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexvcstartend.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn4, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewComboBoxColumn8, Me.DataGridViewComboBoxColumn9, Me.DataGridViewTextBoxColumn11, Me.DataGridViewCheckBoxColumn3, Me.DataGridViewCheckBoxColumn4})
        Me.flexvcstartend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexvcstartend.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexvcstartend.Location = New System.Drawing.Point(3, 3)
        Me.flexvcstartend.Name = "flexvcstartend"
        Me.flexvcstartend.RowHeadersVisible = False
        Me.flexvcstartend.Size = New System.Drawing.Size(836, 170)
        Me.flexvcstartend.TabIndex = 1
        '
        'DataGridViewComboBoxColumn4
        '
        Me.DataGridViewComboBoxColumn4.HeaderText = "Item"
        Me.DataGridViewComboBoxColumn4.Name = "DataGridViewComboBoxColumn4"
        Me.DataGridViewComboBoxColumn4.Width = 130
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Prefix"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 50
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Suffix"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 50
        '
        'DataGridViewComboBoxColumn8
        '
        Me.DataGridViewComboBoxColumn8.HeaderText = "Decimals"
        Me.DataGridViewComboBoxColumn8.Name = "DataGridViewComboBoxColumn8"
        Me.DataGridViewComboBoxColumn8.Width = 65
        '
        'DataGridViewComboBoxColumn9
        '
        Me.DataGridViewComboBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewComboBoxColumn9.HeaderText = "Override Layer"
        Me.DataGridViewComboBoxColumn9.Name = "DataGridViewComboBoxColumn9"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Override Size"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Show"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.Width = 50
        '
        'DataGridViewCheckBoxColumn4
        '
        Me.DataGridViewCheckBoxColumn4.HeaderText = "Merge"
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        Me.DataGridViewCheckBoxColumn4.Width = 50
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.flexVCTangents)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(842, 176)
        Me.TabPage10.TabIndex = 2
        Me.TabPage10.Text = "Tangents"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'flexVCTangents
        '
        Me.flexVCTangents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexVCTangents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn10, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewComboBoxColumn11, Me.DataGridViewComboBoxColumn12, Me.DataGridViewTextBoxColumn14, Me.DataGridViewCheckBoxColumn5, Me.DataGridViewCheckBoxColumn6})
        Me.flexVCTangents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexVCTangents.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexVCTangents.Location = New System.Drawing.Point(0, 0)
        Me.flexVCTangents.Name = "flexVCTangents"
        Me.flexVCTangents.RowHeadersVisible = False
        Me.flexVCTangents.Size = New System.Drawing.Size(842, 176)
        Me.flexVCTangents.TabIndex = 1
        '
        'DataGridViewComboBoxColumn10
        '
        Me.DataGridViewComboBoxColumn10.HeaderText = "Item"
        Me.DataGridViewComboBoxColumn10.Name = "DataGridViewComboBoxColumn10"
        Me.DataGridViewComboBoxColumn10.Width = 130
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Prefix"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Width = 50
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Suffix"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Width = 50
        '
        'DataGridViewComboBoxColumn11
        '
        Me.DataGridViewComboBoxColumn11.HeaderText = "Decimals"
        Me.DataGridViewComboBoxColumn11.Name = "DataGridViewComboBoxColumn11"
        Me.DataGridViewComboBoxColumn11.Width = 65
        '
        'DataGridViewComboBoxColumn12
        '
        Me.DataGridViewComboBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewComboBoxColumn12.HeaderText = "Override Layer"
        Me.DataGridViewComboBoxColumn12.Name = "DataGridViewComboBoxColumn12"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Override Size"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'DataGridViewCheckBoxColumn5
        '
        Me.DataGridViewCheckBoxColumn5.HeaderText = "Show"
        Me.DataGridViewCheckBoxColumn5.Name = "DataGridViewCheckBoxColumn5"
        Me.DataGridViewCheckBoxColumn5.Width = 50
        '
        'DataGridViewCheckBoxColumn6
        '
        Me.DataGridViewCheckBoxColumn6.HeaderText = "Merge"
        Me.DataGridViewCheckBoxColumn6.Name = "DataGridViewCheckBoxColumn6"
        Me.DataGridViewCheckBoxColumn6.Width = 50
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.flexHighLow)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(842, 176)
        Me.TabPage11.TabIndex = 3
        Me.TabPage11.Text = "High/Low"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'flexHighLow
        '
        Me.flexHighLow.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexHighLow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn13, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewComboBoxColumn14, Me.DataGridViewComboBoxColumn15, Me.DataGridViewTextBoxColumn17, Me.DataGridViewCheckBoxColumn7, Me.DataGridViewCheckBoxColumn8})
        Me.flexHighLow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexHighLow.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexHighLow.Location = New System.Drawing.Point(0, 0)
        Me.flexHighLow.Name = "flexHighLow"
        Me.flexHighLow.RowHeadersVisible = False
        Me.flexHighLow.Size = New System.Drawing.Size(842, 176)
        Me.flexHighLow.TabIndex = 1
        '
        'DataGridViewComboBoxColumn13
        '
        Me.DataGridViewComboBoxColumn13.HeaderText = "Item"
        Me.DataGridViewComboBoxColumn13.Name = "DataGridViewComboBoxColumn13"
        Me.DataGridViewComboBoxColumn13.Width = 130
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Prefix"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Width = 50
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Suffix"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Width = 50
        '
        'DataGridViewComboBoxColumn14
        '
        Me.DataGridViewComboBoxColumn14.HeaderText = "Decimals"
        Me.DataGridViewComboBoxColumn14.Name = "DataGridViewComboBoxColumn14"
        Me.DataGridViewComboBoxColumn14.Width = 65
        '
        'DataGridViewComboBoxColumn15
        '
        Me.DataGridViewComboBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewComboBoxColumn15.HeaderText = "Override Layer"
        Me.DataGridViewComboBoxColumn15.Name = "DataGridViewComboBoxColumn15"
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Override Size"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        '
        'DataGridViewCheckBoxColumn7
        '
        Me.DataGridViewCheckBoxColumn7.HeaderText = "Show"
        Me.DataGridViewCheckBoxColumn7.Name = "DataGridViewCheckBoxColumn7"
        Me.DataGridViewCheckBoxColumn7.Width = 50
        '
        'DataGridViewCheckBoxColumn8
        '
        Me.DataGridViewCheckBoxColumn8.HeaderText = "Merge"
        Me.DataGridViewCheckBoxColumn8.Name = "DataGridViewCheckBoxColumn8"
        Me.DataGridViewCheckBoxColumn8.Width = 50
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.flexAlignStartEnd)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(842, 176)
        Me.TabPage12.TabIndex = 4
        Me.TabPage12.Text = "Alignment Start/End"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'flexAlignStartEnd
        '
        Me.flexAlignStartEnd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexAlignStartEnd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn16, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewComboBoxColumn17, Me.DataGridViewComboBoxColumn18, Me.DataGridViewTextBoxColumn20, Me.DataGridViewCheckBoxColumn9, Me.DataGridViewCheckBoxColumn10})
        Me.flexAlignStartEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexAlignStartEnd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexAlignStartEnd.Location = New System.Drawing.Point(3, 3)
        Me.flexAlignStartEnd.Name = "flexAlignStartEnd"
        Me.flexAlignStartEnd.RowHeadersVisible = False
        Me.flexAlignStartEnd.Size = New System.Drawing.Size(836, 170)
        Me.flexAlignStartEnd.TabIndex = 2
        '
        'DataGridViewComboBoxColumn16
        '
        Me.DataGridViewComboBoxColumn16.HeaderText = "Item"
        Me.DataGridViewComboBoxColumn16.Name = "DataGridViewComboBoxColumn16"
        Me.DataGridViewComboBoxColumn16.Width = 130
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "Prefix"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Width = 50
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Suffix"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.Width = 50
        '
        'DataGridViewComboBoxColumn17
        '
        Me.DataGridViewComboBoxColumn17.HeaderText = "Decimals"
        Me.DataGridViewComboBoxColumn17.Name = "DataGridViewComboBoxColumn17"
        Me.DataGridViewComboBoxColumn17.Width = 65
        '
        'DataGridViewComboBoxColumn18
        '
        Me.DataGridViewComboBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewComboBoxColumn18.HeaderText = "Override Layer"
        Me.DataGridViewComboBoxColumn18.Name = "DataGridViewComboBoxColumn18"
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Override Size"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        '
        'DataGridViewCheckBoxColumn9
        '
        Me.DataGridViewCheckBoxColumn9.HeaderText = "Show"
        Me.DataGridViewCheckBoxColumn9.Name = "DataGridViewCheckBoxColumn9"
        Me.DataGridViewCheckBoxColumn9.Width = 50
        '
        'DataGridViewCheckBoxColumn10
        '
        Me.DataGridViewCheckBoxColumn10.HeaderText = "Merge"
        Me.DataGridViewCheckBoxColumn10.Name = "DataGridViewCheckBoxColumn10"
        Me.DataGridViewCheckBoxColumn10.Width = 50
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cboVCTextLayerDefault)
        Me.GroupBox2.Controls.Add(Me.cboVCTextStyleMidBands)
        Me.GroupBox2.Controls.Add(Me.txtDVCMidBandTextHeight)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(9, 244)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(352, 109)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Default Text Definition on Profile"
        '
        'cboVCTextLayerDefault
        '
        Me.cboVCTextLayerDefault.BackColor = System.Drawing.SystemColors.Window
        Me.cboVCTextLayerDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboVCTextLayerDefault.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVCTextLayerDefault.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVCTextLayerDefault.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboVCTextLayerDefault.Location = New System.Drawing.Point(128, 24)
        Me.cboVCTextLayerDefault.Name = "cboVCTextLayerDefault"
        Me.cboVCTextLayerDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboVCTextLayerDefault.Size = New System.Drawing.Size(210, 21)
        Me.cboVCTextLayerDefault.TabIndex = 0
        '
        'cboVCTextStyleMidBands
        '
        Me.cboVCTextStyleMidBands.BackColor = System.Drawing.SystemColors.Window
        Me.cboVCTextStyleMidBands.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboVCTextStyleMidBands.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVCTextStyleMidBands.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVCTextStyleMidBands.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboVCTextStyleMidBands.Location = New System.Drawing.Point(128, 48)
        Me.cboVCTextStyleMidBands.Name = "cboVCTextStyleMidBands"
        Me.cboVCTextStyleMidBands.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboVCTextStyleMidBands.Size = New System.Drawing.Size(96, 21)
        Me.cboVCTextStyleMidBands.TabIndex = 1
        '
        'txtDVCMidBandTextHeight
        '
        Me.txtDVCMidBandTextHeight.AcceptsReturn = True
        Me.txtDVCMidBandTextHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDVCMidBandTextHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDVCMidBandTextHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDVCMidBandTextHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDVCMidBandTextHeight.Location = New System.Drawing.Point(128, 72)
        Me.txtDVCMidBandTextHeight.MaxLength = 0
        Me.txtDVCMidBandTextHeight.Name = "txtDVCMidBandTextHeight"
        Me.txtDVCMidBandTextHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDVCMidBandTextHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDVCMidBandTextHeight.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(18, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(59, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Text Layer"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(18, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Text Style"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(18, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(63, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Text Height"
        '
        'frmProfLevels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(885, 436)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmProfLevels"
        Me.Text = "Profile Definition"
        Me.TopMost = True
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.flexGradesText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.flexLengthText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        CType(Me.FlexSimpleVC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        CType(Me.flexvcstartend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        CType(Me.flexVCTangents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage11.ResumeLayout(False)
        CType(Me.flexHighLow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage12.ResumeLayout(False)
        CType(Me.flexAlignStartEnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

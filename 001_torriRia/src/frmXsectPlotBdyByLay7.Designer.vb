<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotBdyByLay7
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents lblFormNumber As System.Windows.Forms.Label
	Public WithEvents CommandButton3 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblFormNumber = New System.Windows.Forms.Label()
        Me.CommandButton3 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.flexStacking = New System.Windows.Forms.DataGridView()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.txtDHeight = New System.Windows.Forms.TextBox()
        Me.cboTextFont = New System.Windows.Forms.ComboBox()
        Me.txtDTextAngle = New System.Windows.Forms.TextBox()
        Me.txtDXOffsetforText = New System.Windows.Forms.TextBox()
        Me.txtDYOffsetForText = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.txtSOffsetPrefix = New System.Windows.Forms.TextBox()
        Me.txtSLevelPrefix = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboDecimalsOffset = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboDecimalsLevel = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboTextHorizontal = New System.Windows.Forms.ComboBox()
        Me.cboTextVertical = New System.Windows.Forms.ComboBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.cboSelectLayer = New System.Windows.Forms.ComboBox()
        Me.optClosest = New System.Windows.Forms.RadioButton()
        Me.optFurthest = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDMaximumOffset = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboMainSurface = New System.Windows.Forms.ComboBox()
        Me.cboAlternateSurface = New System.Windows.Forms.ComboBox()
        Me.txtDDistAbove = New System.Windows.Forms.TextBox()
        Me.txtDDistBelow = New System.Windows.Forms.TextBox()
        Me.cboLineLayer = New System.Windows.Forms.ComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtsdescription = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtdEndChain = New System.Windows.Forms.TextBox()
        Me.txtdStartChain = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.flexOffsets = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.flexCodes = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.flexAlignments = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.flexLayers = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.chkscaley = New System.Windows.Forms.CheckBox()
        Me.chkscalex = New System.Windows.Forms.CheckBox()
        Me.chkAttachSymbol = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboSymbolName = New System.Windows.Forms.ComboBox()
        Me.txtDSymbolXOffset = New System.Windows.Forms.TextBox()
        Me.cboSymbolLayer = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtDSymbolYOffset = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtsfillsuffix = New System.Windows.Forms.TextBox()
        Me.txtsfillprefix = New System.Windows.Forms.TextBox()
        Me.txtscutsuffix = New System.Windows.Forms.TextBox()
        Me.txtscutprefix = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtdHeightDiffAdjustment = New System.Windows.Forms.TextBox()
        Me.cboFillSign = New System.Windows.Forms.ComboBox()
        Me.cboCutSign = New System.Windows.Forms.ComboBox()
        Me.cboHeightDiffSecond = New System.Windows.Forms.ComboBox()
        Me.cboHtDiffFirst = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cboHDiffDecimals = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.flexStacking, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.flexOffsets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.flexCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.flexAlignments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flexLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(436, 483)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(104, 27)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(540, 483)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(104, 27)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lblFormNumber
        '
        Me.lblFormNumber.BackColor = System.Drawing.SystemColors.Control
        Me.lblFormNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormNumber.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormNumber.Location = New System.Drawing.Point(692, 505)
        Me.lblFormNumber.Name = "lblFormNumber"
        Me.lblFormNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormNumber.Size = New System.Drawing.Size(30, 16)
        Me.lblFormNumber.TabIndex = 14
        Me.lblFormNumber.Text = "(288)"
        Me.lblFormNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblFormNumber.Visible = False
        '
        'CommandButton3
        '
        Me.CommandButton3.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton3.Location = New System.Drawing.Point(695, 478)
        Me.CommandButton3.Name = "CommandButton3"
        Me.CommandButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton3.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton3.TabIndex = 13
        Me.CommandButton3.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(720, 466)
        Me.TabControl1.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.Frame3)
        Me.TabPage1.Controls.Add(Me.Frame4)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(712, 440)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Settings"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.flexStacking)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 283)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(392, 151)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Text Selection and Order - MUST be selected for Text to Plot"
        '
        'flexStacking
        '
        Me.flexStacking.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexStacking.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3})
        Me.flexStacking.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexStacking.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexStacking.Location = New System.Drawing.Point(3, 16)
        Me.flexStacking.Name = "flexStacking"
        Me.flexStacking.RowHeadersVisible = False
        Me.flexStacking.Size = New System.Drawing.Size(386, 132)
        Me.flexStacking.TabIndex = 0
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Row"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column3
        '
        Me.Column3.HeaderText = "Item"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 250
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Label38)
        Me.Frame3.Controls.Add(Me.Label34)
        Me.Frame3.Controls.Add(Me.Label33)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label11)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Controls.Add(Me.txtText)
        Me.Frame3.Controls.Add(Me.txtDHeight)
        Me.Frame3.Controls.Add(Me.cboTextFont)
        Me.Frame3.Controls.Add(Me.txtDTextAngle)
        Me.Frame3.Controls.Add(Me.txtDXOffsetforText)
        Me.Frame3.Controls.Add(Me.txtDYOffsetForText)
        Me.Frame3.Controls.Add(Me.Label16)
        Me.Frame3.Controls.Add(Me.cboTextLayer)
        Me.Frame3.Controls.Add(Me.txtSOffsetPrefix)
        Me.Frame3.Controls.Add(Me.txtSLevelPrefix)
        Me.Frame3.Controls.Add(Me.cboDecimalsOffset)
        Me.Frame3.Controls.Add(Me.cboDecimalsLevel)
        Me.Frame3.Controls.Add(Me.cboTextHorizontal)
        Me.Frame3.Controls.Add(Me.cboTextVertical)
        Me.Frame3.Controls.Add(Me.Label22)
        Me.Frame3.Controls.Add(Me.Label13)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.Label15)
        Me.Frame3.Controls.Add(Me.Label23)
        Me.Frame3.Controls.Add(Me.Label18)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(404, 6)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(299, 326)
        Me.Frame3.TabIndex = 13
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Text Display"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(15, 100)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(81, 14)
        Me.Label34.TabIndex = 26
        Me.Label34.Text = "Elevation Prefix"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(15, 50)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(69, 14)
        Me.Label33.TabIndex = 25
        Me.Label33.Text = "Offset Prefix"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(15, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(69, 14)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Optional Text"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(15, 146)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(110, 24)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Text Height"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(15, 171)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(110, 24)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Text Font"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(15, 221)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(110, 24)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Text Angle"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(15, 247)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(69, 24)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Offset:      "
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(207, 247)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(72, 19)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Y"
        '
        'txtText
        '
        Me.txtText.AcceptsReturn = True
        Me.txtText.BackColor = System.Drawing.SystemColors.Window
        Me.txtText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtText.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtText.Location = New System.Drawing.Point(131, 22)
        Me.txtText.MaxLength = 0
        Me.txtText.Name = "txtText"
        Me.txtText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtText.Size = New System.Drawing.Size(160, 20)
        Me.txtText.TabIndex = 0
        '
        'txtDHeight
        '
        Me.txtDHeight.AcceptsReturn = True
        Me.txtDHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeight.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeight.Location = New System.Drawing.Point(131, 146)
        Me.txtDHeight.MaxLength = 0
        Me.txtDHeight.Name = "txtDHeight"
        Me.txtDHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeight.Size = New System.Drawing.Size(66, 20)
        Me.txtDHeight.TabIndex = 5
        '
        'cboTextFont
        '
        Me.cboTextFont.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextFont.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextFont.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextFont.Location = New System.Drawing.Point(131, 171)
        Me.cboTextFont.Name = "cboTextFont"
        Me.cboTextFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextFont.Size = New System.Drawing.Size(160, 22)
        Me.cboTextFont.TabIndex = 6
        '
        'txtDTextAngle
        '
        Me.txtDTextAngle.AcceptsReturn = True
        Me.txtDTextAngle.BackColor = System.Drawing.SystemColors.Window
        Me.txtDTextAngle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDTextAngle.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDTextAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDTextAngle.Location = New System.Drawing.Point(131, 221)
        Me.txtDTextAngle.MaxLength = 0
        Me.txtDTextAngle.Name = "txtDTextAngle"
        Me.txtDTextAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDTextAngle.Size = New System.Drawing.Size(66, 20)
        Me.txtDTextAngle.TabIndex = 8
        '
        'txtDXOffsetforText
        '
        Me.txtDXOffsetforText.AcceptsReturn = True
        Me.txtDXOffsetforText.BackColor = System.Drawing.SystemColors.Window
        Me.txtDXOffsetforText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDXOffsetforText.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDXOffsetforText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDXOffsetforText.Location = New System.Drawing.Point(131, 245)
        Me.txtDXOffsetforText.MaxLength = 0
        Me.txtDXOffsetforText.Name = "txtDXOffsetforText"
        Me.txtDXOffsetforText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDXOffsetforText.Size = New System.Drawing.Size(66, 20)
        Me.txtDXOffsetforText.TabIndex = 9
        '
        'txtDYOffsetForText
        '
        Me.txtDYOffsetForText.AcceptsReturn = True
        Me.txtDYOffsetForText.BackColor = System.Drawing.SystemColors.Window
        Me.txtDYOffsetForText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDYOffsetForText.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDYOffsetForText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDYOffsetForText.Location = New System.Drawing.Point(224, 245)
        Me.txtDYOffsetForText.MaxLength = 0
        Me.txtDYOffsetForText.Name = "txtDYOffsetForText"
        Me.txtDYOffsetForText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDYOffsetForText.Size = New System.Drawing.Size(66, 20)
        Me.txtDYOffsetForText.TabIndex = 10
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(15, 196)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(110, 24)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Text Layer"
        '
        'cboTextLayer
        '
        Me.cboTextLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayer.Location = New System.Drawing.Point(131, 196)
        Me.cboTextLayer.Name = "cboTextLayer"
        Me.cboTextLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayer.Size = New System.Drawing.Size(160, 22)
        Me.cboTextLayer.TabIndex = 7
        '
        'txtSOffsetPrefix
        '
        Me.txtSOffsetPrefix.AcceptsReturn = True
        Me.txtSOffsetPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSOffsetPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSOffsetPrefix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSOffsetPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSOffsetPrefix.Location = New System.Drawing.Point(131, 47)
        Me.txtSOffsetPrefix.MaxLength = 0
        Me.txtSOffsetPrefix.Name = "txtSOffsetPrefix"
        Me.txtSOffsetPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSOffsetPrefix.Size = New System.Drawing.Size(160, 20)
        Me.txtSOffsetPrefix.TabIndex = 1
        '
        'txtSLevelPrefix
        '
        Me.txtSLevelPrefix.AcceptsReturn = True
        Me.txtSLevelPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSLevelPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSLevelPrefix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSLevelPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSLevelPrefix.Location = New System.Drawing.Point(131, 97)
        Me.txtSLevelPrefix.MaxLength = 0
        Me.txtSLevelPrefix.Name = "txtSLevelPrefix"
        Me.txtSLevelPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSLevelPrefix.Size = New System.Drawing.Size(160, 20)
        Me.txtSLevelPrefix.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(15, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(176, 24)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "Decimals for Offset"
        '
        'cboDecimalsOffset
        '
        Me.cboDecimalsOffset.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimalsOffset.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimalsOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimalsOffset.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalsOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimalsOffset.Location = New System.Drawing.Point(131, 72)
        Me.cboDecimalsOffset.Name = "cboDecimalsOffset"
        Me.cboDecimalsOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimalsOffset.Size = New System.Drawing.Size(48, 22)
        Me.cboDecimalsOffset.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(15, 121)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(176, 24)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Decimals for Elevation"
        '
        'cboDecimalsLevel
        '
        Me.cboDecimalsLevel.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimalsLevel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimalsLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimalsLevel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimalsLevel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimalsLevel.Location = New System.Drawing.Point(131, 121)
        Me.cboDecimalsLevel.Name = "cboDecimalsLevel"
        Me.cboDecimalsLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimalsLevel.Size = New System.Drawing.Size(48, 22)
        Me.cboDecimalsLevel.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(15, 269)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(118, 24)
        Me.Label22.TabIndex = 23
        Me.Label22.Text = "Text Origin Horizontal"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(15, 293)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(121, 24)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Text Origin Vertical"
        '
        'cboTextHorizontal
        '
        Me.cboTextHorizontal.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextHorizontal.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextHorizontal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextHorizontal.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextHorizontal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextHorizontal.Location = New System.Drawing.Point(131, 269)
        Me.cboTextHorizontal.Name = "cboTextHorizontal"
        Me.cboTextHorizontal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextHorizontal.Size = New System.Drawing.Size(160, 22)
        Me.cboTextHorizontal.TabIndex = 11
        '
        'cboTextVertical
        '
        Me.cboTextVertical.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextVertical.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextVertical.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextVertical.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextVertical.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextVertical.Location = New System.Drawing.Point(131, 293)
        Me.cboTextVertical.Name = "cboTextVertical"
        Me.cboTextVertical.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextVertical.Size = New System.Drawing.Size(160, 22)
        Me.cboTextVertical.TabIndex = 12
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.cboSelectLayer)
        Me.Frame4.Controls.Add(Me.optClosest)
        Me.Frame4.Controls.Add(Me.optFurthest)
        Me.Frame4.Controls.Add(Me.optAll)
        Me.Frame4.Controls.Add(Me.Label20)
        Me.Frame4.Controls.Add(Me.Label21)
        Me.Frame4.Controls.Add(Me.txtDMaximumOffset)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(6, 6)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(392, 104)
        Me.Frame4.TabIndex = 11
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Layer and Offset Controls"
        '
        'cboSelectLayer
        '
        Me.cboSelectLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboSelectLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSelectLayer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSelectLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSelectLayer.Location = New System.Drawing.Point(226, 24)
        Me.cboSelectLayer.Name = "cboSelectLayer"
        Me.cboSelectLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSelectLayer.Size = New System.Drawing.Size(144, 22)
        Me.cboSelectLayer.TabIndex = 0
        '
        'optClosest
        '
        Me.optClosest.BackColor = System.Drawing.SystemColors.Control
        Me.optClosest.Checked = True
        Me.optClosest.Cursor = System.Windows.Forms.Cursors.Default
        Me.optClosest.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClosest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optClosest.Location = New System.Drawing.Point(18, 72)
        Me.optClosest.Name = "optClosest"
        Me.optClosest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optClosest.Size = New System.Drawing.Size(108, 24)
        Me.optClosest.TabIndex = 2
        Me.optClosest.TabStop = True
        Me.optClosest.Text = "Closest Points"
        Me.optClosest.UseVisualStyleBackColor = False
        '
        'optFurthest
        '
        Me.optFurthest.BackColor = System.Drawing.SystemColors.Control
        Me.optFurthest.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFurthest.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFurthest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFurthest.Location = New System.Drawing.Point(138, 72)
        Me.optFurthest.Name = "optFurthest"
        Me.optFurthest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFurthest.Size = New System.Drawing.Size(113, 24)
        Me.optFurthest.TabIndex = 3
        Me.optFurthest.TabStop = True
        Me.optFurthest.Text = "Furthest Points"
        Me.optFurthest.UseVisualStyleBackColor = False
        '
        'optAll
        '
        Me.optAll.BackColor = System.Drawing.SystemColors.Control
        Me.optAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAll.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAll.Location = New System.Drawing.Point(266, 72)
        Me.optAll.Name = "optAll"
        Me.optAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAll.Size = New System.Drawing.Size(115, 24)
        Me.optAll.TabIndex = 4
        Me.optAll.TabStop = True
        Me.optAll.Text = "All Points"
        Me.optAll.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(18, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(192, 24)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Layer (edit and use * for wild card)"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(18, 51)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(128, 24)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "Maximum Offset"
        '
        'txtDMaximumOffset
        '
        Me.txtDMaximumOffset.AcceptsReturn = True
        Me.txtDMaximumOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDMaximumOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDMaximumOffset.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDMaximumOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDMaximumOffset.Location = New System.Drawing.Point(226, 51)
        Me.txtDMaximumOffset.MaxLength = 0
        Me.txtDMaximumOffset.Name = "txtDMaximumOffset"
        Me.txtDMaximumOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDMaximumOffset.Size = New System.Drawing.Size(96, 20)
        Me.txtDMaximumOffset.TabIndex = 1
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.cboMainSurface)
        Me.Frame1.Controls.Add(Me.cboAlternateSurface)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 113)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(392, 77)
        Me.Frame1.TabIndex = 12
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Surfaces"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(152, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Line Distance Above"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(152, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Line Distance Below"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(152, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Layer"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(18, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(152, 24)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Main Surface"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(18, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(152, 24)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Alternate Surface"
        '
        'cboMainSurface
        '
        Me.cboMainSurface.BackColor = System.Drawing.SystemColors.Window
        Me.cboMainSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMainSurface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMainSurface.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMainSurface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMainSurface.Location = New System.Drawing.Point(210, 16)
        Me.cboMainSurface.Name = "cboMainSurface"
        Me.cboMainSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboMainSurface.Size = New System.Drawing.Size(144, 22)
        Me.cboMainSurface.TabIndex = 0
        '
        'cboAlternateSurface
        '
        Me.cboAlternateSurface.BackColor = System.Drawing.SystemColors.Window
        Me.cboAlternateSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAlternateSurface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlternateSurface.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlternateSurface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAlternateSurface.Location = New System.Drawing.Point(210, 44)
        Me.cboAlternateSurface.Name = "cboAlternateSurface"
        Me.cboAlternateSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAlternateSurface.Size = New System.Drawing.Size(144, 22)
        Me.cboAlternateSurface.TabIndex = 1
        '
        'txtDDistAbove
        '
        Me.txtDDistAbove.AcceptsReturn = True
        Me.txtDDistAbove.BackColor = System.Drawing.SystemColors.Window
        Me.txtDDistAbove.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDDistAbove.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDDistAbove.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDDistAbove.Location = New System.Drawing.Point(138, 16)
        Me.txtDDistAbove.MaxLength = 0
        Me.txtDDistAbove.Name = "txtDDistAbove"
        Me.txtDDistAbove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDDistAbove.Size = New System.Drawing.Size(80, 20)
        Me.txtDDistAbove.TabIndex = 2
        '
        'txtDDistBelow
        '
        Me.txtDDistBelow.AcceptsReturn = True
        Me.txtDDistBelow.BackColor = System.Drawing.SystemColors.Window
        Me.txtDDistBelow.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDDistBelow.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDDistBelow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDDistBelow.Location = New System.Drawing.Point(138, 40)
        Me.txtDDistBelow.MaxLength = 0
        Me.txtDDistBelow.Name = "txtDDistBelow"
        Me.txtDDistBelow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDDistBelow.Size = New System.Drawing.Size(80, 20)
        Me.txtDDistBelow.TabIndex = 3
        '
        'cboLineLayer
        '
        Me.cboLineLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboLineLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLineLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineLayer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLineLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLineLayer.Location = New System.Drawing.Point(138, 64)
        Me.cboLineLayer.Name = "cboLineLayer"
        Me.cboLineLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLineLayer.Size = New System.Drawing.Size(144, 22)
        Me.cboLineLayer.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(712, 440)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Offsets and Optional Range"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtsdescription)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Controls.Add(Me.txtdEndChain)
        Me.GroupBox7.Controls.Add(Me.txtdStartChain)
        Me.GroupBox7.Controls.Add(Me.Label36)
        Me.GroupBox7.Controls.Add(Me.Label35)
        Me.GroupBox7.Location = New System.Drawing.Point(19, 17)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(330, 104)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Plot Range and Description"
        '
        'txtsdescription
        '
        Me.txtsdescription.Location = New System.Drawing.Point(95, 75)
        Me.txtsdescription.Name = "txtsdescription"
        Me.txtsdescription.Size = New System.Drawing.Size(227, 20)
        Me.txtsdescription.TabIndex = 5
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(17, 78)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(60, 13)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "Description"
        '
        'txtdEndChain
        '
        Me.txtdEndChain.Location = New System.Drawing.Point(95, 49)
        Me.txtdEndChain.Name = "txtdEndChain"
        Me.txtdEndChain.Size = New System.Drawing.Size(92, 20)
        Me.txtdEndChain.TabIndex = 3
        '
        'txtdStartChain
        '
        Me.txtdStartChain.Location = New System.Drawing.Point(95, 23)
        Me.txtdStartChain.Name = "txtdStartChain"
        Me.txtdStartChain.Size = New System.Drawing.Size(92, 20)
        Me.txtdStartChain.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(17, 52)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(26, 13)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "End"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(17, 27)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(29, 13)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Start"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.flexOffsets)
        Me.GroupBox4.Location = New System.Drawing.Point(19, 127)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(330, 147)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Offsets"
        '
        'flexOffsets
        '
        Me.flexOffsets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexOffsets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3})
        Me.flexOffsets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexOffsets.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexOffsets.Location = New System.Drawing.Point(3, 16)
        Me.flexOffsets.Name = "flexOffsets"
        Me.flexOffsets.RowHeadersVisible = False
        Me.flexOffsets.Size = New System.Drawing.Size(324, 128)
        Me.flexOffsets.TabIndex = 1
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = "Offset"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.flexCodes)
        Me.GroupBox3.Location = New System.Drawing.Point(19, 274)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(330, 147)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Codes"
        '
        'flexCodes
        '
        Me.flexCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexCodes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2})
        Me.flexCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexCodes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexCodes.Location = New System.Drawing.Point(3, 16)
        Me.flexCodes.Name = "flexCodes"
        Me.flexCodes.RowHeadersVisible = False
        Me.flexCodes.Size = New System.Drawing.Size(324, 128)
        Me.flexCodes.TabIndex = 1
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Code"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.flexAlignments)
        Me.GroupBox2.Location = New System.Drawing.Point(358, 127)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(348, 147)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Alignments"
        Me.GroupBox2.Visible = False
        '
        'flexAlignments
        '
        Me.flexAlignments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexAlignments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.flexAlignments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexAlignments.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexAlignments.Location = New System.Drawing.Point(3, 16)
        Me.flexAlignments.Name = "flexAlignments"
        Me.flexAlignments.RowHeadersVisible = False
        Me.flexAlignments.Size = New System.Drawing.Size(342, 128)
        Me.flexAlignments.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Alignment"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.flexLayers)
        Me.GroupBox1.Location = New System.Drawing.Point(358, 274)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(348, 147)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Layers"
        Me.GroupBox1.Visible = False
        '
        'flexLayers
        '
        Me.flexLayers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexLayers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.flexLayers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexLayers.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexLayers.Location = New System.Drawing.Point(3, 16)
        Me.flexLayers.Name = "flexLayers"
        Me.flexLayers.RowHeadersVisible = False
        Me.flexLayers.Size = New System.Drawing.Size(342, 128)
        Me.flexLayers.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Layer"
        Me.Column1.Name = "Column1"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.Frame2)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(712, 440)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Optional Symbol"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cboSymbolName)
        Me.Frame2.Controls.Add(Me.txtDSymbolXOffset)
        Me.Frame2.Controls.Add(Me.cboSymbolLayer)
        Me.Frame2.Controls.Add(Me.txtDSymbolYOffset)
        Me.Frame2.Controls.Add(Me.chkscaley)
        Me.Frame2.Controls.Add(Me.chkscalex)
        Me.Frame2.Controls.Add(Me.chkAttachSymbol)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.Label17)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 15)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(343, 205)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Optional Symbol"
        '
        'chkscaley
        '
        Me.chkscaley.BackColor = System.Drawing.SystemColors.Control
        Me.chkscaley.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkscaley.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkscaley.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkscaley.Location = New System.Drawing.Point(21, 169)
        Me.chkscaley.Name = "chkscaley"
        Me.chkscaley.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkscaley.Size = New System.Drawing.Size(160, 24)
        Me.chkscaley.TabIndex = 9
        Me.chkscaley.Text = "Scale in Y direction"
        Me.chkscaley.UseVisualStyleBackColor = False
        '
        'chkscalex
        '
        Me.chkscalex.BackColor = System.Drawing.SystemColors.Control
        Me.chkscalex.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkscalex.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkscalex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkscalex.Location = New System.Drawing.Point(21, 143)
        Me.chkscalex.Name = "chkscalex"
        Me.chkscalex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkscalex.Size = New System.Drawing.Size(160, 24)
        Me.chkscalex.TabIndex = 8
        Me.chkscalex.Text = "Scale in X direction"
        Me.chkscalex.UseVisualStyleBackColor = False
        '
        'chkAttachSymbol
        '
        Me.chkAttachSymbol.BackColor = System.Drawing.SystemColors.Control
        Me.chkAttachSymbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAttachSymbol.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAttachSymbol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAttachSymbol.Location = New System.Drawing.Point(18, 16)
        Me.chkAttachSymbol.Name = "chkAttachSymbol"
        Me.chkAttachSymbol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAttachSymbol.Size = New System.Drawing.Size(160, 24)
        Me.chkAttachSymbol.TabIndex = 0
        Me.chkAttachSymbol.Text = "Attach Symbol"
        Me.chkAttachSymbol.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(18, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(160, 24)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Symbol Name"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(160, 24)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Symbol X Offset"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(18, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(160, 24)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Symbol Layer"
        '
        'cboSymbolName
        '
        Me.cboSymbolName.BackColor = System.Drawing.SystemColors.Window
        Me.cboSymbolName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSymbolName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSymbolName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSymbolName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSymbolName.Location = New System.Drawing.Point(130, 37)
        Me.cboSymbolName.Name = "cboSymbolName"
        Me.cboSymbolName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSymbolName.Size = New System.Drawing.Size(207, 22)
        Me.cboSymbolName.TabIndex = 0
        '
        'txtDSymbolXOffset
        '
        Me.txtDSymbolXOffset.AcceptsReturn = True
        Me.txtDSymbolXOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDSymbolXOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDSymbolXOffset.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDSymbolXOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDSymbolXOffset.Location = New System.Drawing.Point(130, 65)
        Me.txtDSymbolXOffset.MaxLength = 0
        Me.txtDSymbolXOffset.Name = "txtDSymbolXOffset"
        Me.txtDSymbolXOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDSymbolXOffset.Size = New System.Drawing.Size(88, 20)
        Me.txtDSymbolXOffset.TabIndex = 1
        '
        'cboSymbolLayer
        '
        Me.cboSymbolLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboSymbolLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSymbolLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSymbolLayer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSymbolLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSymbolLayer.Location = New System.Drawing.Point(130, 117)
        Me.cboSymbolLayer.Name = "cboSymbolLayer"
        Me.cboSymbolLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSymbolLayer.Size = New System.Drawing.Size(207, 22)
        Me.cboSymbolLayer.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(18, 94)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(160, 24)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Symbol Y Offset"
        '
        'txtDSymbolYOffset
        '
        Me.txtDSymbolYOffset.AcceptsReturn = True
        Me.txtDSymbolYOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDSymbolYOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDSymbolYOffset.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDSymbolYOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDSymbolYOffset.Location = New System.Drawing.Point(130, 91)
        Me.txtDSymbolYOffset.MaxLength = 0
        Me.txtDSymbolYOffset.Name = "txtDSymbolYOffset"
        Me.txtDSymbolYOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDSymbolYOffset.Size = New System.Drawing.Size(88, 20)
        Me.txtDSymbolYOffset.TabIndex = 2
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.txtsfillsuffix)
        Me.GroupBox6.Controls.Add(Me.txtsfillprefix)
        Me.GroupBox6.Controls.Add(Me.txtscutsuffix)
        Me.GroupBox6.Controls.Add(Me.txtscutprefix)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.txtdHeightDiffAdjustment)
        Me.GroupBox6.Controls.Add(Me.cboFillSign)
        Me.GroupBox6.Controls.Add(Me.cboCutSign)
        Me.GroupBox6.Controls.Add(Me.cboHeightDiffSecond)
        Me.GroupBox6.Controls.Add(Me.cboHtDiffFirst)
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.GroupBox6.Controls.Add(Me.cboHDiffDecimals)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Location = New System.Drawing.Point(357, 15)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(344, 356)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Height Differences"
        Me.GroupBox6.Visible = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(15, 314)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(84, 24)
        Me.Label32.TabIndex = 46
        Me.Label32.Text = "Fill Suffix"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(15, 281)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(84, 24)
        Me.Label28.TabIndex = 45
        Me.Label28.Text = "Fill Prefix"
        '
        'txtsfillsuffix
        '
        Me.txtsfillsuffix.AcceptsReturn = True
        Me.txtsfillsuffix.BackColor = System.Drawing.SystemColors.Window
        Me.txtsfillsuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtsfillsuffix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsfillsuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtsfillsuffix.Location = New System.Drawing.Point(128, 316)
        Me.txtsfillsuffix.MaxLength = 0
        Me.txtsfillsuffix.Name = "txtsfillsuffix"
        Me.txtsfillsuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtsfillsuffix.Size = New System.Drawing.Size(96, 20)
        Me.txtsfillsuffix.TabIndex = 44
        '
        'txtsfillprefix
        '
        Me.txtsfillprefix.AcceptsReturn = True
        Me.txtsfillprefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtsfillprefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtsfillprefix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsfillprefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtsfillprefix.Location = New System.Drawing.Point(128, 283)
        Me.txtsfillprefix.MaxLength = 0
        Me.txtsfillprefix.Name = "txtsfillprefix"
        Me.txtsfillprefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtsfillprefix.Size = New System.Drawing.Size(96, 20)
        Me.txtsfillprefix.TabIndex = 43
        '
        'txtscutsuffix
        '
        Me.txtscutsuffix.AcceptsReturn = True
        Me.txtscutsuffix.BackColor = System.Drawing.SystemColors.Window
        Me.txtscutsuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtscutsuffix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtscutsuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtscutsuffix.Location = New System.Drawing.Point(128, 250)
        Me.txtscutsuffix.MaxLength = 0
        Me.txtscutsuffix.Name = "txtscutsuffix"
        Me.txtscutsuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtscutsuffix.Size = New System.Drawing.Size(96, 20)
        Me.txtscutsuffix.TabIndex = 42
        '
        'txtscutprefix
        '
        Me.txtscutprefix.AcceptsReturn = True
        Me.txtscutprefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtscutprefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtscutprefix.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtscutprefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtscutprefix.Location = New System.Drawing.Point(128, 217)
        Me.txtscutprefix.MaxLength = 0
        Me.txtscutprefix.Name = "txtscutprefix"
        Me.txtscutprefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtscutprefix.Size = New System.Drawing.Size(96, 20)
        Me.txtscutprefix.TabIndex = 41
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(15, 248)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(84, 24)
        Me.Label27.TabIndex = 40
        Me.Label27.Text = "Cut Suffix"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(15, 215)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(84, 24)
        Me.Label26.TabIndex = 39
        Me.Label26.Text = "Cut Prefix"
        '
        'txtdHeightDiffAdjustment
        '
        Me.txtdHeightDiffAdjustment.AcceptsReturn = True
        Me.txtdHeightDiffAdjustment.BackColor = System.Drawing.SystemColors.Window
        Me.txtdHeightDiffAdjustment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdHeightDiffAdjustment.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdHeightDiffAdjustment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdHeightDiffAdjustment.Location = New System.Drawing.Point(128, 81)
        Me.txtdHeightDiffAdjustment.MaxLength = 0
        Me.txtdHeightDiffAdjustment.Name = "txtdHeightDiffAdjustment"
        Me.txtdHeightDiffAdjustment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdHeightDiffAdjustment.Size = New System.Drawing.Size(96, 20)
        Me.txtdHeightDiffAdjustment.TabIndex = 38
        '
        'cboFillSign
        '
        Me.cboFillSign.BackColor = System.Drawing.SystemColors.Window
        Me.cboFillSign.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFillSign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFillSign.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFillSign.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFillSign.Location = New System.Drawing.Point(128, 183)
        Me.cboFillSign.Name = "cboFillSign"
        Me.cboFillSign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFillSign.Size = New System.Drawing.Size(48, 22)
        Me.cboFillSign.TabIndex = 37
        '
        'cboCutSign
        '
        Me.cboCutSign.BackColor = System.Drawing.SystemColors.Window
        Me.cboCutSign.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCutSign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCutSign.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCutSign.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCutSign.Location = New System.Drawing.Point(128, 147)
        Me.cboCutSign.Name = "cboCutSign"
        Me.cboCutSign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCutSign.Size = New System.Drawing.Size(48, 22)
        Me.cboCutSign.TabIndex = 36
        '
        'cboHeightDiffSecond
        '
        Me.cboHeightDiffSecond.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeightDiffSecond.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeightDiffSecond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeightDiffSecond.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeightDiffSecond.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeightDiffSecond.Location = New System.Drawing.Point(128, 55)
        Me.cboHeightDiffSecond.Name = "cboHeightDiffSecond"
        Me.cboHeightDiffSecond.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeightDiffSecond.Size = New System.Drawing.Size(144, 22)
        Me.cboHeightDiffSecond.TabIndex = 35
        '
        'cboHtDiffFirst
        '
        Me.cboHtDiffFirst.BackColor = System.Drawing.SystemColors.Window
        Me.cboHtDiffFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHtDiffFirst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHtDiffFirst.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHtDiffFirst.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHtDiffFirst.Location = New System.Drawing.Point(128, 30)
        Me.cboHtDiffFirst.Name = "cboHtDiffFirst"
        Me.cboHtDiffFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHtDiffFirst.Size = New System.Drawing.Size(144, 22)
        Me.cboHtDiffFirst.TabIndex = 34
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(15, 182)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(84, 24)
        Me.Label31.TabIndex = 33
        Me.Label31.Text = "Fill Sign"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(15, 146)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(84, 24)
        Me.Label30.TabIndex = 32
        Me.Label30.Text = "Cut Sign"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(15, 110)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(84, 24)
        Me.Label29.TabIndex = 30
        Me.Label29.Text = "Decimals"
        '
        'cboHDiffDecimals
        '
        Me.cboHDiffDecimals.BackColor = System.Drawing.SystemColors.Window
        Me.cboHDiffDecimals.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHDiffDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHDiffDecimals.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHDiffDecimals.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHDiffDecimals.Location = New System.Drawing.Point(128, 111)
        Me.cboHDiffDecimals.Name = "cboHDiffDecimals"
        Me.cboHDiffDecimals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHDiffDecimals.Size = New System.Drawing.Size(48, 22)
        Me.cboHDiffDecimals.TabIndex = 31
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(15, 85)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(59, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Adjustment"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(15, 60)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(84, 13)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Second Surface"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "First Surface"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(111, 248)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(14, 14)
        Me.Label38.TabIndex = 15
        Me.Label38.Text = "X"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cboLineLayer)
        Me.GroupBox8.Controls.Add(Me.txtDDistBelow)
        Me.GroupBox8.Controls.Add(Me.txtDDistAbove)
        Me.GroupBox8.Controls.Add(Me.Label1)
        Me.GroupBox8.Controls.Add(Me.Label2)
        Me.GroupBox8.Controls.Add(Me.Label3)
        Me.GroupBox8.Location = New System.Drawing.Point(404, 338)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(299, 96)
        Me.GroupBox8.TabIndex = 15
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Line Display"
        '
        'frmXsectPlotBdyByLay7
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(728, 517)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblFormNumber)
        Me.Controls.Add(Me.CommandButton3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectPlotBdyByLay7"
        Me.Text = "Boundary Specification"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.flexStacking, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.flexOffsets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.flexCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.flexAlignments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.flexLayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents txtText As System.Windows.Forms.TextBox
	Public WithEvents txtDHeight As System.Windows.Forms.TextBox
	Public WithEvents cboTextFont As System.Windows.Forms.ComboBox
	Public WithEvents txtDTextAngle As System.Windows.Forms.TextBox
	Public WithEvents txtDXOffsetforText As System.Windows.Forms.TextBox
	Public WithEvents txtDYOffsetForText As System.Windows.Forms.TextBox
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents cboTextLayer As System.Windows.Forms.ComboBox
	Public WithEvents txtSOffsetPrefix As System.Windows.Forms.TextBox
	Public WithEvents txtSLevelPrefix As System.Windows.Forms.TextBox
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents cboDecimalsOffset As System.Windows.Forms.ComboBox
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents cboDecimalsLevel As System.Windows.Forms.ComboBox
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label23 As System.Windows.Forms.Label
	Public WithEvents cboTextHorizontal As System.Windows.Forms.ComboBox
	Public WithEvents cboTextVertical As System.Windows.Forms.ComboBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents cboSelectLayer As System.Windows.Forms.ComboBox
	Public WithEvents optClosest As System.Windows.Forms.RadioButton
	Public WithEvents optFurthest As System.Windows.Forms.RadioButton
	Public WithEvents optAll As System.Windows.Forms.RadioButton
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents txtDMaximumOffset As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents cboMainSurface As System.Windows.Forms.ComboBox
	Public WithEvents cboAlternateSurface As System.Windows.Forms.ComboBox
    Public WithEvents txtDDistAbove As System.Windows.Forms.TextBox
    Public WithEvents txtDDistBelow As System.Windows.Forms.TextBox
    Public WithEvents cboLineLayer As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents flexOffsets As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents flexCodes As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents flexAlignments As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents flexLayers As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents txtsfillsuffix As System.Windows.Forms.TextBox
    Public WithEvents txtsfillprefix As System.Windows.Forms.TextBox
    Public WithEvents txtscutsuffix As System.Windows.Forms.TextBox
    Public WithEvents txtscutprefix As System.Windows.Forms.TextBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents txtdHeightDiffAdjustment As System.Windows.Forms.TextBox
    Public WithEvents cboFillSign As System.Windows.Forms.ComboBox
    Public WithEvents cboCutSign As System.Windows.Forms.ComboBox
    Public WithEvents cboHeightDiffSecond As System.Windows.Forms.ComboBox
    Public WithEvents cboHtDiffFirst As System.Windows.Forms.ComboBox
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents cboHDiffDecimals As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents flexStacking As System.Windows.Forms.DataGridView
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkAttachSymbol As System.Windows.Forms.CheckBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cboSymbolName As System.Windows.Forms.ComboBox
    Public WithEvents txtDSymbolXOffset As System.Windows.Forms.TextBox
    Public WithEvents cboSymbolLayer As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents txtDSymbolYOffset As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents txtdEndChain As System.Windows.Forms.TextBox
    Friend WithEvents txtdStartChain As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtsdescription As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents chkscaley As System.Windows.Forms.CheckBox
    Public WithEvents chkscalex As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
#End Region
End Class

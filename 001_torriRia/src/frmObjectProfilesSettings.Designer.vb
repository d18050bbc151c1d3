<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObjectProfilesSettings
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtdYOffset = New System.Windows.Forms.TextBox()
        Me.txtdXOffset = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.cboTextJustification = New System.Windows.Forms.ComboBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.txtdCrankingDistance2 = New System.Windows.Forms.TextBox()
        Me.txtdCrankingDistance1 = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.chkUseFixedDatum = New System.Windows.Forms.CheckBox()
        Me.Label003_x3 = New System.Windows.Forms.Label()
        Me.cboDatumJustify = New System.Windows.Forms.ComboBox()
        Me.Label003_x4 = New System.Windows.Forms.Label()
        Me.cboDatumPosition = New System.Windows.Forms.ComboBox()
        Me.Label003_x8 = New System.Windows.Forms.Label()
        Me.txtDDatumRounding = New System.Windows.Forms.TextBox()
        Me.Label003_x9 = New System.Windows.Forms.Label()
        Me.txtDDatumMinimumClearance = New System.Windows.Forms.TextBox()
        Me.txtDFixedDatumLevel = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkDatumRemoveTrailingDecimal = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label003_x5 = New System.Windows.Forms.Label()
        Me.chkDatumRemoveTrailingZero = New System.Windows.Forms.CheckBox()
        Me.txtDDatumTextHeight = New System.Windows.Forms.TextBox()
        Me.cboDatumDecimalPlaces = New System.Windows.Forms.ComboBox()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.txtSDatumSuffix = New System.Windows.Forms.TextBox()
        Me.Label003_x1 = New System.Windows.Forms.Label()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSDatumPrefix = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label003_x2 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.cboPlotLineLayerDefault = New System.Windows.Forms.ComboBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.cboFiguresDecimal = New System.Windows.Forms.ComboBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.cboFiguresStyle = New System.Windows.Forms.ComboBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.cboFiguresLayer = New System.Windows.Forms.ComboBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.txtdFiguresHeight = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.cboHeadingTextStyle = New System.Windows.Forms.ComboBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.txtdHeadingHeight = New System.Windows.Forms.TextBox()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.txtDTextAboveBelowOffset = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboBasicLineWorkLayer = New System.Windows.Forms.ComboBox()
        Me.txtDTextStartEndOffset = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtdsymmetricwidth = New System.Windows.Forms.TextBox()
        Me.chkSymmetricWidth = New System.Windows.Forms.CheckBox()
        Me.txtdRightLines = New System.Windows.Forms.TextBox()
        Me.txtdLeftLines = New System.Windows.Forms.TextBox()
        Me.txtdRightText = New System.Windows.Forms.TextBox()
        Me.txtDLeftText = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(637, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(529, 535)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(521, 509)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Datum Specification"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.txtdYOffset)
        Me.GroupBox4.Controls.Add(Me.txtdXOffset)
        Me.GroupBox4.Controls.Add(Me.Label94)
        Me.GroupBox4.Controls.Add(Me.Label93)
        Me.GroupBox4.Controls.Add(Me.cboTextJustification)
        Me.GroupBox4.Controls.Add(Me.Label92)
        Me.GroupBox4.Controls.Add(Me.txtdCrankingDistance2)
        Me.GroupBox4.Controls.Add(Me.txtdCrankingDistance1)
        Me.GroupBox4.Controls.Add(Me.Label83)
        Me.GroupBox4.Controls.Add(Me.Label82)
        Me.GroupBox4.Controls.Add(Me.chkUseFixedDatum)
        Me.GroupBox4.Controls.Add(Me.Label003_x3)
        Me.GroupBox4.Controls.Add(Me.cboDatumJustify)
        Me.GroupBox4.Controls.Add(Me.Label003_x4)
        Me.GroupBox4.Controls.Add(Me.cboDatumPosition)
        Me.GroupBox4.Controls.Add(Me.Label003_x8)
        Me.GroupBox4.Controls.Add(Me.txtDDatumRounding)
        Me.GroupBox4.Controls.Add(Me.Label003_x9)
        Me.GroupBox4.Controls.Add(Me.txtDDatumMinimumClearance)
        Me.GroupBox4.Controls.Add(Me.txtDFixedDatumLevel)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(521, 509)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'txtdYOffset
        '
        Me.txtdYOffset.AcceptsReturn = True
        Me.txtdYOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtdYOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdYOffset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdYOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdYOffset.Location = New System.Drawing.Point(155, 148)
        Me.txtdYOffset.MaxLength = 0
        Me.txtdYOffset.Name = "txtdYOffset"
        Me.txtdYOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdYOffset.Size = New System.Drawing.Size(153, 21)
        Me.txtdYOffset.TabIndex = 85
        '
        'txtdXOffset
        '
        Me.txtdXOffset.AcceptsReturn = True
        Me.txtdXOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtdXOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdXOffset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdXOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdXOffset.Location = New System.Drawing.Point(155, 118)
        Me.txtdXOffset.MaxLength = 0
        Me.txtdXOffset.Name = "txtdXOffset"
        Me.txtdXOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdXOffset.Size = New System.Drawing.Size(153, 21)
        Me.txtdXOffset.TabIndex = 84
        '
        'Label94
        '
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label94.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label94.Location = New System.Drawing.Point(23, 146)
        Me.Label94.Name = "Label94"
        Me.Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label94.Size = New System.Drawing.Size(104, 24)
        Me.Label94.TabIndex = 83
        Me.Label94.Text = "Text Y Offset"
        '
        'Label93
        '
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label93.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label93.Location = New System.Drawing.Point(23, 116)
        Me.Label93.Name = "Label93"
        Me.Label93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label93.Size = New System.Drawing.Size(104, 24)
        Me.Label93.TabIndex = 82
        Me.Label93.Text = "Text X Offset"
        '
        'cboTextJustification
        '
        Me.cboTextJustification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextJustification.Items.AddRange(New Object() {"Left", "Right"})
        Me.cboTextJustification.Location = New System.Drawing.Point(155, 88)
        Me.cboTextJustification.Name = "cboTextJustification"
        Me.cboTextJustification.Size = New System.Drawing.Size(153, 21)
        Me.cboTextJustification.TabIndex = 81
        '
        'Label92
        '
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label92.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label92.Location = New System.Drawing.Point(23, 86)
        Me.Label92.Name = "Label92"
        Me.Label92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label92.Size = New System.Drawing.Size(104, 24)
        Me.Label92.TabIndex = 80
        Me.Label92.Text = "Text Justification"
        '
        'txtdCrankingDistance2
        '
        Me.txtdCrankingDistance2.AcceptsReturn = True
        Me.txtdCrankingDistance2.BackColor = System.Drawing.SystemColors.Window
        Me.txtdCrankingDistance2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdCrankingDistance2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdCrankingDistance2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdCrankingDistance2.Location = New System.Drawing.Point(350, 264)
        Me.txtdCrankingDistance2.MaxLength = 0
        Me.txtdCrankingDistance2.Name = "txtdCrankingDistance2"
        Me.txtdCrankingDistance2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdCrankingDistance2.Size = New System.Drawing.Size(106, 21)
        Me.txtdCrankingDistance2.TabIndex = 79
        '
        'txtdCrankingDistance1
        '
        Me.txtdCrankingDistance1.AcceptsReturn = True
        Me.txtdCrankingDistance1.BackColor = System.Drawing.SystemColors.Window
        Me.txtdCrankingDistance1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdCrankingDistance1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdCrankingDistance1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdCrankingDistance1.Location = New System.Drawing.Point(155, 264)
        Me.txtdCrankingDistance1.MaxLength = 0
        Me.txtdCrankingDistance1.Name = "txtdCrankingDistance1"
        Me.txtdCrankingDistance1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdCrankingDistance1.Size = New System.Drawing.Size(106, 21)
        Me.txtdCrankingDistance1.TabIndex = 78
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(277, 268)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(58, 13)
        Me.Label83.TabIndex = 77
        Me.Label83.Text = "Distance 2"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label82.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(23, 268)
        Me.Label82.Name = "Label82"
        Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label82.Size = New System.Drawing.Size(99, 13)
        Me.Label82.TabIndex = 76
        Me.Label82.Text = "Cranking Distance1"
        '
        'chkUseFixedDatum
        '
        Me.chkUseFixedDatum.AutoSize = True
        Me.chkUseFixedDatum.Location = New System.Drawing.Point(23, 236)
        Me.chkUseFixedDatum.Name = "chkUseFixedDatum"
        Me.chkUseFixedDatum.Size = New System.Drawing.Size(85, 17)
        Me.chkUseFixedDatum.TabIndex = 67
        Me.chkUseFixedDatum.Text = "Fixed Datum"
        Me.chkUseFixedDatum.UseVisualStyleBackColor = True
        '
        'Label003_x3
        '
        Me.Label003_x3.BackColor = System.Drawing.Color.Transparent
        Me.Label003_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x3.Location = New System.Drawing.Point(23, 56)
        Me.Label003_x3.Name = "Label003_x3"
        Me.Label003_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x3.Size = New System.Drawing.Size(104, 24)
        Me.Label003_x3.TabIndex = 62
        Me.Label003_x3.Text = "Position"
        '
        'cboDatumJustify
        '
        Me.cboDatumJustify.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatumJustify.Items.AddRange(New Object() {"Left", "Right"})
        Me.cboDatumJustify.Location = New System.Drawing.Point(155, 58)
        Me.cboDatumJustify.Name = "cboDatumJustify"
        Me.cboDatumJustify.Size = New System.Drawing.Size(153, 21)
        Me.cboDatumJustify.TabIndex = 1
        '
        'Label003_x4
        '
        Me.Label003_x4.BackColor = System.Drawing.Color.Transparent
        Me.Label003_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x4.Location = New System.Drawing.Point(23, 26)
        Me.Label003_x4.Name = "Label003_x4"
        Me.Label003_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x4.Size = New System.Drawing.Size(104, 24)
        Me.Label003_x4.TabIndex = 63
        Me.Label003_x4.Text = "Datum Selection"
        '
        'cboDatumPosition
        '
        Me.cboDatumPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatumPosition.Items.AddRange(New Object() {"Lowest Value"})
        Me.cboDatumPosition.Location = New System.Drawing.Point(155, 28)
        Me.cboDatumPosition.Name = "cboDatumPosition"
        Me.cboDatumPosition.Size = New System.Drawing.Size(153, 21)
        Me.cboDatumPosition.TabIndex = 0
        '
        'Label003_x8
        '
        Me.Label003_x8.BackColor = System.Drawing.Color.Transparent
        Me.Label003_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x8.Location = New System.Drawing.Point(23, 176)
        Me.Label003_x8.Name = "Label003_x8"
        Me.Label003_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x8.Size = New System.Drawing.Size(104, 24)
        Me.Label003_x8.TabIndex = 64
        Me.Label003_x8.Text = "Rounding"
        '
        'txtDDatumRounding
        '
        Me.txtDDatumRounding.AcceptsReturn = True
        Me.txtDDatumRounding.BackColor = System.Drawing.SystemColors.Window
        Me.txtDDatumRounding.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDDatumRounding.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDDatumRounding.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDDatumRounding.Location = New System.Drawing.Point(155, 178)
        Me.txtDDatumRounding.MaxLength = 0
        Me.txtDDatumRounding.Name = "txtDDatumRounding"
        Me.txtDDatumRounding.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDDatumRounding.Size = New System.Drawing.Size(153, 21)
        Me.txtDDatumRounding.TabIndex = 2
        '
        'Label003_x9
        '
        Me.Label003_x9.BackColor = System.Drawing.Color.Transparent
        Me.Label003_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x9.Location = New System.Drawing.Point(23, 206)
        Me.Label003_x9.Name = "Label003_x9"
        Me.Label003_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x9.Size = New System.Drawing.Size(104, 24)
        Me.Label003_x9.TabIndex = 65
        Me.Label003_x9.Text = "Minimum Distance"
        '
        'txtDDatumMinimumClearance
        '
        Me.txtDDatumMinimumClearance.AcceptsReturn = True
        Me.txtDDatumMinimumClearance.BackColor = System.Drawing.SystemColors.Window
        Me.txtDDatumMinimumClearance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDDatumMinimumClearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDDatumMinimumClearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDDatumMinimumClearance.Location = New System.Drawing.Point(155, 208)
        Me.txtDDatumMinimumClearance.MaxLength = 0
        Me.txtDDatumMinimumClearance.Name = "txtDDatumMinimumClearance"
        Me.txtDDatumMinimumClearance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDDatumMinimumClearance.Size = New System.Drawing.Size(153, 21)
        Me.txtDDatumMinimumClearance.TabIndex = 3
        '
        'txtDFixedDatumLevel
        '
        Me.txtDFixedDatumLevel.AcceptsReturn = True
        Me.txtDFixedDatumLevel.BackColor = System.Drawing.SystemColors.Window
        Me.txtDFixedDatumLevel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDFixedDatumLevel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDFixedDatumLevel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDFixedDatumLevel.Location = New System.Drawing.Point(155, 234)
        Me.txtDFixedDatumLevel.MaxLength = 0
        Me.txtDFixedDatumLevel.Name = "txtDFixedDatumLevel"
        Me.txtDFixedDatumLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDFixedDatumLevel.Size = New System.Drawing.Size(153, 21)
        Me.txtDFixedDatumLevel.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(521, 509)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Datum/Drawing"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(515, 503)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkDatumRemoveTrailingDecimal)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label003_x5)
        Me.GroupBox3.Controls.Add(Me.chkDatumRemoveTrailingZero)
        Me.GroupBox3.Controls.Add(Me.txtDDatumTextHeight)
        Me.GroupBox3.Controls.Add(Me.cboDatumDecimalPlaces)
        Me.GroupBox3.Controls.Add(Me.cboTextStyle)
        Me.GroupBox3.Controls.Add(Me.txtSDatumSuffix)
        Me.GroupBox3.Controls.Add(Me.Label003_x1)
        Me.GroupBox3.Controls.Add(Me.cboTextLayer)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtSDatumPrefix)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label003_x2)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(503, 294)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datum"
        '
        'chkDatumRemoveTrailingDecimal
        '
        Me.chkDatumRemoveTrailingDecimal.AutoSize = True
        Me.chkDatumRemoveTrailingDecimal.Checked = True
        Me.chkDatumRemoveTrailingDecimal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDatumRemoveTrailingDecimal.Location = New System.Drawing.Point(18, 222)
        Me.chkDatumRemoveTrailingDecimal.Name = "chkDatumRemoveTrailingDecimal"
        Me.chkDatumRemoveTrailingDecimal.Size = New System.Drawing.Size(144, 17)
        Me.chkDatumRemoveTrailingDecimal.TabIndex = 7
        Me.chkDatumRemoveTrailingDecimal.Text = "Remove Trailing Decimal"
        Me.chkDatumRemoveTrailingDecimal.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(15, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Text Layer"
        '
        'Label003_x5
        '
        Me.Label003_x5.BackColor = System.Drawing.Color.Transparent
        Me.Label003_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x5.Location = New System.Drawing.Point(15, 160)
        Me.Label003_x5.Name = "Label003_x5"
        Me.Label003_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x5.Size = New System.Drawing.Size(104, 24)
        Me.Label003_x5.TabIndex = 49
        Me.Label003_x5.Text = "Decimal Places"
        '
        'chkDatumRemoveTrailingZero
        '
        Me.chkDatumRemoveTrailingZero.AutoSize = True
        Me.chkDatumRemoveTrailingZero.Checked = True
        Me.chkDatumRemoveTrailingZero.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDatumRemoveTrailingZero.Location = New System.Drawing.Point(18, 197)
        Me.chkDatumRemoveTrailingZero.Name = "chkDatumRemoveTrailingZero"
        Me.chkDatumRemoveTrailingZero.Size = New System.Drawing.Size(133, 17)
        Me.chkDatumRemoveTrailingZero.TabIndex = 6
        Me.chkDatumRemoveTrailingZero.Text = "Remove Trailing Zeros"
        Me.chkDatumRemoveTrailingZero.UseVisualStyleBackColor = True
        '
        'txtDDatumTextHeight
        '
        Me.txtDDatumTextHeight.AcceptsReturn = True
        Me.txtDDatumTextHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDDatumTextHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDDatumTextHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDDatumTextHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDDatumTextHeight.Location = New System.Drawing.Point(151, 77)
        Me.txtDDatumTextHeight.MaxLength = 0
        Me.txtDDatumTextHeight.Name = "txtDDatumTextHeight"
        Me.txtDDatumTextHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDDatumTextHeight.Size = New System.Drawing.Size(106, 21)
        Me.txtDDatumTextHeight.TabIndex = 2
        '
        'cboDatumDecimalPlaces
        '
        Me.cboDatumDecimalPlaces.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatumDecimalPlaces.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.cboDatumDecimalPlaces.Location = New System.Drawing.Point(151, 157)
        Me.cboDatumDecimalPlaces.Name = "cboDatumDecimalPlaces"
        Me.cboDatumDecimalPlaces.Size = New System.Drawing.Size(106, 21)
        Me.cboDatumDecimalPlaces.TabIndex = 5
        '
        'cboTextStyle
        '
        Me.cboTextStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyle.Location = New System.Drawing.Point(151, 49)
        Me.cboTextStyle.Name = "cboTextStyle"
        Me.cboTextStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyle.Size = New System.Drawing.Size(210, 21)
        Me.cboTextStyle.TabIndex = 1
        '
        'txtSDatumSuffix
        '
        Me.txtSDatumSuffix.AcceptsReturn = True
        Me.txtSDatumSuffix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSDatumSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSDatumSuffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSDatumSuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSDatumSuffix.Location = New System.Drawing.Point(151, 130)
        Me.txtSDatumSuffix.MaxLength = 0
        Me.txtSDatumSuffix.Name = "txtSDatumSuffix"
        Me.txtSDatumSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSDatumSuffix.Size = New System.Drawing.Size(106, 21)
        Me.txtSDatumSuffix.TabIndex = 4
        '
        'Label003_x1
        '
        Me.Label003_x1.BackColor = System.Drawing.Color.Transparent
        Me.Label003_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x1.Location = New System.Drawing.Point(15, 101)
        Me.Label003_x1.Name = "Label003_x1"
        Me.Label003_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x1.Size = New System.Drawing.Size(104, 24)
        Me.Label003_x1.TabIndex = 64
        Me.Label003_x1.Text = "Prefix"
        '
        'cboTextLayer
        '
        Me.cboTextLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayer.Location = New System.Drawing.Point(151, 22)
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
        Me.Label11.Location = New System.Drawing.Point(15, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 70
        Me.Label11.Text = "Text Style"
        '
        'txtSDatumPrefix
        '
        Me.txtSDatumPrefix.AcceptsReturn = True
        Me.txtSDatumPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSDatumPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSDatumPrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSDatumPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSDatumPrefix.Location = New System.Drawing.Point(151, 103)
        Me.txtSDatumPrefix.MaxLength = 0
        Me.txtSDatumPrefix.Name = "txtSDatumPrefix"
        Me.txtSDatumPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSDatumPrefix.Size = New System.Drawing.Size(106, 21)
        Me.txtSDatumPrefix.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(15, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "Text Height"
        '
        'Label003_x2
        '
        Me.Label003_x2.BackColor = System.Drawing.Color.Transparent
        Me.Label003_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x2.Location = New System.Drawing.Point(15, 128)
        Me.Label003_x2.Name = "Label003_x2"
        Me.Label003_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x2.Size = New System.Drawing.Size(104, 24)
        Me.Label003_x2.TabIndex = 65
        Me.Label003_x2.Text = "Suffix"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(521, 509)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Widths and Text"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.GroupBox9)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(515, 503)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.cboPlotLineLayerDefault)
        Me.GroupBox17.Controls.Add(Me.Label91)
        Me.GroupBox17.Controls.Add(Me.cboFiguresDecimal)
        Me.GroupBox17.Controls.Add(Me.Label87)
        Me.GroupBox17.Controls.Add(Me.cboFiguresStyle)
        Me.GroupBox17.Controls.Add(Me.Label88)
        Me.GroupBox17.Controls.Add(Me.cboFiguresLayer)
        Me.GroupBox17.Controls.Add(Me.Label89)
        Me.GroupBox17.Controls.Add(Me.Label90)
        Me.GroupBox17.Controls.Add(Me.txtdFiguresHeight)
        Me.GroupBox17.Controls.Add(Me.Label84)
        Me.GroupBox17.Controls.Add(Me.cboHeadingTextStyle)
        Me.GroupBox17.Controls.Add(Me.Label85)
        Me.GroupBox17.Controls.Add(Me.txtdHeadingHeight)
        Me.GroupBox17.Controls.Add(Me.cboHeadingLayer)
        Me.GroupBox17.Controls.Add(Me.Label86)
        Me.GroupBox17.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(398, 196)
        Me.GroupBox17.TabIndex = 6
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Default Text Settings"
        '
        'cboPlotLineLayerDefault
        '
        Me.cboPlotLineLayerDefault.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlotLineLayerDefault.FormattingEnabled = True
        Me.cboPlotLineLayerDefault.Location = New System.Drawing.Point(128, 160)
        Me.cboPlotLineLayerDefault.Name = "cboPlotLineLayerDefault"
        Me.cboPlotLineLayerDefault.Size = New System.Drawing.Size(239, 21)
        Me.cboPlotLineLayerDefault.TabIndex = 25
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(14, 164)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(56, 13)
        Me.Label91.TabIndex = 24
        Me.Label91.Text = "Line Layer"
        '
        'cboFiguresDecimal
        '
        Me.cboFiguresDecimal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiguresDecimal.FormattingEnabled = True
        Me.cboFiguresDecimal.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboFiguresDecimal.Location = New System.Drawing.Point(293, 136)
        Me.cboFiguresDecimal.Name = "cboFiguresDecimal"
        Me.cboFiguresDecimal.Size = New System.Drawing.Size(74, 21)
        Me.cboFiguresDecimal.TabIndex = 23
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(14, 92)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(57, 13)
        Me.Label87.TabIndex = 16
        Me.Label87.Text = "Text Layer"
        '
        'cboFiguresStyle
        '
        Me.cboFiguresStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiguresStyle.FormattingEnabled = True
        Me.cboFiguresStyle.Location = New System.Drawing.Point(128, 112)
        Me.cboFiguresStyle.Name = "cboFiguresStyle"
        Me.cboFiguresStyle.Size = New System.Drawing.Size(239, 21)
        Me.cboFiguresStyle.TabIndex = 19
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(14, 116)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(54, 13)
        Me.Label88.TabIndex = 18
        Me.Label88.Text = "Text Style"
        '
        'cboFiguresLayer
        '
        Me.cboFiguresLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFiguresLayer.FormattingEnabled = True
        Me.cboFiguresLayer.Location = New System.Drawing.Point(128, 88)
        Me.cboFiguresLayer.Name = "cboFiguresLayer"
        Me.cboFiguresLayer.Size = New System.Drawing.Size(239, 21)
        Me.cboFiguresLayer.TabIndex = 17
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(14, 140)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(62, 13)
        Me.Label89.TabIndex = 20
        Me.Label89.Text = "Text Height"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(235, 140)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(50, 13)
        Me.Label90.TabIndex = 22
        Me.Label90.Text = "Decimals"
        '
        'txtdFiguresHeight
        '
        Me.txtdFiguresHeight.Location = New System.Drawing.Point(128, 136)
        Me.txtdFiguresHeight.Name = "txtdFiguresHeight"
        Me.txtdFiguresHeight.Size = New System.Drawing.Size(74, 20)
        Me.txtdFiguresHeight.TabIndex = 21
        Me.txtdFiguresHeight.Text = "2.5"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(14, 20)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(76, 13)
        Me.Label84.TabIndex = 10
        Me.Label84.Text = "Heading Layer"
        '
        'cboHeadingTextStyle
        '
        Me.cboHeadingTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingTextStyle.FormattingEnabled = True
        Me.cboHeadingTextStyle.Location = New System.Drawing.Point(128, 40)
        Me.cboHeadingTextStyle.Name = "cboHeadingTextStyle"
        Me.cboHeadingTextStyle.Size = New System.Drawing.Size(239, 21)
        Me.cboHeadingTextStyle.TabIndex = 13
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(14, 44)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(97, 13)
        Me.Label85.TabIndex = 12
        Me.Label85.Text = "Heading Text Style"
        '
        'txtdHeadingHeight
        '
        Me.txtdHeadingHeight.Location = New System.Drawing.Point(131, 64)
        Me.txtdHeadingHeight.Name = "txtdHeadingHeight"
        Me.txtdHeadingHeight.Size = New System.Drawing.Size(74, 20)
        Me.txtdHeadingHeight.TabIndex = 15
        Me.txtdHeadingHeight.Text = "2.5"
        '
        'cboHeadingLayer
        '
        Me.cboHeadingLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingLayer.FormattingEnabled = True
        Me.cboHeadingLayer.Location = New System.Drawing.Point(129, 16)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.Size = New System.Drawing.Size(239, 21)
        Me.cboHeadingLayer.TabIndex = 11
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(14, 68)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(105, 13)
        Me.Label86.TabIndex = 14
        Me.Label86.Text = "Heading Text Height"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.txtDTextAboveBelowOffset)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.cboBasicLineWorkLayer)
        Me.GroupBox9.Controls.Add(Me.txtDTextStartEndOffset)
        Me.GroupBox9.Controls.Add(Me.Label23)
        Me.GroupBox9.Controls.Add(Me.Label24)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 124)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(503, 124)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Linework and Text Settings"
        '
        'txtDTextAboveBelowOffset
        '
        Me.txtDTextAboveBelowOffset.Location = New System.Drawing.Point(287, 76)
        Me.txtDTextAboveBelowOffset.Name = "txtDTextAboveBelowOffset"
        Me.txtDTextAboveBelowOffset.Size = New System.Drawing.Size(100, 20)
        Me.txtDTextAboveBelowOffset.TabIndex = 76
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 13)
        Me.Label14.TabIndex = 73
        Me.Label14.Text = "Basic Linework Layer"
        '
        'cboBasicLineWorkLayer
        '
        Me.cboBasicLineWorkLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBasicLineWorkLayer.FormattingEnabled = True
        Me.cboBasicLineWorkLayer.Location = New System.Drawing.Point(287, 23)
        Me.cboBasicLineWorkLayer.Name = "cboBasicLineWorkLayer"
        Me.cboBasicLineWorkLayer.Size = New System.Drawing.Size(205, 21)
        Me.cboBasicLineWorkLayer.TabIndex = 72
        '
        'txtDTextStartEndOffset
        '
        Me.txtDTextStartEndOffset.Location = New System.Drawing.Point(287, 50)
        Me.txtDTextStartEndOffset.Name = "txtDTextStartEndOffset"
        Me.txtDTextStartEndOffset.Size = New System.Drawing.Size(100, 20)
        Me.txtDTextStartEndOffset.TabIndex = 74
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(11, 53)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(267, 17)
        Me.Label23.TabIndex = 75
        Me.Label23.Text = "Offset for Start/End of Text from a Line (D)"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(11, 79)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(278, 33)
        Me.Label24.TabIndex = 77
        Me.Label24.Text = "Offset for Top/Bottom of Text Above/Below Line (D)"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtdsymmetricwidth)
        Me.GroupBox6.Controls.Add(Me.chkSymmetricWidth)
        Me.GroupBox6.Controls.Add(Me.txtdRightLines)
        Me.GroupBox6.Controls.Add(Me.txtdLeftLines)
        Me.GroupBox6.Controls.Add(Me.txtdRightText)
        Me.GroupBox6.Controls.Add(Me.txtDLeftText)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(503, 118)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Default End Offsets (World)"
        '
        'txtdsymmetricwidth
        '
        Me.txtdsymmetricwidth.Location = New System.Drawing.Point(125, 26)
        Me.txtdsymmetricwidth.Name = "txtdsymmetricwidth"
        Me.txtdsymmetricwidth.Size = New System.Drawing.Size(78, 20)
        Me.txtdsymmetricwidth.TabIndex = 9
        Me.txtdsymmetricwidth.Text = "-15"
        '
        'chkSymmetricWidth
        '
        Me.chkSymmetricWidth.AutoSize = True
        Me.chkSymmetricWidth.Location = New System.Drawing.Point(14, 28)
        Me.chkSymmetricWidth.Name = "chkSymmetricWidth"
        Me.chkSymmetricWidth.Size = New System.Drawing.Size(74, 17)
        Me.chkSymmetricWidth.TabIndex = 8
        Me.chkSymmetricWidth.Text = "Symmetric"
        Me.chkSymmetricWidth.UseVisualStyleBackColor = True
        '
        'txtdRightLines
        '
        Me.txtdRightLines.Location = New System.Drawing.Point(338, 81)
        Me.txtdRightLines.Name = "txtdRightLines"
        Me.txtdRightLines.Size = New System.Drawing.Size(78, 20)
        Me.txtdRightLines.TabIndex = 7
        Me.txtdRightLines.Text = "15"
        '
        'txtdLeftLines
        '
        Me.txtdLeftLines.Location = New System.Drawing.Point(338, 56)
        Me.txtdLeftLines.Name = "txtdLeftLines"
        Me.txtdLeftLines.Size = New System.Drawing.Size(78, 20)
        Me.txtdLeftLines.TabIndex = 6
        Me.txtdLeftLines.Text = "-15"
        '
        'txtdRightText
        '
        Me.txtdRightText.Location = New System.Drawing.Point(125, 81)
        Me.txtdRightText.Name = "txtdRightText"
        Me.txtdRightText.Size = New System.Drawing.Size(78, 20)
        Me.txtdRightText.TabIndex = 5
        Me.txtdRightText.Text = "15"
        '
        'txtDLeftText
        '
        Me.txtDLeftText.Location = New System.Drawing.Point(125, 56)
        Me.txtDLeftText.Name = "txtDLeftText"
        Me.txtDLeftText.Size = New System.Drawing.Size(78, 20)
        Me.txtDLeftText.TabIndex = 4
        Me.txtDLeftText.Text = "-15"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(14, 60)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(49, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Left Text"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(243, 85)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 13)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "Right Lines"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(14, 85)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 13)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "Right Text"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(243, 60)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(53, 13)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Left Lines"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(135, 219)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 37)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(216, 219)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 37)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmObjectProfilesSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(426, 272)
        Me.Controls.Add(Me.GroupBox17)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmObjectProfilesSettings"
        Me.Text = "Profile Settings"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As Windows.Forms.TabControl
    Friend WithEvents TabPage3 As Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As Windows.Forms.GroupBox
    Public WithEvents txtdYOffset As Windows.Forms.TextBox
    Public WithEvents txtdXOffset As Windows.Forms.TextBox
    Public WithEvents Label94 As Windows.Forms.Label
    Public WithEvents Label93 As Windows.Forms.Label
    Public WithEvents cboTextJustification As Windows.Forms.ComboBox
    Public WithEvents Label92 As Windows.Forms.Label
    Public WithEvents txtdCrankingDistance2 As Windows.Forms.TextBox
    Public WithEvents txtdCrankingDistance1 As Windows.Forms.TextBox
    Friend WithEvents Label83 As Windows.Forms.Label
    Public WithEvents Label82 As Windows.Forms.Label
    Friend WithEvents chkUseFixedDatum As Windows.Forms.CheckBox
    Public WithEvents Label003_x3 As Windows.Forms.Label
    Public WithEvents cboDatumJustify As Windows.Forms.ComboBox
    Public WithEvents Label003_x4 As Windows.Forms.Label
    Public WithEvents cboDatumPosition As Windows.Forms.ComboBox
    Public WithEvents Label003_x8 As Windows.Forms.Label
    Public WithEvents txtDDatumRounding As Windows.Forms.TextBox
    Public WithEvents Label003_x9 As Windows.Forms.Label
    Public WithEvents txtDDatumMinimumClearance As Windows.Forms.TextBox
    Public WithEvents txtDFixedDatumLevel As Windows.Forms.TextBox
    Friend WithEvents TabPage2 As Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
    Friend WithEvents chkDatumRemoveTrailingDecimal As Windows.Forms.CheckBox
    Public WithEvents Label10 As Windows.Forms.Label
    Public WithEvents Label003_x5 As Windows.Forms.Label
    Friend WithEvents chkDatumRemoveTrailingZero As Windows.Forms.CheckBox
    Public WithEvents txtDDatumTextHeight As Windows.Forms.TextBox
    Public WithEvents cboDatumDecimalPlaces As Windows.Forms.ComboBox
    Public WithEvents cboTextStyle As Windows.Forms.ComboBox
    Public WithEvents txtSDatumSuffix As Windows.Forms.TextBox
    Public WithEvents Label003_x1 As Windows.Forms.Label
    Public WithEvents cboTextLayer As Windows.Forms.ComboBox
    Public WithEvents Label11 As Windows.Forms.Label
    Public WithEvents txtSDatumPrefix As Windows.Forms.TextBox
    Public WithEvents Label12 As Windows.Forms.Label
    Public WithEvents Label003_x2 As Windows.Forms.Label
    Friend WithEvents TabPage5 As Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As Windows.Forms.GroupBox
    Friend WithEvents GroupBox17 As Windows.Forms.GroupBox
    Friend WithEvents cboPlotLineLayerDefault As Windows.Forms.ComboBox
    Friend WithEvents Label91 As Windows.Forms.Label
    Friend WithEvents cboFiguresDecimal As Windows.Forms.ComboBox
    Friend WithEvents Label87 As Windows.Forms.Label
    Friend WithEvents cboFiguresStyle As Windows.Forms.ComboBox
    Friend WithEvents Label88 As Windows.Forms.Label
    Friend WithEvents cboFiguresLayer As Windows.Forms.ComboBox
    Friend WithEvents Label89 As Windows.Forms.Label
    Friend WithEvents Label90 As Windows.Forms.Label
    Friend WithEvents txtdFiguresHeight As Windows.Forms.TextBox
    Friend WithEvents Label84 As Windows.Forms.Label
    Friend WithEvents cboHeadingTextStyle As Windows.Forms.ComboBox
    Friend WithEvents Label85 As Windows.Forms.Label
    Friend WithEvents txtdHeadingHeight As Windows.Forms.TextBox
    Friend WithEvents cboHeadingLayer As Windows.Forms.ComboBox
    Friend WithEvents Label86 As Windows.Forms.Label
    Friend WithEvents GroupBox9 As Windows.Forms.GroupBox
    Friend WithEvents txtDTextAboveBelowOffset As Windows.Forms.TextBox
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents cboBasicLineWorkLayer As Windows.Forms.ComboBox
    Friend WithEvents txtDTextStartEndOffset As Windows.Forms.TextBox
    Friend WithEvents Label23 As Windows.Forms.Label
    Friend WithEvents Label24 As Windows.Forms.Label
    Friend WithEvents GroupBox6 As Windows.Forms.GroupBox
    Friend WithEvents txtdsymmetricwidth As Windows.Forms.TextBox
    Friend WithEvents chkSymmetricWidth As Windows.Forms.CheckBox
    Friend WithEvents txtdRightLines As Windows.Forms.TextBox
    Friend WithEvents txtdLeftLines As Windows.Forms.TextBox
    Friend WithEvents txtdRightText As Windows.Forms.TextBox
    Friend WithEvents txtDLeftText As Windows.Forms.TextBox
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents Label28 As Windows.Forms.Label
    Friend WithEvents Label26 As Windows.Forms.Label
    Friend WithEvents Label27 As Windows.Forms.Label
    Friend WithEvents cmdOK As Windows.Forms.Button
    Friend WithEvents cmdCancel As Windows.Forms.Button
End Class

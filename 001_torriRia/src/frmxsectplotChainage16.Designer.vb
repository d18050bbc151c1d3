<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmxsectplotChainage16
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
        Me.Label002_x1 = New System.Windows.Forms.Label()
        Me.txtSChainagePrefix = New System.Windows.Forms.TextBox()
        Me.Label002_x2 = New System.Windows.Forms.Label()
        Me.txtsChainageSuffix = New System.Windows.Forms.TextBox()
        Me.Label002_x3 = New System.Windows.Forms.Label()
        Me.cboChainagePosition = New System.Windows.Forms.ComboBox()
        Me.Label002_x4 = New System.Windows.Forms.Label()
        Me.cboPlotAsKmOrM = New System.Windows.Forms.ComboBox()
        Me.Label002_x5 = New System.Windows.Forms.Label()
        Me.cboChainageDecimals = New System.Windows.Forms.ComboBox()
        Me.Label002_x6 = New System.Windows.Forms.Label()
        Me.cboChainageTrailingZero = New System.Windows.Forms.ComboBox()
        Me.Label002_x7 = New System.Windows.Forms.Label()
        Me.cboChainageTrailingDecimal = New System.Windows.Forms.ComboBox()
        Me.Label002_x8 = New System.Windows.Forms.Label()
        Me.txtDChainageXOffset = New System.Windows.Forms.TextBox()
        Me.Label002_x9 = New System.Windows.Forms.Label()
        Me.txtDCHainageYOffset = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboBoxOffsetLineLayer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDBoxOffset = New System.Windows.Forms.TextBox()
        Me.chkBoxAroundLabel = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.cboHeadingStyle = New System.Windows.Forms.ComboBox()
        Me.txtDHeadingHeight = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtiDrawingID = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label002_x1
        '
        Me.Label002_x1.AutoSize = True
        Me.Label002_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x1.Location = New System.Drawing.Point(11, 25)
        Me.Label002_x1.Name = "Label002_x1"
        Me.Label002_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x1.Size = New System.Drawing.Size(35, 13)
        Me.Label002_x1.TabIndex = 37
        Me.Label002_x1.Text = "Prefix"
        '
        'txtSChainagePrefix
        '
        Me.txtSChainagePrefix.AcceptsReturn = True
        Me.txtSChainagePrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSChainagePrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSChainagePrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSChainagePrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSChainagePrefix.Location = New System.Drawing.Point(129, 21)
        Me.txtSChainagePrefix.MaxLength = 0
        Me.txtSChainagePrefix.Name = "txtSChainagePrefix"
        Me.txtSChainagePrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSChainagePrefix.Size = New System.Drawing.Size(123, 21)
        Me.txtSChainagePrefix.TabIndex = 28
        '
        'Label002_x2
        '
        Me.Label002_x2.AutoSize = True
        Me.Label002_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x2.Location = New System.Drawing.Point(11, 54)
        Me.Label002_x2.Name = "Label002_x2"
        Me.Label002_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x2.Size = New System.Drawing.Size(35, 13)
        Me.Label002_x2.TabIndex = 38
        Me.Label002_x2.Text = "Suffix"
        '
        'txtsChainageSuffix
        '
        Me.txtsChainageSuffix.AcceptsReturn = True
        Me.txtsChainageSuffix.BackColor = System.Drawing.SystemColors.Window
        Me.txtsChainageSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtsChainageSuffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsChainageSuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtsChainageSuffix.Location = New System.Drawing.Point(129, 50)
        Me.txtsChainageSuffix.MaxLength = 0
        Me.txtsChainageSuffix.Name = "txtsChainageSuffix"
        Me.txtsChainageSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtsChainageSuffix.Size = New System.Drawing.Size(123, 21)
        Me.txtsChainageSuffix.TabIndex = 29
        '
        'Label002_x3
        '
        Me.Label002_x3.AutoSize = True
        Me.Label002_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x3.Location = New System.Drawing.Point(11, 199)
        Me.Label002_x3.Name = "Label002_x3"
        Me.Label002_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x3.Size = New System.Drawing.Size(44, 13)
        Me.Label002_x3.TabIndex = 39
        Me.Label002_x3.Text = "Position"
        '
        'cboChainagePosition
        '
        Me.cboChainagePosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainagePosition.Items.AddRange(New Object() {"Left", "Right", "Middle", "Top Center"})
        Me.cboChainagePosition.Location = New System.Drawing.Point(129, 195)
        Me.cboChainagePosition.Name = "cboChainagePosition"
        Me.cboChainagePosition.Size = New System.Drawing.Size(123, 21)
        Me.cboChainagePosition.TabIndex = 34
        '
        'Label002_x4
        '
        Me.Label002_x4.AutoSize = True
        Me.Label002_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x4.Location = New System.Drawing.Point(11, 170)
        Me.Label002_x4.Name = "Label002_x4"
        Me.Label002_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x4.Size = New System.Drawing.Size(70, 13)
        Me.Label002_x4.TabIndex = 40
        Me.Label002_x4.Text = "Km or Metres"
        '
        'cboPlotAsKmOrM
        '
        Me.cboPlotAsKmOrM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlotAsKmOrM.Items.AddRange(New Object() {"Km", "m"})
        Me.cboPlotAsKmOrM.Location = New System.Drawing.Point(129, 166)
        Me.cboPlotAsKmOrM.Name = "cboPlotAsKmOrM"
        Me.cboPlotAsKmOrM.Size = New System.Drawing.Size(123, 21)
        Me.cboPlotAsKmOrM.TabIndex = 33
        '
        'Label002_x5
        '
        Me.Label002_x5.AutoSize = True
        Me.Label002_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x5.Location = New System.Drawing.Point(11, 83)
        Me.Label002_x5.Name = "Label002_x5"
        Me.Label002_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x5.Size = New System.Drawing.Size(76, 13)
        Me.Label002_x5.TabIndex = 41
        Me.Label002_x5.Text = "Decimal Places"
        '
        'cboChainageDecimals
        '
        Me.cboChainageDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainageDecimals.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cboChainageDecimals.Location = New System.Drawing.Point(129, 79)
        Me.cboChainageDecimals.Name = "cboChainageDecimals"
        Me.cboChainageDecimals.Size = New System.Drawing.Size(123, 21)
        Me.cboChainageDecimals.TabIndex = 30
        '
        'Label002_x6
        '
        Me.Label002_x6.AutoSize = True
        Me.Label002_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x6.Location = New System.Drawing.Point(11, 112)
        Me.Label002_x6.Name = "Label002_x6"
        Me.Label002_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x6.Size = New System.Drawing.Size(77, 13)
        Me.Label002_x6.TabIndex = 42
        Me.Label002_x6.Text = "Trailing Zeroes"
        '
        'cboChainageTrailingZero
        '
        Me.cboChainageTrailingZero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainageTrailingZero.Items.AddRange(New Object() {"YES", "NO"})
        Me.cboChainageTrailingZero.Location = New System.Drawing.Point(129, 108)
        Me.cboChainageTrailingZero.Name = "cboChainageTrailingZero"
        Me.cboChainageTrailingZero.Size = New System.Drawing.Size(123, 21)
        Me.cboChainageTrailingZero.TabIndex = 31
        '
        'Label002_x7
        '
        Me.Label002_x7.AutoSize = True
        Me.Label002_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x7.Location = New System.Drawing.Point(11, 141)
        Me.Label002_x7.Name = "Label002_x7"
        Me.Label002_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x7.Size = New System.Drawing.Size(80, 13)
        Me.Label002_x7.TabIndex = 43
        Me.Label002_x7.Text = "Trailing Decimal"
        '
        'cboChainageTrailingDecimal
        '
        Me.cboChainageTrailingDecimal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainageTrailingDecimal.Items.AddRange(New Object() {"YES", "NO"})
        Me.cboChainageTrailingDecimal.Location = New System.Drawing.Point(129, 137)
        Me.cboChainageTrailingDecimal.Name = "cboChainageTrailingDecimal"
        Me.cboChainageTrailingDecimal.Size = New System.Drawing.Size(123, 21)
        Me.cboChainageTrailingDecimal.TabIndex = 32
        '
        'Label002_x8
        '
        Me.Label002_x8.AutoSize = True
        Me.Label002_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x8.Location = New System.Drawing.Point(11, 228)
        Me.Label002_x8.Name = "Label002_x8"
        Me.Label002_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x8.Size = New System.Drawing.Size(47, 13)
        Me.Label002_x8.TabIndex = 44
        Me.Label002_x8.Text = "X Offset"
        '
        'txtDChainageXOffset
        '
        Me.txtDChainageXOffset.AcceptsReturn = True
        Me.txtDChainageXOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDChainageXOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDChainageXOffset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDChainageXOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDChainageXOffset.Location = New System.Drawing.Point(129, 224)
        Me.txtDChainageXOffset.MaxLength = 0
        Me.txtDChainageXOffset.Name = "txtDChainageXOffset"
        Me.txtDChainageXOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDChainageXOffset.Size = New System.Drawing.Size(123, 21)
        Me.txtDChainageXOffset.TabIndex = 35
        Me.txtDChainageXOffset.Text = "0"
        '
        'Label002_x9
        '
        Me.Label002_x9.AutoSize = True
        Me.Label002_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x9.Location = New System.Drawing.Point(11, 257)
        Me.Label002_x9.Name = "Label002_x9"
        Me.Label002_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x9.Size = New System.Drawing.Size(47, 13)
        Me.Label002_x9.TabIndex = 45
        Me.Label002_x9.Text = "Y Offset"
        '
        'txtDCHainageYOffset
        '
        Me.txtDCHainageYOffset.AcceptsReturn = True
        Me.txtDCHainageYOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDCHainageYOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDCHainageYOffset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDCHainageYOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDCHainageYOffset.Location = New System.Drawing.Point(129, 253)
        Me.txtDCHainageYOffset.MaxLength = 0
        Me.txtDCHainageYOffset.Name = "txtDCHainageYOffset"
        Me.txtDCHainageYOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDCHainageYOffset.Size = New System.Drawing.Size(123, 21)
        Me.txtDCHainageYOffset.TabIndex = 36
        Me.txtDCHainageYOffset.Text = "5"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboBoxOffsetLineLayer)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDBoxOffset)
        Me.GroupBox1.Controls.Add(Me.chkBoxAroundLabel)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cboHeadingLayer)
        Me.GroupBox1.Controls.Add(Me.cboHeadingStyle)
        Me.GroupBox1.Controls.Add(Me.txtDHeadingHeight)
        Me.GroupBox1.Controls.Add(Me.Label002_x1)
        Me.GroupBox1.Controls.Add(Me.txtSChainagePrefix)
        Me.GroupBox1.Controls.Add(Me.Label002_x2)
        Me.GroupBox1.Controls.Add(Me.txtsChainageSuffix)
        Me.GroupBox1.Controls.Add(Me.Label002_x3)
        Me.GroupBox1.Controls.Add(Me.cboChainagePosition)
        Me.GroupBox1.Controls.Add(Me.Label002_x4)
        Me.GroupBox1.Controls.Add(Me.cboPlotAsKmOrM)
        Me.GroupBox1.Controls.Add(Me.Label002_x5)
        Me.GroupBox1.Controls.Add(Me.cboChainageDecimals)
        Me.GroupBox1.Controls.Add(Me.Label002_x6)
        Me.GroupBox1.Controls.Add(Me.cboChainageTrailingZero)
        Me.GroupBox1.Controls.Add(Me.Label002_x7)
        Me.GroupBox1.Controls.Add(Me.cboChainageTrailingDecimal)
        Me.GroupBox1.Controls.Add(Me.Label002_x8)
        Me.GroupBox1.Controls.Add(Me.txtDChainageXOffset)
        Me.GroupBox1.Controls.Add(Me.Label002_x9)
        Me.GroupBox1.Controls.Add(Me.txtDCHainageYOffset)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(349, 466)
        Me.GroupBox1.TabIndex = 50
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(11, 435)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "Line Layer"
        '
        'cboBoxOffsetLineLayer
        '
        Me.cboBoxOffsetLineLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboBoxOffsetLineLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBoxOffsetLineLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoxOffsetLineLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBoxOffsetLineLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboBoxOffsetLineLayer.Location = New System.Drawing.Point(129, 431)
        Me.cboBoxOffsetLineLayer.Name = "cboBoxOffsetLineLayer"
        Me.cboBoxOffsetLineLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboBoxOffsetLineLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboBoxOffsetLineLayer.TabIndex = 60
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(11, 406)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Box Offset"
        '
        'txtDBoxOffset
        '
        Me.txtDBoxOffset.AcceptsReturn = True
        Me.txtDBoxOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDBoxOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDBoxOffset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDBoxOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDBoxOffset.Location = New System.Drawing.Point(132, 402)
        Me.txtDBoxOffset.MaxLength = 0
        Me.txtDBoxOffset.Name = "txtDBoxOffset"
        Me.txtDBoxOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDBoxOffset.Size = New System.Drawing.Size(96, 21)
        Me.txtDBoxOffset.TabIndex = 58
        Me.txtDBoxOffset.Text = "1"
        '
        'chkBoxAroundLabel
        '
        Me.chkBoxAroundLabel.AutoSize = True
        Me.chkBoxAroundLabel.Location = New System.Drawing.Point(14, 375)
        Me.chkBoxAroundLabel.Name = "chkBoxAroundLabel"
        Me.chkBoxAroundLabel.Size = New System.Drawing.Size(110, 17)
        Me.chkBoxAroundLabel.TabIndex = 56
        Me.chkBoxAroundLabel.Text = "Box Around Label"
        Me.chkBoxAroundLabel.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(11, 286)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Text Layer"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(11, 315)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "Text Style"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(11, 344)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "Text Height"
        '
        'cboHeadingLayer
        '
        Me.cboHeadingLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingLayer.Location = New System.Drawing.Point(129, 282)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboHeadingLayer.TabIndex = 53
        '
        'cboHeadingStyle
        '
        Me.cboHeadingStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingStyle.Location = New System.Drawing.Point(129, 311)
        Me.cboHeadingStyle.Name = "cboHeadingStyle"
        Me.cboHeadingStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingStyle.Size = New System.Drawing.Size(96, 21)
        Me.cboHeadingStyle.TabIndex = 54
        '
        'txtDHeadingHeight
        '
        Me.txtDHeadingHeight.AcceptsReturn = True
        Me.txtDHeadingHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeadingHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeadingHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeadingHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeadingHeight.Location = New System.Drawing.Point(129, 340)
        Me.txtDHeadingHeight.MaxLength = 0
        Me.txtDHeadingHeight.Name = "txtDHeadingHeight"
        Me.txtDHeadingHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeadingHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDHeadingHeight.TabIndex = 55
        Me.txtDHeadingHeight.Text = "2.5"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(164, 472)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 31)
        Me.cmdOK.TabIndex = 51
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(261, 472)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 31)
        Me.cmdCancel.TabIndex = 52
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtiDrawingID
        '
        Me.txtiDrawingID.Location = New System.Drawing.Point(420, 492)
        Me.txtiDrawingID.Name = "txtiDrawingID"
        Me.txtiDrawingID.Size = New System.Drawing.Size(72, 20)
        Me.txtiDrawingID.TabIndex = 53
        Me.txtiDrawingID.Visible = False
        '
        'frmxsectplotChainage16
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(360, 515)
        Me.Controls.Add(Me.txtiDrawingID)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmxsectplotChainage16"
        Me.Text = "Chainage Label"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents Label002_x1 As Label
    Public WithEvents txtSChainagePrefix As TextBox
    Public WithEvents Label002_x2 As Label
    Public WithEvents txtsChainageSuffix As TextBox
    Public WithEvents Label002_x3 As Label
    Public WithEvents cboChainagePosition As ComboBox
    Public WithEvents Label002_x4 As Label
    Public WithEvents cboPlotAsKmOrM As ComboBox
    Public WithEvents Label002_x5 As Label
    Public WithEvents cboChainageDecimals As ComboBox
    Public WithEvents Label002_x6 As Label
    Public WithEvents cboChainageTrailingZero As ComboBox
    Public WithEvents Label002_x7 As Label
    Public WithEvents cboChainageTrailingDecimal As ComboBox
    Public WithEvents Label002_x8 As Label
    Public WithEvents txtDChainageXOffset As TextBox
    Public WithEvents Label002_x9 As Label
    Public WithEvents txtDCHainageYOffset As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Public WithEvents Label9 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label11 As Label
    Public WithEvents cboHeadingLayer As ComboBox
    Public WithEvents cboHeadingStyle As ComboBox
    Public WithEvents txtDHeadingHeight As TextBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents txtiDrawingID As TextBox
    Public WithEvents Label2 As Label
    Public WithEvents cboBoxOffsetLineLayer As ComboBox
    Public WithEvents Label1 As Label
    Public WithEvents txtDBoxOffset As TextBox
    Friend WithEvents chkBoxAroundLabel As CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotWidths2
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents optLeftTextFixed As System.Windows.Forms.RadioButton
    Public WithEvents cboTextLeftAlignment As System.Windows.Forms.ComboBox
    Public WithEvents txtDLeftTextBatterOffset As System.Windows.Forms.TextBox
    Public WithEvents optLeftTextBatters As System.Windows.Forms.RadioButton
    Public WithEvents optLeftTextAlignment As System.Windows.Forms.RadioButton
    Public WithEvents cboTextRightALignment As System.Windows.Forms.ComboBox
    Public WithEvents txtDRightTextBatterOffset As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents optRightTextBatters As System.Windows.Forms.RadioButton
    Public WithEvents optRightTextFixed As System.Windows.Forms.RadioButton
    Public WithEvents optRightTextALignment As System.Windows.Forms.RadioButton
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents lblFormNumber As System.Windows.Forms.Label
    Public WithEvents optLeftFixed As System.Windows.Forms.RadioButton
    Public WithEvents optLeftAlignment As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents optLeftBatters As System.Windows.Forms.RadioButton
    Public WithEvents txtDLeftBatterOffset As System.Windows.Forms.TextBox
    Public WithEvents cboLeftALignment As System.Windows.Forms.ComboBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents cboRightAlignment As System.Windows.Forms.ComboBox
    Public WithEvents txtDRightBatterOffset As System.Windows.Forms.TextBox
    Public WithEvents optRightBatters As System.Windows.Forms.RadioButton
    Public WithEvents optRightAlignment As System.Windows.Forms.RadioButton
    Public WithEvents optRightFixed As System.Windows.Forms.RadioButton
    Public WithEvents CommandButton3 As System.Windows.Forms.Button
    Public WithEvents txtdminlefttext As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtdminrighttext As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtdminleftlines As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtdMinRightLines As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.optLeftTextFixed = New System.Windows.Forms.RadioButton()
        Me.cboTextLeftAlignment = New System.Windows.Forms.ComboBox()
        Me.txtDLeftTextBatterOffset = New System.Windows.Forms.TextBox()
        Me.optLeftTextBatters = New System.Windows.Forms.RadioButton()
        Me.optLeftTextAlignment = New System.Windows.Forms.RadioButton()
        Me.cboTextRightALignment = New System.Windows.Forms.ComboBox()
        Me.txtDRightTextBatterOffset = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.optRightTextBatters = New System.Windows.Forms.RadioButton()
        Me.optRightTextFixed = New System.Windows.Forms.RadioButton()
        Me.optRightTextALignment = New System.Windows.Forms.RadioButton()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.lblFormNumber = New System.Windows.Forms.Label()
        Me.optLeftFixed = New System.Windows.Forms.RadioButton()
        Me.optLeftAlignment = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.optLeftBatters = New System.Windows.Forms.RadioButton()
        Me.txtDLeftBatterOffset = New System.Windows.Forms.TextBox()
        Me.cboLeftALignment = New System.Windows.Forms.ComboBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.cboRightAlignment = New System.Windows.Forms.ComboBox()
        Me.txtDRightBatterOffset = New System.Windows.Forms.TextBox()
        Me.optRightBatters = New System.Windows.Forms.RadioButton()
        Me.optRightAlignment = New System.Windows.Forms.RadioButton()
        Me.optRightFixed = New System.Windows.Forms.RadioButton()
        Me.CommandButton3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtdMinRightLines = New System.Windows.Forms.TextBox()
        Me.txtdminleftlines = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtdminrighttext = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtdminlefttext = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame5.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'optLeftTextFixed
        '
        Me.optLeftTextFixed.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftTextFixed.Checked = True
        Me.optLeftTextFixed.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftTextFixed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftTextFixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLeftTextFixed.Location = New System.Drawing.Point(10, 24)
        Me.optLeftTextFixed.Name = "optLeftTextFixed"
        Me.optLeftTextFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftTextFixed.Size = New System.Drawing.Size(296, 24)
        Me.optLeftTextFixed.TabIndex = 0
        Me.optLeftTextFixed.TabStop = True
        Me.optLeftTextFixed.Text = "Fixed width set on General Tab"
        Me.optLeftTextFixed.UseVisualStyleBackColor = False
        '
        'cboTextLeftAlignment
        '
        Me.cboTextLeftAlignment.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLeftAlignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLeftAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLeftAlignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLeftAlignment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLeftAlignment.Location = New System.Drawing.Point(162, 48)
        Me.cboTextLeftAlignment.Name = "cboTextLeftAlignment"
        Me.cboTextLeftAlignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLeftAlignment.Size = New System.Drawing.Size(144, 22)
        Me.cboTextLeftAlignment.TabIndex = 1
        '
        'txtDLeftTextBatterOffset
        '
        Me.txtDLeftTextBatterOffset.AcceptsReturn = True
        Me.txtDLeftTextBatterOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDLeftTextBatterOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDLeftTextBatterOffset.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDLeftTextBatterOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDLeftTextBatterOffset.Location = New System.Drawing.Point(162, 72)
        Me.txtDLeftTextBatterOffset.MaxLength = 0
        Me.txtDLeftTextBatterOffset.Name = "txtDLeftTextBatterOffset"
        Me.txtDLeftTextBatterOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDLeftTextBatterOffset.Size = New System.Drawing.Size(96, 20)
        Me.txtDLeftTextBatterOffset.TabIndex = 2
        '
        'optLeftTextBatters
        '
        Me.optLeftTextBatters.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftTextBatters.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftTextBatters.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftTextBatters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLeftTextBatters.Location = New System.Drawing.Point(10, 72)
        Me.optLeftTextBatters.Name = "optLeftTextBatters"
        Me.optLeftTextBatters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftTextBatters.Size = New System.Drawing.Size(133, 24)
        Me.optLeftTextBatters.TabIndex = 3
        Me.optLeftTextBatters.TabStop = True
        Me.optLeftTextBatters.Text = "Batters, less offset of"
        Me.optLeftTextBatters.UseVisualStyleBackColor = False
        '
        'optLeftTextAlignment
        '
        Me.optLeftTextAlignment.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftTextAlignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftTextAlignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftTextAlignment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLeftTextAlignment.Location = New System.Drawing.Point(10, 48)
        Me.optLeftTextAlignment.Name = "optLeftTextAlignment"
        Me.optLeftTextAlignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftTextAlignment.Size = New System.Drawing.Size(97, 24)
        Me.optLeftTextAlignment.TabIndex = 4
        Me.optLeftTextAlignment.TabStop = True
        Me.optLeftTextAlignment.Text = "Alignment"
        Me.optLeftTextAlignment.UseVisualStyleBackColor = False
        '
        'cboTextRightALignment
        '
        Me.cboTextRightALignment.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextRightALignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextRightALignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextRightALignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextRightALignment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextRightALignment.Location = New System.Drawing.Point(170, 48)
        Me.cboTextRightALignment.Name = "cboTextRightALignment"
        Me.cboTextRightALignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextRightALignment.Size = New System.Drawing.Size(144, 22)
        Me.cboTextRightALignment.TabIndex = 1
        '
        'txtDRightTextBatterOffset
        '
        Me.txtDRightTextBatterOffset.AcceptsReturn = True
        Me.txtDRightTextBatterOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDRightTextBatterOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDRightTextBatterOffset.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDRightTextBatterOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDRightTextBatterOffset.Location = New System.Drawing.Point(170, 72)
        Me.txtDRightTextBatterOffset.MaxLength = 0
        Me.txtDRightTextBatterOffset.Name = "txtDRightTextBatterOffset"
        Me.txtDRightTextBatterOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDRightTextBatterOffset.Size = New System.Drawing.Size(96, 20)
        Me.txtDRightTextBatterOffset.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(268, 364)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(88, 27)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'optRightTextBatters
        '
        Me.optRightTextBatters.BackColor = System.Drawing.SystemColors.Control
        Me.optRightTextBatters.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightTextBatters.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightTextBatters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRightTextBatters.Location = New System.Drawing.Point(18, 72)
        Me.optRightTextBatters.Name = "optRightTextBatters"
        Me.optRightTextBatters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightTextBatters.Size = New System.Drawing.Size(133, 24)
        Me.optRightTextBatters.TabIndex = 3
        Me.optRightTextBatters.TabStop = True
        Me.optRightTextBatters.Text = "Batters, plus offset of"
        Me.optRightTextBatters.UseVisualStyleBackColor = False
        '
        'optRightTextFixed
        '
        Me.optRightTextFixed.BackColor = System.Drawing.SystemColors.Control
        Me.optRightTextFixed.Checked = True
        Me.optRightTextFixed.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightTextFixed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightTextFixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRightTextFixed.Location = New System.Drawing.Point(18, 24)
        Me.optRightTextFixed.Name = "optRightTextFixed"
        Me.optRightTextFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightTextFixed.Size = New System.Drawing.Size(296, 24)
        Me.optRightTextFixed.TabIndex = 0
        Me.optRightTextFixed.TabStop = True
        Me.optRightTextFixed.Text = "Fixed width set on General Tab"
        Me.optRightTextFixed.UseVisualStyleBackColor = False
        '
        'optRightTextALignment
        '
        Me.optRightTextALignment.BackColor = System.Drawing.SystemColors.Control
        Me.optRightTextALignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightTextALignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightTextALignment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRightTextALignment.Location = New System.Drawing.Point(18, 48)
        Me.optRightTextALignment.Name = "optRightTextALignment"
        Me.optRightTextALignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightTextALignment.Size = New System.Drawing.Size(97, 24)
        Me.optRightTextALignment.TabIndex = 4
        Me.optRightTextALignment.TabStop = True
        Me.optRightTextALignment.Text = "Alignment"
        Me.optRightTextALignment.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(364, 364)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(88, 27)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.txtdminlefttext)
        Me.Frame5.Controls.Add(Me.Label4)
        Me.Frame5.Controls.Add(Me.optLeftTextFixed)
        Me.Frame5.Controls.Add(Me.cboTextLeftAlignment)
        Me.Frame5.Controls.Add(Me.txtDLeftTextBatterOffset)
        Me.Frame5.Controls.Add(Me.optLeftTextBatters)
        Me.Frame5.Controls.Add(Me.optLeftTextAlignment)
        Me.Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(18, 24)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(320, 136)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Left Offset World"
        '
        'lblFormNumber
        '
        Me.lblFormNumber.BackColor = System.Drawing.SystemColors.Control
        Me.lblFormNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormNumber.Location = New System.Drawing.Point(671, 391)
        Me.lblFormNumber.Name = "lblFormNumber"
        Me.lblFormNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormNumber.Size = New System.Drawing.Size(30, 16)
        Me.lblFormNumber.TabIndex = 10
        Me.lblFormNumber.Text = "(292)"
        Me.lblFormNumber.Visible = False
        '
        'optLeftFixed
        '
        Me.optLeftFixed.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftFixed.Checked = True
        Me.optLeftFixed.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftFixed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftFixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLeftFixed.Location = New System.Drawing.Point(10, 24)
        Me.optLeftFixed.Name = "optLeftFixed"
        Me.optLeftFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftFixed.Size = New System.Drawing.Size(296, 24)
        Me.optLeftFixed.TabIndex = 0
        Me.optLeftFixed.TabStop = True
        Me.optLeftFixed.Text = "Fixed width set on General Tab"
        Me.optLeftFixed.UseVisualStyleBackColor = False
        '
        'optLeftAlignment
        '
        Me.optLeftAlignment.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftAlignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftAlignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftAlignment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLeftAlignment.Location = New System.Drawing.Point(10, 48)
        Me.optLeftAlignment.Name = "optLeftAlignment"
        Me.optLeftAlignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftAlignment.Size = New System.Drawing.Size(97, 24)
        Me.optLeftAlignment.TabIndex = 1
        Me.optLeftAlignment.Text = "Alignment"
        Me.optLeftAlignment.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Frame5)
        Me.Frame2.Controls.Add(Me.Frame6)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 184)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(688, 172)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Text"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.txtdminrighttext)
        Me.Frame6.Controls.Add(Me.Label3)
        Me.Frame6.Controls.Add(Me.cboTextRightALignment)
        Me.Frame6.Controls.Add(Me.txtDRightTextBatterOffset)
        Me.Frame6.Controls.Add(Me.optRightTextBatters)
        Me.Frame6.Controls.Add(Me.optRightTextALignment)
        Me.Frame6.Controls.Add(Me.optRightTextFixed)
        Me.Frame6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(354, 24)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(320, 136)
        Me.Frame6.TabIndex = 1
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Right Offset World"
        '
        'optLeftBatters
        '
        Me.optLeftBatters.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftBatters.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftBatters.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftBatters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLeftBatters.Location = New System.Drawing.Point(10, 72)
        Me.optLeftBatters.Name = "optLeftBatters"
        Me.optLeftBatters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftBatters.Size = New System.Drawing.Size(133, 24)
        Me.optLeftBatters.TabIndex = 2
        Me.optLeftBatters.Text = "Batters, less offset of"
        Me.optLeftBatters.UseVisualStyleBackColor = False
        '
        'txtDLeftBatterOffset
        '
        Me.txtDLeftBatterOffset.AcceptsReturn = True
        Me.txtDLeftBatterOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDLeftBatterOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDLeftBatterOffset.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDLeftBatterOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDLeftBatterOffset.Location = New System.Drawing.Point(162, 72)
        Me.txtDLeftBatterOffset.MaxLength = 0
        Me.txtDLeftBatterOffset.Name = "txtDLeftBatterOffset"
        Me.txtDLeftBatterOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDLeftBatterOffset.Size = New System.Drawing.Size(96, 20)
        Me.txtDLeftBatterOffset.TabIndex = 3
        '
        'cboLeftALignment
        '
        Me.cboLeftALignment.BackColor = System.Drawing.SystemColors.Window
        Me.cboLeftALignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLeftALignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLeftALignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLeftALignment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLeftALignment.Location = New System.Drawing.Point(162, 48)
        Me.cboLeftALignment.Name = "cboLeftALignment"
        Me.cboLeftALignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLeftALignment.Size = New System.Drawing.Size(144, 22)
        Me.cboLeftALignment.TabIndex = 4
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txtdminleftlines)
        Me.Frame3.Controls.Add(Me.optLeftFixed)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.optLeftAlignment)
        Me.Frame3.Controls.Add(Me.optLeftBatters)
        Me.Frame3.Controls.Add(Me.txtDLeftBatterOffset)
        Me.Frame3.Controls.Add(Me.cboLeftALignment)
        Me.Frame3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(18, 24)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(320, 136)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Left Offset World"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Controls.Add(Me.Frame4)
        Me.Frame1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(688, 172)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Line Work"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.txtdMinRightLines)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.cboRightAlignment)
        Me.Frame4.Controls.Add(Me.txtDRightBatterOffset)
        Me.Frame4.Controls.Add(Me.optRightBatters)
        Me.Frame4.Controls.Add(Me.optRightAlignment)
        Me.Frame4.Controls.Add(Me.optRightFixed)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(354, 24)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(320, 136)
        Me.Frame4.TabIndex = 1
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Right Offset World"
        '
        'cboRightAlignment
        '
        Me.cboRightAlignment.BackColor = System.Drawing.SystemColors.Window
        Me.cboRightAlignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRightAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRightAlignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRightAlignment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRightAlignment.Location = New System.Drawing.Point(170, 48)
        Me.cboRightAlignment.Name = "cboRightAlignment"
        Me.cboRightAlignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRightAlignment.Size = New System.Drawing.Size(144, 22)
        Me.cboRightAlignment.TabIndex = 1
        '
        'txtDRightBatterOffset
        '
        Me.txtDRightBatterOffset.AcceptsReturn = True
        Me.txtDRightBatterOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtDRightBatterOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDRightBatterOffset.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDRightBatterOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDRightBatterOffset.Location = New System.Drawing.Point(170, 72)
        Me.txtDRightBatterOffset.MaxLength = 0
        Me.txtDRightBatterOffset.Name = "txtDRightBatterOffset"
        Me.txtDRightBatterOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDRightBatterOffset.Size = New System.Drawing.Size(96, 20)
        Me.txtDRightBatterOffset.TabIndex = 2
        '
        'optRightBatters
        '
        Me.optRightBatters.BackColor = System.Drawing.SystemColors.Control
        Me.optRightBatters.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightBatters.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightBatters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRightBatters.Location = New System.Drawing.Point(18, 72)
        Me.optRightBatters.Name = "optRightBatters"
        Me.optRightBatters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightBatters.Size = New System.Drawing.Size(133, 24)
        Me.optRightBatters.TabIndex = 3
        Me.optRightBatters.TabStop = True
        Me.optRightBatters.Text = "Batters, plus offset of"
        Me.optRightBatters.UseVisualStyleBackColor = False
        '
        'optRightAlignment
        '
        Me.optRightAlignment.BackColor = System.Drawing.SystemColors.Control
        Me.optRightAlignment.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightAlignment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightAlignment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRightAlignment.Location = New System.Drawing.Point(18, 48)
        Me.optRightAlignment.Name = "optRightAlignment"
        Me.optRightAlignment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightAlignment.Size = New System.Drawing.Size(97, 24)
        Me.optRightAlignment.TabIndex = 4
        Me.optRightAlignment.TabStop = True
        Me.optRightAlignment.Text = "Alignment"
        Me.optRightAlignment.UseVisualStyleBackColor = False
        '
        'optRightFixed
        '
        Me.optRightFixed.BackColor = System.Drawing.SystemColors.Control
        Me.optRightFixed.Checked = True
        Me.optRightFixed.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightFixed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightFixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRightFixed.Location = New System.Drawing.Point(18, 24)
        Me.optRightFixed.Name = "optRightFixed"
        Me.optRightFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightFixed.Size = New System.Drawing.Size(296, 24)
        Me.optRightFixed.TabIndex = 0
        Me.optRightFixed.TabStop = True
        Me.optRightFixed.Text = "Fixed width set on General Tab"
        Me.optRightFixed.UseVisualStyleBackColor = False
        '
        'CommandButton3
        '
        Me.CommandButton3.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton3.Location = New System.Drawing.Point(668, 364)
        Me.CommandButton3.Name = "CommandButton3"
        Me.CommandButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton3.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton3.TabIndex = 11
        Me.CommandButton3.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Minimum Width (Signed)"
        '
        'txtdMinRightLines
        '
        Me.txtdMinRightLines.AcceptsReturn = True
        Me.txtdMinRightLines.BackColor = System.Drawing.SystemColors.Window
        Me.txtdMinRightLines.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdMinRightLines.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdMinRightLines.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdMinRightLines.Location = New System.Drawing.Point(170, 101)
        Me.txtdMinRightLines.MaxLength = 0
        Me.txtdMinRightLines.Name = "txtdMinRightLines"
        Me.txtdMinRightLines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdMinRightLines.Size = New System.Drawing.Size(96, 20)
        Me.txtdMinRightLines.TabIndex = 6
        '
        'txtdminleftlines
        '
        Me.txtdminleftlines.AcceptsReturn = True
        Me.txtdminleftlines.BackColor = System.Drawing.SystemColors.Window
        Me.txtdminleftlines.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdminleftlines.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdminleftlines.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdminleftlines.Location = New System.Drawing.Point(162, 101)
        Me.txtdminleftlines.MaxLength = 0
        Me.txtdminleftlines.Name = "txtdminleftlines"
        Me.txtdminleftlines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdminleftlines.Size = New System.Drawing.Size(96, 20)
        Me.txtdminleftlines.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Minimum Width (Signed)"
        '
        'txtdminrighttext
        '
        Me.txtdminrighttext.AcceptsReturn = True
        Me.txtdminrighttext.BackColor = System.Drawing.SystemColors.Window
        Me.txtdminrighttext.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdminrighttext.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdminrighttext.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdminrighttext.Location = New System.Drawing.Point(170, 102)
        Me.txtdminrighttext.MaxLength = 0
        Me.txtdminrighttext.Name = "txtdminrighttext"
        Me.txtdminrighttext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdminrighttext.Size = New System.Drawing.Size(96, 20)
        Me.txtdminrighttext.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Minimum Width (Signed)"
        '
        'txtdminlefttext
        '
        Me.txtdminlefttext.AcceptsReturn = True
        Me.txtdminlefttext.BackColor = System.Drawing.SystemColors.Window
        Me.txtdminlefttext.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdminlefttext.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdminlefttext.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdminlefttext.Location = New System.Drawing.Point(162, 102)
        Me.txtdminlefttext.MaxLength = 0
        Me.txtdminlefttext.Name = "txtdminlefttext"
        Me.txtdminlefttext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdminlefttext.Size = New System.Drawing.Size(96, 20)
        Me.txtdminlefttext.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Minimum Width (Signed)"
        '
        'frmXsectPlotWidths2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(714, 399)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblFormNumber)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CommandButton3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectPlotWidths2"
        Me.Text = "Plot Widths"
        Me.TopMost = True
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfChainages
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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.txtDTextHeight = New System.Windows.Forms.TextBox()
        Me.txtSTextPrefix = New System.Windows.Forms.TextBox()
        Me.cboDecimals = New System.Windows.Forms.ComboBox()
        Me.txtSTextSuffix = New System.Windows.Forms.TextBox()
        Me.txtDRowHeight = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSHeadingLine1 = New System.Windows.Forms.TextBox()
        Me.txtSHeadingLine2 = New System.Windows.Forms.TextBox()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.cboHeadingStyle = New System.Windows.Forms.ComboBox()
        Me.txtDHeadingHeight = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cboAddToGroup = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtdTextDistFromCrank = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtdcrankdistance = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(88, 463)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(96, 27)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(192, 463)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(96, 27)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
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
        Me.Frame2.Location = New System.Drawing.Point(6, 158)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(352, 199)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Chainage Text Definition"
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
        'cboDecimals
        '
        Me.cboDecimals.BackColor = System.Drawing.SystemColors.Window
        Me.cboDecimals.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimals.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDecimals.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDecimals.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.cboDecimals.Location = New System.Drawing.Point(128, 144)
        Me.cboDecimals.Name = "cboDecimals"
        Me.cboDecimals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDecimals.Size = New System.Drawing.Size(96, 21)
        Me.cboDecimals.TabIndex = 5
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
        Me.txtDRowHeight.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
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
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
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
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Text Height(D)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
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
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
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
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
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
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(18, 171)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(107, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Row Height Override"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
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
        Me.Frame4.Location = New System.Drawing.Point(6, 6)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(352, 152)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Chainage Heading Definition"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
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
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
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
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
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
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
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
        Me.txtSHeadingLine1.TabIndex = 5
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
        Me.txtSHeadingLine2.TabIndex = 6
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
        Me.cboHeadingLayer.TabIndex = 7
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
        Me.cboHeadingStyle.TabIndex = 8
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
        Me.txtDHeadingHeight.TabIndex = 9
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtdTextDistFromCrank)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.txtdcrankdistance)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.cboAddToGroup)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(6, 357)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(352, 100)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Offset Group Band Behaviour"
        '
        'cboAddToGroup
        '
        Me.cboAddToGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddToGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAddToGroup.FormattingEnabled = True
        Me.cboAddToGroup.Location = New System.Drawing.Point(135, 15)
        Me.cboAddToGroup.Name = "cboAddToGroup"
        Me.cboAddToGroup.Size = New System.Drawing.Size(137, 21)
        Me.cboAddToGroup.TabIndex = 4
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(21, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 13)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Add to Group"
        '
        'txtdTextDistFromCrank
        '
        Me.txtdTextDistFromCrank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdTextDistFromCrank.Location = New System.Drawing.Point(166, 68)
        Me.txtdTextDistFromCrank.Name = "txtdTextDistFromCrank"
        Me.txtdTextDistFromCrank.Size = New System.Drawing.Size(77, 20)
        Me.txtdTextDistFromCrank.TabIndex = 24
        Me.txtdTextDistFromCrank.Text = "1.0"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(127, 13)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "Text Distance from Crank"
        '
        'txtdcrankdistance
        '
        Me.txtdcrankdistance.AcceptsReturn = True
        Me.txtdcrankdistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdcrankdistance.Location = New System.Drawing.Point(166, 43)
        Me.txtdcrankdistance.Name = "txtdcrankdistance"
        Me.txtdcrankdistance.Size = New System.Drawing.Size(77, 20)
        Me.txtdcrankdistance.TabIndex = 22
        Me.txtdcrankdistance.Text = "1.0"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(21, 47)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 13)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Crank Distance"
        '
        'frmProfChainages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(368, 494)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmProfChainages"
        Me.Text = "Chainage Definition"
        Me.TopMost = True
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cboTextLayer As System.Windows.Forms.ComboBox
    Public WithEvents cboTextStyle As System.Windows.Forms.ComboBox
    Public WithEvents txtDTextHeight As System.Windows.Forms.TextBox
    Public WithEvents txtSTextPrefix As System.Windows.Forms.TextBox
    Public WithEvents cboDecimals As System.Windows.Forms.ComboBox
    Public WithEvents txtSTextSuffix As System.Windows.Forms.TextBox
    Public WithEvents txtDRowHeight As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents txtSHeadingLine1 As System.Windows.Forms.TextBox
    Public WithEvents txtSHeadingLine2 As System.Windows.Forms.TextBox
    Public WithEvents cboHeadingLayer As System.Windows.Forms.ComboBox
    Public WithEvents cboHeadingStyle As System.Windows.Forms.ComboBox
    Public WithEvents txtDHeadingHeight As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents cboAddToGroup As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtdTextDistFromCrank As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtdcrankdistance As TextBox
    Friend WithEvents Label18 As Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfRaw80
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtsHeading2 = New System.Windows.Forms.TextBox()
        Me.txtsHeading1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.txtDTextHeight = New System.Windows.Forms.TextBox()
        Me.txtSTextPrefix = New System.Windows.Forms.TextBox()
        Me.cboDecimals = New System.Windows.Forms.ComboBox()
        Me.txtSTextSuffix = New System.Windows.Forms.TextBox()
        Me.txtDRowHeight = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.cboHeadingStyle = New System.Windows.Forms.ComboBox()
        Me.txtDHeadingHeight = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(202, 414)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(71, 27)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(125, 414)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(71, 27)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.cboHeadingLayer)
        Me.GroupBox1.Controls.Add(Me.cboHeadingStyle)
        Me.GroupBox1.Controls.Add(Me.txtDHeadingHeight)
        Me.GroupBox1.Controls.Add(Me.txtsHeading2)
        Me.GroupBox1.Controls.Add(Me.txtsHeading1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(363, 171)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'txtsHeading2
        '
        Me.txtsHeading2.Location = New System.Drawing.Point(123, 58)
        Me.txtsHeading2.Name = "txtsHeading2"
        Me.txtsHeading2.Size = New System.Drawing.Size(221, 20)
        Me.txtsHeading2.TabIndex = 3
        '
        'txtsHeading1
        '
        Me.txtsHeading1.Location = New System.Drawing.Point(123, 26)
        Me.txtsHeading1.Name = "txtsHeading1"
        Me.txtsHeading1.Size = New System.Drawing.Size(221, 20)
        Me.txtsHeading1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Heading Line 2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Heading Line 1"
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
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 198)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(352, 200)
        Me.Frame2.TabIndex = 7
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Text Layer"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(18, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Text Style"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Text Height"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(18, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Prefix Text"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(18, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Suffix Text"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(18, 144)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Decimals"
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
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(27, 86)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(76, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Heading Layer"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(27, 110)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(73, 13)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Heading Style"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(27, 134)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(87, 13)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "Text Height"
        '
        'cboHeadingLayer
        '
        Me.cboHeadingLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingLayer.Location = New System.Drawing.Point(137, 86)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboHeadingLayer.TabIndex = 13
        '
        'cboHeadingStyle
        '
        Me.cboHeadingStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingStyle.Location = New System.Drawing.Point(137, 110)
        Me.cboHeadingStyle.Name = "cboHeadingStyle"
        Me.cboHeadingStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingStyle.Size = New System.Drawing.Size(96, 21)
        Me.cboHeadingStyle.TabIndex = 14
        '
        'txtDHeadingHeight
        '
        Me.txtDHeadingHeight.AcceptsReturn = True
        Me.txtDHeadingHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeadingHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeadingHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeadingHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeadingHeight.Location = New System.Drawing.Point(137, 134)
        Me.txtDHeadingHeight.MaxLength = 0
        Me.txtDHeadingHeight.Name = "txtDHeadingHeight"
        Me.txtDHeadingHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeadingHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDHeadingHeight.TabIndex = 15
        '
        'frmProfVCDrawInBands
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(397, 481)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmProfVCDrawInBands"
        Me.Text = "VC Schematic in Bands"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtsHeading2 As System.Windows.Forms.TextBox
    Friend WithEvents txtsHeading1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents cboHeadingLayer As System.Windows.Forms.ComboBox
    Public WithEvents cboHeadingStyle As System.Windows.Forms.ComboBox
    Public WithEvents txtDHeadingHeight As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cboTextLayer As System.Windows.Forms.ComboBox
    Public WithEvents cboTextStyle As System.Windows.Forms.ComboBox
    Public WithEvents txtDTextHeight As System.Windows.Forms.TextBox
    Public WithEvents txtSTextPrefix As System.Windows.Forms.TextBox
    Public WithEvents cboDecimals As System.Windows.Forms.ComboBox
    Public WithEvents txtSTextSuffix As System.Windows.Forms.TextBox
    Public WithEvents txtDRowHeight As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportItem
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
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSHeading1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboHeadingFont1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDHeadingSize1 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboHeading1Rotation = New System.Windows.Forms.ComboBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSHeading2 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDHeadingSize2 = New System.Windows.Forms.TextBox()
        Me.cboHeadingFont2 = New System.Windows.Forms.ComboBox()
        Me.cboHeading2Rotation = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboItemFont = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDItemSize = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDColumnWidth = New System.Windows.Forms.TextBox()
        Me.cboTextAngle = New System.Windows.Forms.ComboBox()
        Me.cboTextJustify = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboNumDec = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboFieldWidth = New System.Windows.Forms.ComboBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboItem = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cboReturnPeriod = New System.Windows.Forms.ComboBox()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 92)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(416, 280)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Heading"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.txtSHeading1)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.cboHeadingFont1)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.txtDHeadingSize1)
        Me.Frame2.Controls.Add(Me.Label22)
        Me.Frame2.Controls.Add(Me.cboHeading1Rotation)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(10, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(400, 128)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Line 1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(98, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Heading"
        '
        'txtSHeading1
        '
        Me.txtSHeading1.AcceptsReturn = True
        Me.txtSHeading1.BackColor = System.Drawing.SystemColors.Window
        Me.txtSHeading1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSHeading1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSHeading1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSHeading1.Location = New System.Drawing.Point(114, 24)
        Me.txtSHeading1.MaxLength = 0
        Me.txtSHeading1.Name = "txtSHeading1"
        Me.txtSHeading1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSHeading1.Size = New System.Drawing.Size(278, 21)
        Me.txtSHeading1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(10, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(98, 24)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Text Style"
        '
        'cboHeadingFont1
        '
        Me.cboHeadingFont1.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingFont1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingFont1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingFont1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingFont1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingFont1.Location = New System.Drawing.Point(114, 48)
        Me.cboHeadingFont1.Name = "cboHeadingFont1"
        Me.cboHeadingFont1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingFont1.Size = New System.Drawing.Size(139, 21)
        Me.cboHeadingFont1.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(98, 24)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Text Height"
        '
        'txtDHeadingSize1
        '
        Me.txtDHeadingSize1.AcceptsReturn = True
        Me.txtDHeadingSize1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeadingSize1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeadingSize1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeadingSize1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeadingSize1.Location = New System.Drawing.Point(114, 72)
        Me.txtDHeadingSize1.MaxLength = 0
        Me.txtDHeadingSize1.Name = "txtDHeadingSize1"
        Me.txtDHeadingSize1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeadingSize1.Size = New System.Drawing.Size(70, 21)
        Me.txtDHeadingSize1.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(10, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(96, 24)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "Rotation"
        '
        'cboHeading1Rotation
        '
        Me.cboHeading1Rotation.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeading1Rotation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeading1Rotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeading1Rotation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeading1Rotation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeading1Rotation.Location = New System.Drawing.Point(114, 96)
        Me.cboHeading1Rotation.Name = "cboHeading1Rotation"
        Me.cboHeading1Rotation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeading1Rotation.Size = New System.Drawing.Size(70, 21)
        Me.cboHeading1Rotation.TabIndex = 3
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.txtSHeading2)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Controls.Add(Me.Label20)
        Me.Frame3.Controls.Add(Me.txtDHeadingSize2)
        Me.Frame3.Controls.Add(Me.cboHeadingFont2)
        Me.Frame3.Controls.Add(Me.cboHeading2Rotation)
        Me.Frame3.Controls.Add(Me.Label23)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(10, 144)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(400, 128)
        Me.Frame3.TabIndex = 1
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Line 2"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(96, 24)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Heading"
        '
        'txtSHeading2
        '
        Me.txtSHeading2.AcceptsReturn = True
        Me.txtSHeading2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSHeading2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSHeading2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSHeading2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSHeading2.Location = New System.Drawing.Point(114, 24)
        Me.txtSHeading2.MaxLength = 0
        Me.txtSHeading2.Name = "txtSHeading2"
        Me.txtSHeading2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSHeading2.Size = New System.Drawing.Size(278, 21)
        Me.txtSHeading2.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(10, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(98, 24)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Text Style"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(10, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(98, 24)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "Text Height"
        '
        'txtDHeadingSize2
        '
        Me.txtDHeadingSize2.AcceptsReturn = True
        Me.txtDHeadingSize2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeadingSize2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeadingSize2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeadingSize2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeadingSize2.Location = New System.Drawing.Point(114, 72)
        Me.txtDHeadingSize2.MaxLength = 0
        Me.txtDHeadingSize2.Name = "txtDHeadingSize2"
        Me.txtDHeadingSize2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeadingSize2.Size = New System.Drawing.Size(70, 21)
        Me.txtDHeadingSize2.TabIndex = 2
        '
        'cboHeadingFont2
        '
        Me.cboHeadingFont2.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingFont2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingFont2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingFont2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingFont2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingFont2.Location = New System.Drawing.Point(114, 48)
        Me.cboHeadingFont2.Name = "cboHeadingFont2"
        Me.cboHeadingFont2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingFont2.Size = New System.Drawing.Size(139, 21)
        Me.cboHeadingFont2.TabIndex = 1
        '
        'cboHeading2Rotation
        '
        Me.cboHeading2Rotation.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeading2Rotation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeading2Rotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeading2Rotation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeading2Rotation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeading2Rotation.Location = New System.Drawing.Point(114, 96)
        Me.cboHeading2Rotation.Name = "cboHeading2Rotation"
        Me.cboHeading2Rotation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeading2Rotation.Size = New System.Drawing.Size(70, 21)
        Me.cboHeading2Rotation.TabIndex = 3
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(10, 96)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(96, 24)
        Me.Label23.TabIndex = 7
        Me.Label23.Text = "Rotation"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(116, 580)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(96, 32)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(228, 580)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(96, 32)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.BackgroundImage = Global.torriRia.My.Resources.Resources.HelpSquareButton
        Me.CommandButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(396, 580)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(32, 32)
        Me.CommandButton1.TabIndex = 11
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Controls.Add(Me.cboItemFont)
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.txtDItemSize)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Controls.Add(Me.Label13)
        Me.Frame4.Controls.Add(Me.txtDColumnWidth)
        Me.Frame4.Controls.Add(Me.cboTextAngle)
        Me.Frame4.Controls.Add(Me.cboTextJustify)
        Me.Frame4.Controls.Add(Me.Label16)
        Me.Frame4.Controls.Add(Me.cboNumDec)
        Me.Frame4.Controls.Add(Me.Label17)
        Me.Frame4.Controls.Add(Me.cboFieldWidth)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(12, 380)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(416, 192)
        Me.Frame4.TabIndex = 8
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Text Options"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(18, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(96, 24)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Text Style"
        '
        'cboItemFont
        '
        Me.cboItemFont.BackColor = System.Drawing.SystemColors.Window
        Me.cboItemFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboItemFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItemFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItemFont.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboItemFont.Location = New System.Drawing.Point(122, 16)
        Me.cboItemFont.Name = "cboItemFont"
        Me.cboItemFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboItemFont.Size = New System.Drawing.Size(139, 21)
        Me.cboItemFont.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(18, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(96, 24)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Text Height"
        '
        'txtDItemSize
        '
        Me.txtDItemSize.AcceptsReturn = True
        Me.txtDItemSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtDItemSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDItemSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDItemSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDItemSize.Location = New System.Drawing.Point(122, 40)
        Me.txtDItemSize.MaxLength = 0
        Me.txtDItemSize.Name = "txtDItemSize"
        Me.txtDItemSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDItemSize.Size = New System.Drawing.Size(70, 21)
        Me.txtDItemSize.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(18, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(100, 24)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Text Angle"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(18, 136)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(100, 24)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Column Width"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(18, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(100, 24)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Text Justification"
        '
        'txtDColumnWidth
        '
        Me.txtDColumnWidth.AcceptsReturn = True
        Me.txtDColumnWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtDColumnWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDColumnWidth.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDColumnWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDColumnWidth.Location = New System.Drawing.Point(122, 136)
        Me.txtDColumnWidth.MaxLength = 0
        Me.txtDColumnWidth.Name = "txtDColumnWidth"
        Me.txtDColumnWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDColumnWidth.Size = New System.Drawing.Size(70, 21)
        Me.txtDColumnWidth.TabIndex = 5
        '
        'cboTextAngle
        '
        Me.cboTextAngle.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextAngle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextAngle.Location = New System.Drawing.Point(122, 88)
        Me.cboTextAngle.Name = "cboTextAngle"
        Me.cboTextAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextAngle.Size = New System.Drawing.Size(70, 21)
        Me.cboTextAngle.TabIndex = 3
        '
        'cboTextJustify
        '
        Me.cboTextJustify.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextJustify.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextJustify.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextJustify.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextJustify.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextJustify.Location = New System.Drawing.Point(122, 64)
        Me.cboTextJustify.Name = "cboTextJustify"
        Me.cboTextJustify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextJustify.Size = New System.Drawing.Size(139, 21)
        Me.cboTextJustify.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(18, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(102, 24)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "No. of Decimal Places"
        '
        'cboNumDec
        '
        Me.cboNumDec.BackColor = System.Drawing.SystemColors.Window
        Me.cboNumDec.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboNumDec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumDec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboNumDec.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNumDec.Location = New System.Drawing.Point(122, 112)
        Me.cboNumDec.Name = "cboNumDec"
        Me.cboNumDec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboNumDec.Size = New System.Drawing.Size(70, 21)
        Me.cboNumDec.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(18, 160)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(100, 40)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "Field Width__(No. of Characters)"
        '
        'cboFieldWidth
        '
        Me.cboFieldWidth.BackColor = System.Drawing.SystemColors.Window
        Me.cboFieldWidth.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFieldWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldWidth.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFieldWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFieldWidth.Location = New System.Drawing.Point(122, 160)
        Me.cboFieldWidth.Name = "cboFieldWidth"
        Me.cboFieldWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFieldWidth.Size = New System.Drawing.Size(70, 21)
        Me.cboFieldWidth.TabIndex = 6
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Label1)
        Me.Frame5.Controls.Add(Me.cboItem)
        Me.Frame5.Controls.Add(Me.Label24)
        Me.Frame5.Controls.Add(Me.cboReturnPeriod)
        Me.Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(12, 12)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(416, 72)
        Me.Frame5.TabIndex = 6
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Report Item"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(96, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Item"
        '
        'cboItem
        '
        Me.cboItem.BackColor = System.Drawing.SystemColors.Window
        Me.cboItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItem.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboItem.Location = New System.Drawing.Point(122, 16)
        Me.cboItem.Name = "cboItem"
        Me.cboItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboItem.Size = New System.Drawing.Size(278, 21)
        Me.cboItem.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(18, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(92, 24)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "Frequency"
        '
        'cboReturnPeriod
        '
        Me.cboReturnPeriod.BackColor = System.Drawing.SystemColors.Window
        Me.cboReturnPeriod.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboReturnPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReturnPeriod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReturnPeriod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboReturnPeriod.Location = New System.Drawing.Point(122, 40)
        Me.cboReturnPeriod.Name = "cboReturnPeriod"
        Me.cboReturnPeriod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboReturnPeriod.Size = New System.Drawing.Size(139, 21)
        Me.cboReturnPeriod.TabIndex = 1
        '
        'frmReportItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 620)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmReportItem"
        Me.Text = "Report Item"
        Me.TopMost = True
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame1 As GroupBox
    Public WithEvents Frame2 As GroupBox
    Public WithEvents Label3 As Label
    Public WithEvents txtSHeading1 As TextBox
    Public WithEvents Label5 As Label
    Public WithEvents cboHeadingFont1 As ComboBox
    Public WithEvents Label6 As Label
    Public WithEvents txtDHeadingSize1 As TextBox
    Public WithEvents Label22 As Label
    Public WithEvents cboHeading1Rotation As ComboBox
    Public WithEvents Frame3 As GroupBox
    Public WithEvents Label4 As Label
    Public WithEvents txtSHeading2 As TextBox
    Public WithEvents Label19 As Label
    Public WithEvents Label20 As Label
    Public WithEvents txtDHeadingSize2 As TextBox
    Public WithEvents cboHeadingFont2 As ComboBox
    Public WithEvents cboHeading2Rotation As ComboBox
    Public WithEvents Label23 As Label
    Public WithEvents cmdOK As Button
    Public WithEvents cmdCancel As Button
    Public WithEvents CommandButton1 As Button
    Public WithEvents Frame4 As GroupBox
    Public WithEvents Label2 As Label
    Public WithEvents cboItemFont As ComboBox
    Public WithEvents Label7 As Label
    Public WithEvents txtDItemSize As TextBox
    Public WithEvents Label10 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label13 As Label
    Public WithEvents txtDColumnWidth As TextBox
    Public WithEvents cboTextAngle As ComboBox
    Public WithEvents cboTextJustify As ComboBox
    Public WithEvents Label16 As Label
    Public WithEvents cboNumDec As ComboBox
    Public WithEvents Label17 As Label
    Public WithEvents cboFieldWidth As ComboBox
    Public WithEvents Frame5 As GroupBox
    Public WithEvents Label1 As Label
    Public WithEvents cboItem As ComboBox
    Public WithEvents Label24 As Label
    Public WithEvents cboReturnPeriod As ComboBox
End Class

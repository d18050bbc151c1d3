<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfVehicleEnvelope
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDChainageIncrement = New System.Windows.Forms.TextBox()
        Me.cboVCSegments = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboDirection = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboVehicle = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboForwardsLayer = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboLocation = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.txtDTextHeight = New System.Windows.Forms.TextBox()
        Me.txtSTextPrefix = New System.Windows.Forms.TextBox()
        Me.txtSTextSuffix = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkAddVehicleName = New System.Windows.Forms.CheckBox()
        Me.chkAddText = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDChainageIncrement)
        Me.GroupBox1.Controls.Add(Me.cboVCSegments)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboDirection)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboVehicle)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboForwardsLayer)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(358, 157)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtDChainageIncrement
        '
        Me.txtDChainageIncrement.Location = New System.Drawing.Point(134, 99)
        Me.txtDChainageIncrement.Name = "txtDChainageIncrement"
        Me.txtDChainageIncrement.Size = New System.Drawing.Size(74, 20)
        Me.txtDChainageIncrement.TabIndex = 3
        Me.txtDChainageIncrement.Text = "0.1"
        '
        'cboVCSegments
        '
        Me.cboVCSegments.FormattingEnabled = True
        Me.cboVCSegments.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cboVCSegments.Location = New System.Drawing.Point(134, 126)
        Me.cboVCSegments.Name = "cboVCSegments"
        Me.cboVCSegments.Size = New System.Drawing.Size(62, 21)
        Me.cboVCSegments.TabIndex = 4
        Me.cboVCSegments.Text = "10"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "VC Segments"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Chainage Increments"
        '
        'cboDirection
        '
        Me.cboDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirection.FormattingEnabled = True
        Me.cboDirection.Items.AddRange(New Object() {"Forwards", "Reverse"})
        Me.cboDirection.Location = New System.Drawing.Point(134, 45)
        Me.cboDirection.Name = "cboDirection"
        Me.cboDirection.Size = New System.Drawing.Size(189, 21)
        Me.cboDirection.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Direction"
        '
        'cboVehicle
        '
        Me.cboVehicle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVehicle.FormattingEnabled = True
        Me.cboVehicle.Location = New System.Drawing.Point(134, 18)
        Me.cboVehicle.Name = "cboVehicle"
        Me.cboVehicle.Size = New System.Drawing.Size(189, 21)
        Me.cboVehicle.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Vehicle"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Layer"
        '
        'cboForwardsLayer
        '
        Me.cboForwardsLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForwardsLayer.FormattingEnabled = True
        Me.cboForwardsLayer.Location = New System.Drawing.Point(134, 72)
        Me.cboForwardsLayer.Name = "cboForwardsLayer"
        Me.cboForwardsLayer.Size = New System.Drawing.Size(189, 21)
        Me.cboForwardsLayer.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(117, 427)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 29)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(189, 427)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 29)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboLocation)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.cboTextLayer)
        Me.GroupBox2.Controls.Add(Me.cboTextStyle)
        Me.GroupBox2.Controls.Add(Me.txtDTextHeight)
        Me.GroupBox2.Controls.Add(Me.txtSTextPrefix)
        Me.GroupBox2.Controls.Add(Me.txtSTextSuffix)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.chkAddVehicleName)
        Me.GroupBox2.Controls.Add(Me.chkAddText)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 169)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(358, 233)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Text Control"
        '
        'cboLocation
        '
        Me.cboLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cboLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLocation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLocation.Items.AddRange(New Object() {"Left", "Right"})
        Me.cboLocation.Location = New System.Drawing.Point(134, 203)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLocation.Size = New System.Drawing.Size(96, 21)
        Me.cboLocation.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(15, 207)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Location"
        '
        'cboTextLayer
        '
        Me.cboTextLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayer.Location = New System.Drawing.Point(134, 83)
        Me.cboTextLayer.Name = "cboTextLayer"
        Me.cboTextLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayer.Size = New System.Drawing.Size(189, 21)
        Me.cboTextLayer.TabIndex = 2
        '
        'cboTextStyle
        '
        Me.cboTextStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyle.Location = New System.Drawing.Point(134, 107)
        Me.cboTextStyle.Name = "cboTextStyle"
        Me.cboTextStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyle.Size = New System.Drawing.Size(96, 21)
        Me.cboTextStyle.TabIndex = 3
        '
        'txtDTextHeight
        '
        Me.txtDTextHeight.AcceptsReturn = True
        Me.txtDTextHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDTextHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDTextHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDTextHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDTextHeight.Location = New System.Drawing.Point(134, 131)
        Me.txtDTextHeight.MaxLength = 0
        Me.txtDTextHeight.Name = "txtDTextHeight"
        Me.txtDTextHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDTextHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDTextHeight.TabIndex = 4
        '
        'txtSTextPrefix
        '
        Me.txtSTextPrefix.AcceptsReturn = True
        Me.txtSTextPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSTextPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSTextPrefix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTextPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSTextPrefix.Location = New System.Drawing.Point(134, 155)
        Me.txtSTextPrefix.MaxLength = 0
        Me.txtSTextPrefix.Name = "txtSTextPrefix"
        Me.txtSTextPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSTextPrefix.Size = New System.Drawing.Size(96, 21)
        Me.txtSTextPrefix.TabIndex = 5
        '
        'txtSTextSuffix
        '
        Me.txtSTextSuffix.AcceptsReturn = True
        Me.txtSTextSuffix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSTextSuffix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSTextSuffix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTextSuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSTextSuffix.Location = New System.Drawing.Point(134, 179)
        Me.txtSTextSuffix.MaxLength = 0
        Me.txtSTextSuffix.Name = "txtSTextSuffix"
        Me.txtSTextSuffix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSTextSuffix.Size = New System.Drawing.Size(96, 21)
        Me.txtSTextSuffix.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(15, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Text Layer"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(15, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Text Style"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(15, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Text Height"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(15, 159)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Prefix Text"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(15, 183)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Suffix Text"
        '
        'chkAddVehicleName
        '
        Me.chkAddVehicleName.AutoSize = True
        Me.chkAddVehicleName.Location = New System.Drawing.Point(15, 59)
        Me.chkAddVehicleName.Name = "chkAddVehicleName"
        Me.chkAddVehicleName.Size = New System.Drawing.Size(114, 17)
        Me.chkAddVehicleName.TabIndex = 1
        Me.chkAddVehicleName.Text = "Add Vehicle Name"
        Me.chkAddVehicleName.UseVisualStyleBackColor = True
        '
        'chkAddText
        '
        Me.chkAddText.AutoSize = True
        Me.chkAddText.Location = New System.Drawing.Point(15, 31)
        Me.chkAddText.Name = "chkAddText"
        Me.chkAddText.Size = New System.Drawing.Size(69, 17)
        Me.chkAddText.TabIndex = 0
        Me.chkAddText.Text = "Add Text"
        Me.chkAddText.UseVisualStyleBackColor = True
        '
        'frmProfVehicleEnvelope
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(382, 468)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmProfVehicleEnvelope"
        Me.Text = "Draw Vehicle Envelope"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboForwardsLayer As ComboBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cboVehicle As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboDirection As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDChainageIncrement As TextBox
    Friend WithEvents cboVCSegments As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkAddVehicleName As CheckBox
    Friend WithEvents chkAddText As CheckBox
    Public WithEvents cboLocation As ComboBox
    Public WithEvents Label11 As Label
    Public WithEvents cboTextLayer As ComboBox
    Public WithEvents cboTextStyle As ComboBox
    Public WithEvents txtDTextHeight As TextBox
    Public WithEvents txtSTextPrefix As TextBox
    Public WithEvents txtSTextSuffix As TextBox
    Public WithEvents Label6 As Label
    Public WithEvents Label7 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Label9 As Label
    Public WithEvents Label10 As Label
End Class

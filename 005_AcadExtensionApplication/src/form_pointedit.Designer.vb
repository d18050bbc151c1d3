<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_pointedit
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents tb_pointdesc As System.Windows.Forms.TextBox
    Public WithEvents tb_pointelev As System.Windows.Forms.TextBox
    Public WithEvents lb_pointnumber As System.Windows.Forms.Label
    Public WithEvents lb_pointnum As System.Windows.Forms.Label
    Public WithEvents lb_code As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cb_okay As System.Windows.Forms.Button
    Public WithEvents cb_cancel As System.Windows.Forms.Button
    Public WithEvents LB_STRINGERSA As System.Windows.Forms.Label
    Public WithEvents CB_FITCURVE As System.Windows.Forms.CheckBox
    Public WithEvents CB_ARCONLY As System.Windows.Forms.CheckBox
    Public WithEvents CB_LINE As System.Windows.Forms.CheckBox
    Public WithEvents CB_NOZ As System.Windows.Forms.CheckBox
    Public WithEvents CB_RECT As System.Windows.Forms.CheckBox
    Public WithEvents CB_CLOSE As System.Windows.Forms.CheckBox
    Public WithEvents CB_BOX As System.Windows.Forms.CheckBox
    Public WithEvents CB_POLYGON As System.Windows.Forms.CheckBox
    Public WithEvents LB_NUMBER As System.Windows.Forms.Label
    Public WithEvents tb_number As System.Windows.Forms.TextBox
    Public WithEvents tb_pointnum As System.Windows.Forms.TextBox
    Public WithEvents CB_HIDEPOLY As System.Windows.Forms.CheckBox
    Public WithEvents CB_OFFSETCLOSE As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_pointedit))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tb_pointdesc = New System.Windows.Forms.TextBox()
        Me.tb_pointelev = New System.Windows.Forms.TextBox()
        Me.lb_pointnumber = New System.Windows.Forms.Label()
        Me.lb_pointnum = New System.Windows.Forms.Label()
        Me.lb_code = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cb_okay = New System.Windows.Forms.Button()
        Me.cb_cancel = New System.Windows.Forms.Button()
        Me.LB_STRINGERSA = New System.Windows.Forms.Label()
        Me.CB_FITCURVE = New System.Windows.Forms.CheckBox()
        Me.CB_ARCONLY = New System.Windows.Forms.CheckBox()
        Me.CB_LINE = New System.Windows.Forms.CheckBox()
        Me.CB_NOZ = New System.Windows.Forms.CheckBox()
        Me.CB_RECT = New System.Windows.Forms.CheckBox()
        Me.CB_CLOSE = New System.Windows.Forms.CheckBox()
        Me.CB_BOX = New System.Windows.Forms.CheckBox()
        Me.CB_POLYGON = New System.Windows.Forms.CheckBox()
        Me.LB_NUMBER = New System.Windows.Forms.Label()
        Me.tb_number = New System.Windows.Forms.TextBox()
        Me.tb_pointnum = New System.Windows.Forms.TextBox()
        Me.CB_HIDEPOLY = New System.Windows.Forms.CheckBox()
        Me.CB_OFFSETCLOSE = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'tb_pointdesc
        '
        Me.tb_pointdesc.AcceptsReturn = True
        Me.tb_pointdesc.BackColor = System.Drawing.SystemColors.Window
        Me.tb_pointdesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_pointdesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_pointdesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_pointdesc.Location = New System.Drawing.Point(128, 64)
        Me.tb_pointdesc.MaxLength = 0
        Me.tb_pointdesc.Name = "tb_pointdesc"
        Me.tb_pointdesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_pointdesc.Size = New System.Drawing.Size(152, 20)
        Me.tb_pointdesc.TabIndex = 0
        '
        'tb_pointelev
        '
        Me.tb_pointelev.AcceptsReturn = True
        Me.tb_pointelev.BackColor = System.Drawing.SystemColors.Window
        Me.tb_pointelev.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_pointelev.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_pointelev.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_pointelev.Location = New System.Drawing.Point(128, 96)
        Me.tb_pointelev.MaxLength = 0
        Me.tb_pointelev.Name = "tb_pointelev"
        Me.tb_pointelev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_pointelev.Size = New System.Drawing.Size(152, 20)
        Me.tb_pointelev.TabIndex = 1
        '
        'lb_pointnumber
        '
        Me.lb_pointnumber.BackColor = System.Drawing.SystemColors.Control
        Me.lb_pointnumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_pointnumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_pointnumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_pointnumber.Location = New System.Drawing.Point(8, 32)
        Me.lb_pointnumber.Name = "lb_pointnumber"
        Me.lb_pointnumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_pointnumber.Size = New System.Drawing.Size(80, 20)
        Me.lb_pointnumber.TabIndex = 2
        Me.lb_pointnumber.Text = "Point Number"
        '
        'lb_pointnum
        '
        Me.lb_pointnum.BackColor = System.Drawing.SystemColors.Control
        Me.lb_pointnum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_pointnum.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_pointnum.Location = New System.Drawing.Point(199, 176)
        Me.lb_pointnum.Name = "lb_pointnum"
        Me.lb_pointnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_pointnum.Size = New System.Drawing.Size(121, 24)
        Me.lb_pointnum.TabIndex = 3
        Me.lb_pointnum.Text = "Point Number"
        Me.lb_pointnum.Visible = False
        '
        'lb_code
        '
        Me.lb_code.BackColor = System.Drawing.SystemColors.Control
        Me.lb_code.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_code.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_code.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_code.Location = New System.Drawing.Point(8, 64)
        Me.lb_code.Name = "lb_code"
        Me.lb_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_code.Size = New System.Drawing.Size(112, 24)
        Me.lb_code.TabIndex = 4
        Me.lb_code.Text = "Raw Description"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(88, 24)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Elevation"
        '
        'cb_okay
        '
        Me.cb_okay.BackColor = System.Drawing.SystemColors.Control
        Me.cb_okay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_okay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_okay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_okay.Location = New System.Drawing.Point(176, 128)
        Me.cb_okay.Name = "cb_okay"
        Me.cb_okay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_okay.Size = New System.Drawing.Size(104, 24)
        Me.cb_okay.TabIndex = 6
        Me.cb_okay.Text = "Accept"
        Me.cb_okay.UseVisualStyleBackColor = False
        '
        'cb_cancel
        '
        Me.cb_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.cb_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_cancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_cancel.Location = New System.Drawing.Point(16, 128)
        Me.cb_cancel.Name = "cb_cancel"
        Me.cb_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_cancel.Size = New System.Drawing.Size(104, 24)
        Me.cb_cancel.TabIndex = 7
        Me.cb_cancel.Text = "Cancel"
        Me.cb_cancel.UseVisualStyleBackColor = False
        '
        'LB_STRINGERSA
        '
        Me.LB_STRINGERSA.BackColor = System.Drawing.SystemColors.Control
        Me.LB_STRINGERSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_STRINGERSA.Font = New System.Drawing.Font("CityBlueprint", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.LB_STRINGERSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LB_STRINGERSA.Location = New System.Drawing.Point(128, 0)
        Me.LB_STRINGERSA.Name = "LB_STRINGERSA"
        Me.LB_STRINGERSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_STRINGERSA.Size = New System.Drawing.Size(152, 30)
        Me.LB_STRINGERSA.TabIndex = 8
        Me.LB_STRINGERSA.Text = "STRINGER"
        Me.LB_STRINGERSA.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CB_FITCURVE
        '
        Me.CB_FITCURVE.BackColor = System.Drawing.SystemColors.Control
        Me.CB_FITCURVE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_FITCURVE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_FITCURVE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_FITCURVE.Location = New System.Drawing.Point(328, 8)
        Me.CB_FITCURVE.Name = "CB_FITCURVE"
        Me.CB_FITCURVE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_FITCURVE.Size = New System.Drawing.Size(128, 23)
        Me.CB_FITCURVE.TabIndex = 9
        Me.CB_FITCURVE.Text = "FIT 3pt ARC"
        Me.CB_FITCURVE.UseVisualStyleBackColor = False
        '
        'CB_ARCONLY
        '
        Me.CB_ARCONLY.BackColor = System.Drawing.SystemColors.Control
        Me.CB_ARCONLY.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_ARCONLY.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ARCONLY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ARCONLY.Location = New System.Drawing.Point(328, 32)
        Me.CB_ARCONLY.Name = "CB_ARCONLY"
        Me.CB_ARCONLY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_ARCONLY.Size = New System.Drawing.Size(153, 23)
        Me.CB_ARCONLY.TabIndex = 10
        Me.CB_ARCONLY.Text = "ARC TANGENTIAL"
        Me.CB_ARCONLY.UseVisualStyleBackColor = False
        '
        'CB_LINE
        '
        Me.CB_LINE.BackColor = System.Drawing.SystemColors.Control
        Me.CB_LINE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_LINE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_LINE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_LINE.Location = New System.Drawing.Point(328, 56)
        Me.CB_LINE.Name = "CB_LINE"
        Me.CB_LINE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_LINE.Size = New System.Drawing.Size(128, 23)
        Me.CB_LINE.TabIndex = 11
        Me.CB_LINE.Text = "LINE"
        Me.CB_LINE.UseVisualStyleBackColor = False
        '
        'CB_NOZ
        '
        Me.CB_NOZ.BackColor = System.Drawing.SystemColors.Control
        Me.CB_NOZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_NOZ.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_NOZ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_NOZ.Location = New System.Drawing.Point(328, 80)
        Me.CB_NOZ.Name = "CB_NOZ"
        Me.CB_NOZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_NOZ.Size = New System.Drawing.Size(166, 23)
        Me.CB_NOZ.TabIndex = 12
        Me.CB_NOZ.Text = "NOT CONTOURABLE"
        Me.CB_NOZ.UseVisualStyleBackColor = False
        '
        'CB_RECT
        '
        Me.CB_RECT.BackColor = System.Drawing.SystemColors.Control
        Me.CB_RECT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_RECT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_RECT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_RECT.Location = New System.Drawing.Point(328, 104)
        Me.CB_RECT.Name = "CB_RECT"
        Me.CB_RECT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_RECT.Size = New System.Drawing.Size(128, 23)
        Me.CB_RECT.TabIndex = 13
        Me.CB_RECT.Text = "RECTANGLE"
        Me.CB_RECT.UseVisualStyleBackColor = False
        '
        'CB_CLOSE
        '
        Me.CB_CLOSE.BackColor = System.Drawing.SystemColors.Control
        Me.CB_CLOSE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_CLOSE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_CLOSE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_CLOSE.Location = New System.Drawing.Point(328, 128)
        Me.CB_CLOSE.Name = "CB_CLOSE"
        Me.CB_CLOSE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_CLOSE.Size = New System.Drawing.Size(128, 23)
        Me.CB_CLOSE.TabIndex = 14
        Me.CB_CLOSE.Text = "CLOSE STRING"
        Me.CB_CLOSE.UseVisualStyleBackColor = False
        '
        'CB_BOX
        '
        Me.CB_BOX.BackColor = System.Drawing.SystemColors.Control
        Me.CB_BOX.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_BOX.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_BOX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_BOX.Location = New System.Drawing.Point(328, 152)
        Me.CB_BOX.Name = "CB_BOX"
        Me.CB_BOX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_BOX.Size = New System.Drawing.Size(128, 23)
        Me.CB_BOX.TabIndex = 15
        Me.CB_BOX.Text = "BOX"
        Me.CB_BOX.UseVisualStyleBackColor = False
        '
        'CB_POLYGON
        '
        Me.CB_POLYGON.BackColor = System.Drawing.SystemColors.Control
        Me.CB_POLYGON.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_POLYGON.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_POLYGON.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_POLYGON.Location = New System.Drawing.Point(80, 216)
        Me.CB_POLYGON.Name = "CB_POLYGON"
        Me.CB_POLYGON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_POLYGON.Size = New System.Drawing.Size(128, 23)
        Me.CB_POLYGON.TabIndex = 16
        Me.CB_POLYGON.Text = "POLYGON"
        Me.CB_POLYGON.UseVisualStyleBackColor = False
        Me.CB_POLYGON.Visible = False
        '
        'LB_NUMBER
        '
        Me.LB_NUMBER.BackColor = System.Drawing.SystemColors.Control
        Me.LB_NUMBER.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_NUMBER.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_NUMBER.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_NUMBER.Location = New System.Drawing.Point(24, 179)
        Me.LB_NUMBER.Name = "LB_NUMBER"
        Me.LB_NUMBER.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_NUMBER.Size = New System.Drawing.Size(72, 16)
        Me.LB_NUMBER.TabIndex = 17
        Me.LB_NUMBER.Text = "Enter Number"
        Me.LB_NUMBER.Visible = False
        '
        'tb_number
        '
        Me.tb_number.AcceptsReturn = True
        Me.tb_number.BackColor = System.Drawing.SystemColors.Window
        Me.tb_number.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_number.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_number.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_number.Location = New System.Drawing.Point(104, 176)
        Me.tb_number.MaxLength = 0
        Me.tb_number.Name = "tb_number"
        Me.tb_number.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_number.Size = New System.Drawing.Size(89, 20)
        Me.tb_number.TabIndex = 18
        Me.tb_number.Visible = False
        '
        'tb_pointnum
        '
        Me.tb_pointnum.AcceptsReturn = True
        Me.tb_pointnum.BackColor = System.Drawing.SystemColors.Control
        Me.tb_pointnum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_pointnum.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_pointnum.Location = New System.Drawing.Point(128, 32)
        Me.tb_pointnum.MaxLength = 0
        Me.tb_pointnum.Name = "tb_pointnum"
        Me.tb_pointnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_pointnum.Size = New System.Drawing.Size(152, 23)
        Me.tb_pointnum.TabIndex = 19
        '
        'CB_HIDEPOLY
        '
        Me.CB_HIDEPOLY.BackColor = System.Drawing.SystemColors.Control
        Me.CB_HIDEPOLY.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_HIDEPOLY.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_HIDEPOLY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_HIDEPOLY.Location = New System.Drawing.Point(328, 176)
        Me.CB_HIDEPOLY.Name = "CB_HIDEPOLY"
        Me.CB_HIDEPOLY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_HIDEPOLY.Size = New System.Drawing.Size(128, 23)
        Me.CB_HIDEPOLY.TabIndex = 20
        Me.CB_HIDEPOLY.Text = "USE AS HIDE"
        Me.CB_HIDEPOLY.UseVisualStyleBackColor = False
        '
        'CB_OFFSETCLOSE
        '
        Me.CB_OFFSETCLOSE.BackColor = System.Drawing.SystemColors.Control
        Me.CB_OFFSETCLOSE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_OFFSETCLOSE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_OFFSETCLOSE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_OFFSETCLOSE.Location = New System.Drawing.Point(328, 200)
        Me.CB_OFFSETCLOSE.Name = "CB_OFFSETCLOSE"
        Me.CB_OFFSETCLOSE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_OFFSETCLOSE.Size = New System.Drawing.Size(175, 23)
        Me.CB_OFFSETCLOSE.TabIndex = 21
        Me.CB_OFFSETCLOSE.Text = "OFFSET && CLOSE"
        Me.CB_OFFSETCLOSE.UseVisualStyleBackColor = False
        Me.CB_OFFSETCLOSE.Visible = False
        '
        'form_pointedit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(507, 240)
        Me.Controls.Add(Me.tb_pointdesc)
        Me.Controls.Add(Me.tb_pointelev)
        Me.Controls.Add(Me.lb_pointnumber)
        Me.Controls.Add(Me.lb_pointnum)
        Me.Controls.Add(Me.lb_code)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cb_okay)
        Me.Controls.Add(Me.cb_cancel)
        Me.Controls.Add(Me.LB_STRINGERSA)
        Me.Controls.Add(Me.CB_FITCURVE)
        Me.Controls.Add(Me.CB_ARCONLY)
        Me.Controls.Add(Me.CB_LINE)
        Me.Controls.Add(Me.CB_NOZ)
        Me.Controls.Add(Me.CB_RECT)
        Me.Controls.Add(Me.CB_CLOSE)
        Me.Controls.Add(Me.CB_BOX)
        Me.Controls.Add(Me.CB_POLYGON)
        Me.Controls.Add(Me.LB_NUMBER)
        Me.Controls.Add(Me.tb_number)
        Me.Controls.Add(Me.tb_pointnum)
        Me.Controls.Add(Me.CB_HIDEPOLY)
        Me.Controls.Add(Me.CB_OFFSETCLOSE)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 15)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_pointedit"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_settings_form
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents TextBox1 As System.Windows.Forms.TextBox
	Public WithEvents tb_tolerance As System.Windows.Forms.TextBox
	Public WithEvents TextBox3 As System.Windows.Forms.TextBox
	Public WithEvents tb_distance As System.Windows.Forms.TextBox
	Public WithEvents tb_numeric As System.Windows.Forms.TextBox
	Public WithEvents CommandButton1 As System.Windows.Forms.Button
	Public WithEvents CommandButton2 As System.Windows.Forms.Button
	Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_settings_form))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.tb_tolerance = New System.Windows.Forms.TextBox
		Me.TextBox3 = New System.Windows.Forms.TextBox
		Me.tb_distance = New System.Windows.Forms.TextBox
		Me.tb_numeric = New System.Windows.Forms.TextBox
		Me.CommandButton1 = New System.Windows.Forms.Button
		Me.CommandButton2 = New System.Windows.Forms.Button
		Me.CheckBox1 = New System.Windows.Forms.CheckBox
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(325, 24)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Number of Numeric Characters for Codes"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 86)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(325, 24)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Distance between Vertices on Straights"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 120)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(397, 24)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Tolerance for Point to Point Checking (in mm)"
		'
		'TextBox1
		'
		Me.TextBox1.AcceptsReturn = True
		Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBox1.Location = New System.Drawing.Point(426, 24)
		Me.TextBox1.MaxLength = 0
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBox1.Size = New System.Drawing.Size(80, 27)
		Me.TextBox1.TabIndex = 6
		'
		'tb_tolerance
		'
		Me.tb_tolerance.AcceptsReturn = True
		Me.tb_tolerance.BackColor = System.Drawing.SystemColors.Window
		Me.tb_tolerance.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tb_tolerance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tb_tolerance.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tb_tolerance.Location = New System.Drawing.Point(426, 114)
		Me.tb_tolerance.MaxLength = 0
		Me.tb_tolerance.Name = "tb_tolerance"
		Me.tb_tolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tb_tolerance.Size = New System.Drawing.Size(80, 27)
		Me.tb_tolerance.TabIndex = 7
		'
		'TextBox3
		'
		Me.TextBox3.AcceptsReturn = True
		Me.TextBox3.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBox3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBox3.Location = New System.Drawing.Point(426, 80)
		Me.TextBox3.MaxLength = 0
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBox3.Size = New System.Drawing.Size(80, 27)
		Me.TextBox3.TabIndex = 8
		'
		'tb_distance
		'
		Me.tb_distance.AcceptsReturn = True
		Me.tb_distance.BackColor = System.Drawing.SystemColors.Window
		Me.tb_distance.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tb_distance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tb_distance.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tb_distance.Location = New System.Drawing.Point(426, 80)
		Me.tb_distance.MaxLength = 0
		Me.tb_distance.Name = "tb_distance"
		Me.tb_distance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tb_distance.Size = New System.Drawing.Size(80, 27)
		Me.tb_distance.TabIndex = 9
		'
		'tb_numeric
		'
		Me.tb_numeric.AcceptsReturn = True
		Me.tb_numeric.BackColor = System.Drawing.SystemColors.Window
		Me.tb_numeric.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tb_numeric.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tb_numeric.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tb_numeric.Location = New System.Drawing.Point(426, 24)
		Me.tb_numeric.MaxLength = 0
		Me.tb_numeric.Name = "tb_numeric"
		Me.tb_numeric.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tb_numeric.Size = New System.Drawing.Size(80, 27)
		Me.tb_numeric.TabIndex = 10
		'
		'CommandButton1
		'
		Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton1.Location = New System.Drawing.Point(386, 161)
		Me.CommandButton1.Name = "CommandButton1"
		Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton1.Size = New System.Drawing.Size(120, 24)
		Me.CommandButton1.TabIndex = 11
		Me.CommandButton1.Text = "Cancel"
		Me.CommandButton1.UseVisualStyleBackColor = False
		'
		'CommandButton2
		'
		Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton2.Location = New System.Drawing.Point(8, 161)
		Me.CommandButton2.Name = "CommandButton2"
		Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton2.Size = New System.Drawing.Size(120, 24)
		Me.CommandButton2.TabIndex = 12
		Me.CommandButton2.Text = "Exit and Store"
		Me.CommandButton2.UseVisualStyleBackColor = False
		'
		'CheckBox1
		'
		Me.CheckBox1.BackColor = System.Drawing.SystemColors.Control
		Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckBox1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBox1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckBox1.Location = New System.Drawing.Point(8, 51)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckBox1.Size = New System.Drawing.Size(315, 24)
		Me.CheckBox1.TabIndex = 14
		Me.CheckBox1.Text = "Force Number of Characters"
		Me.CheckBox1.UseVisualStyleBackColor = False
		'
		'form_settings_form
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(518, 195)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.tb_tolerance)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.tb_distance)
		Me.Controls.Add(Me.tb_numeric)
		Me.Controls.Add(Me.CommandButton1)
		Me.Controls.Add(Me.CommandButton2)
		Me.Controls.Add(Me.CheckBox1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "form_settings_form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Settings - Stored in Numeric.dat"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class

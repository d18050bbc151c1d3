<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FORM_LINESET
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
	Public WithEvents CB_ACCEPT_trav As System.Windows.Forms.Button
	Public WithEvents CB_CANCEL As System.Windows.Forms.Button
	Public WithEvents CommandButton1 As System.Windows.Forms.Button
	Public WithEvents ComboBox_frompt As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents CommandButton2 As System.Windows.Forms.Button
	Public WithEvents tb_bearing As System.Windows.Forms.TextBox
	Public WithEvents tb_distance As System.Windows.Forms.TextBox
	Public WithEvents TextBox_vert As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents ComboBox_descrip As System.Windows.Forms.ComboBox
	Public WithEvents TextBox1 As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents cb_accept_side As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FORM_LINESET))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CB_ACCEPT_trav = New System.Windows.Forms.Button()
        Me.cb_accept_side = New System.Windows.Forms.Button()
        Me.CB_CANCEL = New System.Windows.Forms.Button()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.ComboBox_frompt = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CommandButton2 = New System.Windows.Forms.Button()
        Me.tb_bearing = New System.Windows.Forms.TextBox()
        Me.tb_distance = New System.Windows.Forms.TextBox()
        Me.TextBox_vert = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox_descrip = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.text_elevation = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CB_ACCEPT_trav
        '
        Me.CB_ACCEPT_trav.BackColor = System.Drawing.SystemColors.Control
        Me.CB_ACCEPT_trav.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_ACCEPT_trav.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ACCEPT_trav.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ACCEPT_trav.Location = New System.Drawing.Point(296, 202)
        Me.CB_ACCEPT_trav.Name = "CB_ACCEPT_trav"
        Me.CB_ACCEPT_trav.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_ACCEPT_trav.Size = New System.Drawing.Size(93, 24)
        Me.CB_ACCEPT_trav.TabIndex = 112
        Me.CB_ACCEPT_trav.Text = "Traverse"
        Me.ToolTip1.SetToolTip(Me.CB_ACCEPT_trav, "Create Line and Point and Move Base Point to new Point")
        Me.CB_ACCEPT_trav.UseVisualStyleBackColor = False
        '
        'cb_accept_side
        '
        Me.cb_accept_side.BackColor = System.Drawing.SystemColors.Control
        Me.cb_accept_side.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_accept_side.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_accept_side.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_accept_side.Location = New System.Drawing.Point(395, 202)
        Me.cb_accept_side.Name = "cb_accept_side"
        Me.cb_accept_side.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_accept_side.Size = New System.Drawing.Size(88, 24)
        Me.cb_accept_side.TabIndex = 111
        Me.cb_accept_side.Text = "SideShot"
        Me.ToolTip1.SetToolTip(Me.cb_accept_side, "Create Line and Point and retain Current Base Point")
        Me.cb_accept_side.UseVisualStyleBackColor = False
        '
        'CB_CANCEL
        '
        Me.CB_CANCEL.BackColor = System.Drawing.SystemColors.Control
        Me.CB_CANCEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_CANCEL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_CANCEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_CANCEL.Location = New System.Drawing.Point(415, 232)
        Me.CB_CANCEL.Name = "CB_CANCEL"
        Me.CB_CANCEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_CANCEL.Size = New System.Drawing.Size(70, 24)
        Me.CB_CANCEL.TabIndex = 1
        Me.CB_CANCEL.TabStop = False
        Me.CB_CANCEL.Text = "Exit"
        Me.CB_CANCEL.UseVisualStyleBackColor = False
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(327, 232)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(62, 24)
        Me.CommandButton1.TabIndex = 2
        Me.CommandButton1.TabStop = False
        Me.CommandButton1.Text = "Help"
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'ComboBox_frompt
        '
        Me.ComboBox_frompt.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_frompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox_frompt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_frompt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox_frompt.Location = New System.Drawing.Point(369, 14)
        Me.ComboBox_frompt.Name = "ComboBox_frompt"
        Me.ComboBox_frompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox_frompt.Size = New System.Drawing.Size(96, 22)
        Me.ComboBox_frompt.Sorted = True
        Me.ComboBox_frompt.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(279, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(82, 24)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Base Point"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommandButton2
        '
        Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton2.Location = New System.Drawing.Point(473, 14)
        Me.CommandButton2.Name = "CommandButton2"
        Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton2.Size = New System.Drawing.Size(24, 24)
        Me.CommandButton2.TabIndex = 6
        Me.CommandButton2.TabStop = False
        Me.CommandButton2.Text = "P"
        Me.CommandButton2.UseVisualStyleBackColor = False
        '
        'tb_bearing
        '
        Me.tb_bearing.AcceptsReturn = True
        Me.tb_bearing.BackColor = System.Drawing.SystemColors.Window
        Me.tb_bearing.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_bearing.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_bearing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_bearing.Location = New System.Drawing.Point(370, 46)
        Me.tb_bearing.MaxLength = 0
        Me.tb_bearing.Name = "tb_bearing"
        Me.tb_bearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_bearing.Size = New System.Drawing.Size(95, 20)
        Me.tb_bearing.TabIndex = 107
        Me.tb_bearing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tb_distance
        '
        Me.tb_distance.AcceptsReturn = True
        Me.tb_distance.BackColor = System.Drawing.SystemColors.Window
        Me.tb_distance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_distance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_distance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_distance.Location = New System.Drawing.Point(370, 78)
        Me.tb_distance.MaxLength = 0
        Me.tb_distance.Name = "tb_distance"
        Me.tb_distance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_distance.Size = New System.Drawing.Size(95, 20)
        Me.tb_distance.TabIndex = 108
        Me.tb_distance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_vert
        '
        Me.TextBox_vert.AcceptsReturn = True
        Me.TextBox_vert.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_vert.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox_vert.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_vert.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_vert.Location = New System.Drawing.Point(789, 16)
        Me.TextBox_vert.MaxLength = 0
        Me.TextBox_vert.Name = "TextBox_vert"
        Me.TextBox_vert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox_vert.Size = New System.Drawing.Size(87, 20)
        Me.TextBox_vert.TabIndex = 9
        Me.TextBox_vert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox_vert.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(279, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(82, 24)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Bearing"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(280, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(82, 24)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Distance"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(280, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(82, 24)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Description"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboBox_descrip
        '
        Me.ComboBox_descrip.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_descrip.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox_descrip.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_descrip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox_descrip.Location = New System.Drawing.Point(370, 112)
        Me.ComboBox_descrip.Name = "ComboBox_descrip"
        Me.ComboBox_descrip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox_descrip.Size = New System.Drawing.Size(95, 22)
        Me.ComboBox_descrip.Sorted = True
        Me.ComboBox_descrip.TabIndex = 109
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(795, 175)
        Me.TextBox1.MaxLength = 0
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(87, 20)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox1.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(693, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "New Pt Number"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label5.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(470, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "M"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 207)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(242, 19)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Current : "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox1.Location = New System.Drawing.Point(13, 234)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox1.Size = New System.Drawing.Size(235, 24)
        Me.CheckBox1.TabIndex = 19
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.Text = "Just Draw on the Current Layer"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(9, 8)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(251, 174)
        Me.TreeView1.TabIndex = 20
        '
        'text_elevation
        '
        Me.text_elevation.AcceptsReturn = True
        Me.text_elevation.BackColor = System.Drawing.SystemColors.Window
        Me.text_elevation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.text_elevation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.text_elevation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.text_elevation.Location = New System.Drawing.Point(369, 142)
        Me.text_elevation.MaxLength = 0
        Me.text_elevation.Name = "text_elevation"
        Me.text_elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.text_elevation.Size = New System.Drawing.Size(95, 20)
        Me.text_elevation.TabIndex = 110
        Me.text_elevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(279, 142)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(82, 24)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Elevation"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FORM_LINESET
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(516, 263)
        Me.Controls.Add(Me.text_elevation)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.CB_ACCEPT_trav)
        Me.Controls.Add(Me.CB_CANCEL)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.ComboBox_frompt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CommandButton2)
        Me.Controls.Add(Me.tb_bearing)
        Me.Controls.Add(Me.tb_distance)
        Me.Controls.Add(Me.TextBox_vert)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox_descrip)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cb_accept_side)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FORM_LINESET"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Public WithEvents text_elevation As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class form_bowditch
	Inherits System.Windows.Forms.Form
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
	Public WithEvents LB_bowditch As System.Windows.Forms.ListBox
	Public WithEvents CommandButton1 As System.Windows.Forms.Button
	Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Public WithEvents CheckBox2 As System.Windows.Forms.CheckBox
	Public WithEvents Ckb_move As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_bowditch))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.LB_bowditch = New System.Windows.Forms.ListBox()
		Me.CommandButton1 = New System.Windows.Forms.Button()
		Me.CheckBox1 = New System.Windows.Forms.CheckBox()
		Me.CheckBox2 = New System.Windows.Forms.CheckBox()
		Me.Ckb_move = New System.Windows.Forms.CheckBox()
		Me.SuspendLayout()
		Me.LB_bowditch.BackColor = System.Drawing.SystemColors.Window
		Me.LB_bowditch.ColumnWidth = 138
		Me.LB_bowditch.Cursor = System.Windows.Forms.Cursors.Default
		Me.LB_bowditch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LB_bowditch.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LB_bowditch.ItemHeight = 16
		Me.LB_bowditch.Location = New System.Drawing.Point(8, 10)
		Me.LB_bowditch.MultiColumn = True
		Me.LB_bowditch.Name = "LB_bowditch"
		Me.LB_bowditch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LB_bowditch.Size = New System.Drawing.Size(690, 308)
		Me.LB_bowditch.TabIndex = 0
		Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton1.Location = New System.Drawing.Point(592, 336)
		Me.CommandButton1.Name = "CommandButton1"
		Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton1.Size = New System.Drawing.Size(104, 24)
		Me.CommandButton1.TabIndex = 1
		Me.CommandButton1.Text = "CLOSE"
		Me.CommandButton1.UseVisualStyleBackColor = False
		Me.CheckBox1.BackColor = System.Drawing.SystemColors.Control
		Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBox1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckBox1.Location = New System.Drawing.Point(400, 336)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckBox1.Size = New System.Drawing.Size(175, 24)
		Me.CheckBox1.TabIndex = 2
		Me.CheckBox1.Text = "Accept Adjustment"
		Me.CheckBox1.UseVisualStyleBackColor = False
		Me.CheckBox2.BackColor = System.Drawing.SystemColors.Control
		Me.CheckBox2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckBox2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBox2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckBox2.Location = New System.Drawing.Point(173, 336)
		Me.CheckBox2.Name = "CheckBox2"
		Me.CheckBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckBox2.Size = New System.Drawing.Size(210, 24)
		Me.CheckBox2.TabIndex = 3
		Me.CheckBox2.Text = "Retain Original Traverse Polyline"
		Me.CheckBox2.UseVisualStyleBackColor = False
		Me.Ckb_move.BackColor = System.Drawing.SystemColors.Control
		Me.Ckb_move.Cursor = System.Windows.Forms.Cursors.Default
		Me.Ckb_move.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Ckb_move.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Ckb_move.Location = New System.Drawing.Point(8, 336)
		Me.Ckb_move.Name = "Ckb_move"
		Me.Ckb_move.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Ckb_move.Size = New System.Drawing.Size(131, 24)
		Me.Ckb_move.TabIndex = 4
		Me.Ckb_move.Text = "Move Points at Verices"
		Me.Ckb_move.UseVisualStyleBackColor = False
		Me.Ckb_move.Visible = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(708, 368)
		Me.Controls.Add(LB_bowditch)
		Me.Controls.Add(CommandButton1)
		Me.Controls.Add(CheckBox1)
		Me.Controls.Add(CheckBox2)
		Me.Controls.Add(Ckb_move)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "form_bowditch"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_radiations
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cb_basepoint As System.Windows.Forms.Button
	Public WithEvents Tb_header As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label_east As System.Windows.Forms.Label
	Public WithEvents Label_north As System.Windows.Forms.Label
	Public WithEvents cb_radiationpt As System.Windows.Forms.Button
	Public WithEvents tb_distance As System.Windows.Forms.TextBox
	Public WithEvents tb_code As System.Windows.Forms.TextBox
	Public WithEvents tb_bearing As System.Windows.Forms.TextBox
	Public WithEvents cb_delete As System.Windows.Forms.Button
	Public WithEvents cb_writetable As System.Windows.Forms.Button
	Public WithEvents cb_cancel As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_radiations))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cb_basepoint = New System.Windows.Forms.Button()
        Me.Tb_header = New System.Windows.Forms.TextBox()
        Me.tb_code = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label_east = New System.Windows.Forms.Label()
        Me.Label_north = New System.Windows.Forms.Label()
        Me.cb_radiationpt = New System.Windows.Forms.Button()
        Me.tb_distance = New System.Windows.Forms.TextBox()
        Me.tb_bearing = New System.Windows.Forms.TextBox()
        Me.cb_delete = New System.Windows.Forms.Button()
        Me.cb_writetable = New System.Windows.Forms.Button()
        Me.cb_cancel = New System.Windows.Forms.Button()
        Me.Listbox1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'cb_basepoint
        '
        Me.cb_basepoint.BackColor = System.Drawing.SystemColors.Control
        Me.cb_basepoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_basepoint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_basepoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_basepoint.Location = New System.Drawing.Point(8, 90)
        Me.cb_basepoint.Name = "cb_basepoint"
        Me.cb_basepoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_basepoint.Size = New System.Drawing.Size(213, 24)
        Me.cb_basepoint.TabIndex = 0
        Me.cb_basepoint.Text = "Pick Base Point"
        Me.ToolTip1.SetToolTip(Me.cb_basepoint, "Select Base Point for Radiations")
        Me.cb_basepoint.UseVisualStyleBackColor = False
        '
        'Tb_header
        '
        Me.Tb_header.AcceptsReturn = True
        Me.Tb_header.BackColor = System.Drawing.SystemColors.Window
        Me.Tb_header.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tb_header.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_header.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tb_header.Location = New System.Drawing.Point(239, 18)
        Me.Tb_header.MaxLength = 0
        Me.Tb_header.Name = "Tb_header"
        Me.Tb_header.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tb_header.Size = New System.Drawing.Size(304, 27)
        Me.Tb_header.TabIndex = 1
        Me.Tb_header.Text = "Radiations from "
        Me.ToolTip1.SetToolTip(Me.Tb_header, "Amend Table Heading with base point description")
        '
        'tb_code
        '
        Me.tb_code.AcceptsReturn = True
        Me.tb_code.BackColor = System.Drawing.SystemColors.Window
        Me.tb_code.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_code.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_code.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_code.Location = New System.Drawing.Point(239, 232)
        Me.tb_code.MaxLength = 0
        Me.tb_code.Name = "tb_code"
        Me.tb_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_code.Size = New System.Drawing.Size(87, 27)
        Me.tb_code.TabIndex = 8
        Me.tb_code.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.tb_code, "Enter Point Code")
        Me.tb_code.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(225, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Table Heading"
        '
        'Label_east
        '
        Me.Label_east.BackColor = System.Drawing.SystemColors.Control
        Me.Label_east.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_east.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_east.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_east.Location = New System.Drawing.Point(128, 48)
        Me.Label_east.Name = "Label_east"
        Me.Label_east.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_east.Size = New System.Drawing.Size(152, 20)
        Me.Label_east.TabIndex = 3
        Me.Label_east.Text = "East"
        Me.Label_east.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label_east.Visible = False
        '
        'Label_north
        '
        Me.Label_north.BackColor = System.Drawing.SystemColors.Control
        Me.Label_north.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_north.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_north.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_north.Location = New System.Drawing.Point(296, 48)
        Me.Label_north.Name = "Label_north"
        Me.Label_north.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_north.Size = New System.Drawing.Size(152, 20)
        Me.Label_north.TabIndex = 4
        Me.Label_north.Text = "North"
        Me.Label_north.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label_north.Visible = False
        '
        'cb_radiationpt
        '
        Me.cb_radiationpt.BackColor = System.Drawing.SystemColors.Control
        Me.cb_radiationpt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_radiationpt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_radiationpt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_radiationpt.Location = New System.Drawing.Point(8, 120)
        Me.cb_radiationpt.Name = "cb_radiationpt"
        Me.cb_radiationpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_radiationpt.Size = New System.Drawing.Size(213, 24)
        Me.cb_radiationpt.TabIndex = 6
        Me.cb_radiationpt.Text = "Pick New Radiation"
        Me.cb_radiationpt.UseVisualStyleBackColor = False
        Me.cb_radiationpt.Visible = False
        '
        'tb_distance
        '
        Me.tb_distance.AcceptsReturn = True
        Me.tb_distance.BackColor = System.Drawing.SystemColors.Window
        Me.tb_distance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_distance.Enabled = False
        Me.tb_distance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_distance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_distance.Location = New System.Drawing.Point(492, 232)
        Me.tb_distance.MaxLength = 0
        Me.tb_distance.Name = "tb_distance"
        Me.tb_distance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_distance.Size = New System.Drawing.Size(132, 27)
        Me.tb_distance.TabIndex = 7
        Me.tb_distance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tb_distance.Visible = False
        '
        'tb_bearing
        '
        Me.tb_bearing.AcceptsReturn = True
        Me.tb_bearing.BackColor = System.Drawing.SystemColors.Window
        Me.tb_bearing.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_bearing.Enabled = False
        Me.tb_bearing.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_bearing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_bearing.Location = New System.Drawing.Point(332, 232)
        Me.tb_bearing.MaxLength = 0
        Me.tb_bearing.Name = "tb_bearing"
        Me.tb_bearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_bearing.Size = New System.Drawing.Size(154, 27)
        Me.tb_bearing.TabIndex = 9
        Me.tb_bearing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tb_bearing.Visible = False
        '
        'cb_delete
        '
        Me.cb_delete.BackColor = System.Drawing.SystemColors.Control
        Me.cb_delete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_delete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_delete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_delete.Location = New System.Drawing.Point(8, 152)
        Me.cb_delete.Name = "cb_delete"
        Me.cb_delete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_delete.Size = New System.Drawing.Size(213, 24)
        Me.cb_delete.TabIndex = 10
        Me.cb_delete.Text = "Delete Entry"
        Me.cb_delete.UseVisualStyleBackColor = False
        Me.cb_delete.Visible = False
        '
        'cb_writetable
        '
        Me.cb_writetable.BackColor = System.Drawing.SystemColors.Control
        Me.cb_writetable.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_writetable.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_writetable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_writetable.Location = New System.Drawing.Point(8, 184)
        Me.cb_writetable.Name = "cb_writetable"
        Me.cb_writetable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_writetable.Size = New System.Drawing.Size(213, 24)
        Me.cb_writetable.TabIndex = 12
        Me.cb_writetable.Text = "Write Table"
        Me.cb_writetable.UseVisualStyleBackColor = False
        Me.cb_writetable.Visible = False
        '
        'cb_cancel
        '
        Me.cb_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.cb_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_cancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_cancel.Location = New System.Drawing.Point(8, 232)
        Me.cb_cancel.Name = "cb_cancel"
        Me.cb_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_cancel.Size = New System.Drawing.Size(213, 24)
        Me.cb_cancel.TabIndex = 13
        Me.cb_cancel.Text = "Cancel"
        Me.cb_cancel.UseVisualStyleBackColor = False
        '
        'Listbox1
        '
        Me.Listbox1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.Listbox1.Location = New System.Drawing.Point(239, 90)
        Me.Listbox1.Name = "Listbox1"
        Me.Listbox1.Size = New System.Drawing.Size(588, 133)
        Me.Listbox1.TabIndex = 18
        Me.Listbox1.UseCompatibleStateImageBehavior = False
        Me.Listbox1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Num"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Bearing"
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Distance"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Easting"
        Me.ColumnHeader4.Width = 120
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Northing"
        Me.ColumnHeader5.Width = 120
        '
        'form_radiations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(844, 270)
        Me.Controls.Add(Me.Listbox1)
        Me.Controls.Add(Me.cb_basepoint)
        Me.Controls.Add(Me.Tb_header)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label_east)
        Me.Controls.Add(Me.Label_north)
        Me.Controls.Add(Me.cb_radiationpt)
        Me.Controls.Add(Me.tb_distance)
        Me.Controls.Add(Me.tb_code)
        Me.Controls.Add(Me.tb_bearing)
        Me.Controls.Add(Me.cb_delete)
        Me.Controls.Add(Me.cb_writetable)
        Me.Controls.Add(Me.cb_cancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_radiations"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Listbox1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
#End Region
End Class

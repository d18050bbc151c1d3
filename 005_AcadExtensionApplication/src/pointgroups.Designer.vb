<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pointgroups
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pointgroups))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBox_exportgroup = New System.Windows.Forms.ComboBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.ListBoxofgroups = New System.Windows.Forms.ListBox()
        Me.point_styles = New System.Windows.Forms.ComboBox()
        Me.group_name = New System.Windows.Forms.TextBox()
        Me.CheckBox_override = New System.Windows.Forms.CheckBox()
        Me.Include_raw = New System.Windows.Forms.TextBox()
        Me.exclude_raw = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button_addnew = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_transform = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button_create_table = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button_ZOOMOUT = New System.Windows.Forms.Button()
        Me.Button_ZOOMIN = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Include_elev = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Exclude_Elev = New System.Windows.Forms.TextBox()
        Me.Label_numberofpoints = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.exclude_ptnums = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.include_ptnums = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox_exportgroup
        '
        Me.ComboBox_exportgroup.DropDownWidth = 150
        Me.ComboBox_exportgroup.FormattingEnabled = True
        Me.ComboBox_exportgroup.Location = New System.Drawing.Point(18, 250)
        Me.ComboBox_exportgroup.Name = "ComboBox_exportgroup"
        Me.ComboBox_exportgroup.Size = New System.Drawing.Size(117, 21)
        Me.ComboBox_exportgroup.TabIndex = 17
        Me.ComboBox_exportgroup.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ComboBox_exportgroup, "Select Format for Export of Point Group")
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(17, 225)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(116, 22)
        Me.Button13.TabIndex = 34
        Me.Button13.TabStop = False
        Me.Button13.Text = "Delete Points"
        Me.ToolTip1.SetToolTip(Me.Button13, "Delete All Points in This Group")
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(16, 150)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(116, 22)
        Me.Button9.TabIndex = 30
        Me.Button9.TabStop = False
        Me.Button9.Text = "Compare Points"
        Me.ToolTip1.SetToolTip(Me.Button9, "Compare Points to other Points")
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(16, 175)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(116, 22)
        Me.Button14.TabIndex = 35
        Me.Button14.TabStop = False
        Me.Button14.Text = "Comp to Surface"
        Me.ToolTip1.SetToolTip(Me.Button14, "Compare Points To a Surface")
        Me.Button14.UseVisualStyleBackColor = True
        '
        'ListBoxofgroups
        '
        Me.ListBoxofgroups.FormattingEnabled = True
        Me.ListBoxofgroups.Location = New System.Drawing.Point(13, 12)
        Me.ListBoxofgroups.Name = "ListBoxofgroups"
        Me.ListBoxofgroups.Size = New System.Drawing.Size(106, 212)
        Me.ListBoxofgroups.TabIndex = 0
        Me.ListBoxofgroups.TabStop = False
        '
        'point_styles
        '
        Me.point_styles.FormattingEnabled = True
        Me.point_styles.Location = New System.Drawing.Point(3, 29)
        Me.point_styles.Name = "point_styles"
        Me.point_styles.Size = New System.Drawing.Size(184, 21)
        Me.point_styles.TabIndex = 1
        Me.point_styles.TabStop = False
        Me.point_styles.Visible = False
        '
        'group_name
        '
        Me.group_name.Location = New System.Drawing.Point(3, 5)
        Me.group_name.Name = "group_name"
        Me.group_name.Size = New System.Drawing.Size(129, 20)
        Me.group_name.TabIndex = 2
        Me.group_name.TabStop = False
        '
        'CheckBox_override
        '
        Me.CheckBox_override.AutoSize = True
        Me.CheckBox_override.Location = New System.Drawing.Point(194, 29)
        Me.CheckBox_override.Name = "CheckBox_override"
        Me.CheckBox_override.Size = New System.Drawing.Size(119, 17)
        Me.CheckBox_override.TabIndex = 3
        Me.CheckBox_override.TabStop = False
        Me.CheckBox_override.Text = "Override Point Style"
        Me.CheckBox_override.UseVisualStyleBackColor = True
        Me.CheckBox_override.Visible = False
        '
        'Include_raw
        '
        Me.Include_raw.Location = New System.Drawing.Point(273, 52)
        Me.Include_raw.Name = "Include_raw"
        Me.Include_raw.Size = New System.Drawing.Size(443, 20)
        Me.Include_raw.TabIndex = 4
        '
        'exclude_raw
        '
        Me.exclude_raw.Location = New System.Drawing.Point(273, 77)
        Me.exclude_raw.Name = "exclude_raw"
        Me.exclude_raw.Size = New System.Drawing.Size(443, 20)
        Me.exclude_raw.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Raw Codes to Include"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Raw Codes to Exclude"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(14, 243)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(675, 399)
        Me.DataGridView1.TabIndex = 8
        Me.DataGridView1.TabStop = False
        '
        'Button_addnew
        '
        Me.Button_addnew.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_addnew.Location = New System.Drawing.Point(610, 5)
        Me.Button_addnew.Name = "Button_addnew"
        Me.Button_addnew.Size = New System.Drawing.Size(106, 22)
        Me.Button_addnew.TabIndex = 9
        Me.Button_addnew.TabStop = False
        Me.Button_addnew.Text = "Add New Group"
        Me.Button_addnew.UseVisualStyleBackColor = True
        Me.Button_addnew.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(262, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(106, 22)
        Me.Button1.TabIndex = 10
        Me.Button1.TabStop = False
        Me.Button1.Text = "Delete Group"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(375, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(106, 22)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Apply Changes"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(725, 620)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(106, 22)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "Exit"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(18, 275)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(116, 22)
        Me.Button4.TabIndex = 19
        Me.Button4.TabStop = False
        Me.Button4.Text = "Export Group"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(17, 25)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(116, 22)
        Me.Button5.TabIndex = 26
        Me.Button5.TabStop = False
        Me.Button5.Text = "Move"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(17, 75)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(116, 22)
        Me.Button6.TabIndex = 28
        Me.Button6.TabStop = False
        Me.Button6.Text = "Scale"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(16, 125)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(116, 22)
        Me.Button7.TabIndex = 29
        Me.Button7.TabStop = False
        Me.Button7.Text = "Add to Elev."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(17, 50)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(116, 22)
        Me.Button8.TabIndex = 27
        Me.Button8.TabStop = False
        Me.Button8.Text = "Rotate"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Button14)
        Me.GroupBox1.Controls.Add(Me.Button13)
        Me.GroupBox1.Controls.Add(Me.Button_transform)
        Me.GroupBox1.Controls.Add(Me.Button11)
        Me.GroupBox1.Controls.Add(Me.Button_create_table)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Controls.Add(Me.ComboBox_exportgroup)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Location = New System.Drawing.Point(707, 243)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 341)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "  Group Commands"
        '
        'Button_transform
        '
        Me.Button_transform.Location = New System.Drawing.Point(18, 100)
        Me.Button_transform.Name = "Button_transform"
        Me.Button_transform.Size = New System.Drawing.Size(116, 22)
        Me.Button_transform.TabIndex = 33
        Me.Button_transform.TabStop = False
        Me.Button_transform.Text = "Transform"
        Me.Button_transform.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(19, 300)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(116, 22)
        Me.Button11.TabIndex = 32
        Me.Button11.TabStop = False
        Me.Button11.Text = "Create Selection"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'Button_create_table
        '
        Me.Button_create_table.Location = New System.Drawing.Point(17, 200)
        Me.Button_create_table.Name = "Button_create_table"
        Me.Button_create_table.Size = New System.Drawing.Size(116, 22)
        Me.Button_create_table.TabIndex = 31
        Me.Button_create_table.TabStop = False
        Me.Button_create_table.Text = "Create Table"
        Me.Button_create_table.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(734, 595)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "ZOOM"
        '
        'Button_ZOOMOUT
        '
        Me.Button_ZOOMOUT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ZOOMOUT.Location = New System.Drawing.Point(782, 590)
        Me.Button_ZOOMOUT.Name = "Button_ZOOMOUT"
        Me.Button_ZOOMOUT.Size = New System.Drawing.Size(20, 22)
        Me.Button_ZOOMOUT.TabIndex = 33
        Me.Button_ZOOMOUT.TabStop = False
        Me.Button_ZOOMOUT.Text = "-"
        Me.Button_ZOOMOUT.UseVisualStyleBackColor = True
        '
        'Button_ZOOMIN
        '
        Me.Button_ZOOMIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ZOOMIN.Location = New System.Drawing.Point(807, 590)
        Me.Button_ZOOMIN.Name = "Button_ZOOMIN"
        Me.Button_ZOOMIN.Size = New System.Drawing.Size(20, 22)
        Me.Button_ZOOMIN.TabIndex = 32
        Me.Button_ZOOMIN.TabStop = False
        Me.Button_ZOOMIN.Text = "+"
        Me.Button_ZOOMIN.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Elevation to Include"
        '
        'Include_elev
        '
        Me.Include_elev.Location = New System.Drawing.Point(273, 103)
        Me.Include_elev.Name = "Include_elev"
        Me.Include_elev.Size = New System.Drawing.Size(443, 20)
        Me.Include_elev.TabIndex = 35
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Elevation to Exclude"
        '
        'Exclude_Elev
        '
        Me.Exclude_Elev.Location = New System.Drawing.Point(273, 129)
        Me.Exclude_Elev.Name = "Exclude_Elev"
        Me.Exclude_Elev.Size = New System.Drawing.Size(443, 20)
        Me.Exclude_Elev.TabIndex = 37
        '
        'Label_numberofpoints
        '
        Me.Label_numberofpoints.AutoSize = True
        Me.Label_numberofpoints.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label_numberofpoints.Location = New System.Drawing.Point(488, 9)
        Me.Label_numberofpoints.Name = "Label_numberofpoints"
        Me.Label_numberofpoints.Size = New System.Drawing.Size(88, 13)
        Me.Label_numberofpoints.TabIndex = 39
        Me.Label_numberofpoints.Text = "Number of Points"
        Me.Label_numberofpoints.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(137, 5)
        Me.Button10.Margin = New System.Windows.Forms.Padding(2)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(118, 21)
        Me.Button10.TabIndex = 40
        Me.Button10.Text = "Add New Group"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Button12)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.exclude_ptnums)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.include_ptnums)
        Me.Panel1.Controls.Add(Me.group_name)
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.point_styles)
        Me.Panel1.Controls.Add(Me.Label_numberofpoints)
        Me.Panel1.Controls.Add(Me.CheckBox_override)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Include_raw)
        Me.Panel1.Controls.Add(Me.Exclude_Elev)
        Me.Panel1.Controls.Add(Me.exclude_raw)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Include_elev)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Button_addnew)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(125, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(732, 210)
        Me.Panel1.TabIndex = 41
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(207, 153)
        Me.Button12.Margin = New System.Windows.Forms.Padding(2)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(60, 22)
        Me.Button12.TabIndex = 45
        Me.Button12.Text = "Pick"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 183)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 13)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Point Numbers to Exclude"
        '
        'exclude_ptnums
        '
        Me.exclude_ptnums.Location = New System.Drawing.Point(273, 179)
        Me.exclude_ptnums.Name = "exclude_ptnums"
        Me.exclude_ptnums.Size = New System.Drawing.Size(443, 20)
        Me.exclude_ptnums.TabIndex = 43
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 158)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Point Numbers to Include"
        '
        'include_ptnums
        '
        Me.include_ptnums.Location = New System.Drawing.Point(273, 154)
        Me.include_ptnums.Name = "include_ptnums"
        Me.include_ptnums.Size = New System.Drawing.Size(443, 20)
        Me.include_ptnums.TabIndex = 41
        '
        'pointgroups
        '
        Me.AcceptButton = Me.Button2
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(869, 654)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button_ZOOMOUT)
        Me.Controls.Add(Me.Button_ZOOMIN)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ListBoxofgroups)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(885, 702)
        Me.MinimizeBox = False
        Me.Name = "pointgroups"
        Me.Text = "Point Groups"
        Me.TopMost = True
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ListBoxofgroups As System.Windows.Forms.ListBox
    Friend WithEvents point_styles As System.Windows.Forms.ComboBox
    Friend WithEvents group_name As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_override As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button_addnew As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox_exportgroup As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button_ZOOMOUT As System.Windows.Forms.Button
    Friend WithEvents Button_ZOOMIN As System.Windows.Forms.Button
    Friend WithEvents Button_create_table As System.Windows.Forms.Button
    Public WithEvents Include_raw As System.Windows.Forms.TextBox
    Public WithEvents exclude_raw As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Include_elev As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Exclude_Elev As System.Windows.Forms.TextBox
    Friend WithEvents Label_numberofpoints As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button11 As Button
    Friend WithEvents Label3 As Label
    Public WithEvents exclude_ptnums As TextBox
    Friend WithEvents Label4 As Label
    Public WithEvents include_ptnums As TextBox
    Friend WithEvents Button12 As Button
    Friend WithEvents Button_transform As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Button14 As Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_import_as_text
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_import_as_text))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.elev_just = New System.Windows.Forms.Button
        Me.CODE_JUST = New System.Windows.Forms.Button
        Me.ComboBox_layernames = New System.Windows.Forms.ComboBox
        Me.elevation_angle = New System.Windows.Forms.NumericUpDown
        Me.code_angle = New System.Windows.Forms.NumericUpDown
        Me.ComboBox_TYPE = New System.Windows.Forms.ComboBox
        Me.ptnum_angle = New System.Windows.Forms.NumericUpDown
        Me.ptnum_just = New System.Windows.Forms.Button
        Me.CheckBox_flatten = New System.Windows.Forms.CheckBox
        Me.CheckBox_separate_layers = New System.Windows.Forms.CheckBox
        Me.Button_correlationFile = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Button1 = New System.Windows.Forms.Button
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.CheckBox_code = New System.Windows.Forms.CheckBox
        Me.CheckBox_elevation = New System.Windows.Forms.CheckBox
        Me.CheckBox_point_number = New System.Windows.Forms.CheckBox
        Me.GroupBox_MasterControls = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.elevation_angle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.code_angle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ptnum_angle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_MasterControls.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'elev_just
        '
        Me.elev_just.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.elev_just.Location = New System.Drawing.Point(133, 42)
        Me.elev_just.Name = "elev_just"
        Me.elev_just.Size = New System.Drawing.Size(25, 20)
        Me.elev_just.TabIndex = 12
        Me.elev_just.Text = "L"
        Me.ToolTip1.SetToolTip(Me.elev_just, "Elevation  Justification")
        Me.elev_just.UseVisualStyleBackColor = True
        '
        'CODE_JUST
        '
        Me.CODE_JUST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CODE_JUST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CODE_JUST.Location = New System.Drawing.Point(133, 19)
        Me.CODE_JUST.Name = "CODE_JUST"
        Me.CODE_JUST.Size = New System.Drawing.Size(25, 20)
        Me.CODE_JUST.TabIndex = 13
        Me.CODE_JUST.Text = "L"
        Me.ToolTip1.SetToolTip(Me.CODE_JUST, "Code Justification")
        Me.CODE_JUST.UseVisualStyleBackColor = True
        '
        'ComboBox_layernames
        '
        Me.ComboBox_layernames.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_layernames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_layernames.FormattingEnabled = True
        Me.ComboBox_layernames.Location = New System.Drawing.Point(6, 90)
        Me.ComboBox_layernames.Name = "ComboBox_layernames"
        Me.ComboBox_layernames.Size = New System.Drawing.Size(229, 21)
        Me.ComboBox_layernames.Sorted = True
        Me.ComboBox_layernames.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.ComboBox_layernames, "Layer to Use for Unallocated Values")
        '
        'elevation_angle
        '
        Me.elevation_angle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.elevation_angle.Location = New System.Drawing.Point(172, 42)
        Me.elevation_angle.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.elevation_angle.Name = "elevation_angle"
        Me.elevation_angle.Size = New System.Drawing.Size(63, 20)
        Me.elevation_angle.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.elevation_angle, "Angle For Elevation")
        Me.elevation_angle.Value = New Decimal(New Integer() {45, 0, 0, 0})
        '
        'code_angle
        '
        Me.code_angle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.code_angle.Location = New System.Drawing.Point(172, 19)
        Me.code_angle.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.code_angle.Name = "code_angle"
        Me.code_angle.Size = New System.Drawing.Size(63, 20)
        Me.code_angle.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.code_angle, "Angle For Code")
        Me.code_angle.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'ComboBox_TYPE
        '
        Me.ComboBox_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_TYPE.FormattingEnabled = True
        Me.ComboBox_TYPE.Items.AddRange(New Object() {"PENZD", "PNEZD", "ENZD", "NEZD", "DENZ"})
        Me.ComboBox_TYPE.Location = New System.Drawing.Point(3, 110)
        Me.ComboBox_TYPE.Name = "ComboBox_TYPE"
        Me.ComboBox_TYPE.Size = New System.Drawing.Size(131, 21)
        Me.ComboBox_TYPE.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.ComboBox_TYPE, "Format Style")
        Me.ComboBox_TYPE.Visible = False
        '
        'ptnum_angle
        '
        Me.ptnum_angle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ptnum_angle.Location = New System.Drawing.Point(172, 65)
        Me.ptnum_angle.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.ptnum_angle.Name = "ptnum_angle"
        Me.ptnum_angle.Size = New System.Drawing.Size(63, 20)
        Me.ptnum_angle.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.ptnum_angle, "Angle For Elevation")
        Me.ptnum_angle.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'ptnum_just
        '
        Me.ptnum_just.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ptnum_just.Location = New System.Drawing.Point(133, 65)
        Me.ptnum_just.Name = "ptnum_just"
        Me.ptnum_just.Size = New System.Drawing.Size(25, 20)
        Me.ptnum_just.TabIndex = 18
        Me.ptnum_just.Text = "R"
        Me.ToolTip1.SetToolTip(Me.ptnum_just, "Point Number Justification")
        Me.ptnum_just.UseVisualStyleBackColor = True
        '
        'CheckBox_flatten
        '
        Me.CheckBox_flatten.AutoSize = True
        Me.CheckBox_flatten.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox_flatten.Checked = True
        Me.CheckBox_flatten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_flatten.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_flatten.Location = New System.Drawing.Point(215, 42)
        Me.CheckBox_flatten.Name = "CheckBox_flatten"
        Me.CheckBox_flatten.Size = New System.Drawing.Size(67, 20)
        Me.CheckBox_flatten.TabIndex = 20
        Me.CheckBox_flatten.Text = "Flatten"
        Me.CheckBox_flatten.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.CheckBox_flatten, "Place everything at elevation 0")
        Me.CheckBox_flatten.UseVisualStyleBackColor = True
        '
        'CheckBox_separate_layers
        '
        Me.CheckBox_separate_layers.AutoSize = True
        Me.CheckBox_separate_layers.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox_separate_layers.Checked = True
        Me.CheckBox_separate_layers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_separate_layers.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_separate_layers.Location = New System.Drawing.Point(166, 110)
        Me.CheckBox_separate_layers.Name = "CheckBox_separate_layers"
        Me.CheckBox_separate_layers.Size = New System.Drawing.Size(127, 20)
        Me.CheckBox_separate_layers.TabIndex = 23
        Me.CheckBox_separate_layers.Text = "Seperate Layers"
        Me.CheckBox_separate_layers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.CheckBox_separate_layers, "Append Identifiers to Layers for each object. _Sym, _PtNo, _Elev")
        Me.CheckBox_separate_layers.UseVisualStyleBackColor = True
        Me.CheckBox_separate_layers.Visible = False
        '
        'Button_correlationFile
        '
        Me.Button_correlationFile.Location = New System.Drawing.Point(9, 17)
        Me.Button_correlationFile.Name = "Button_correlationFile"
        Me.Button_correlationFile.Size = New System.Drawing.Size(273, 23)
        Me.Button_correlationFile.TabIndex = 24
        Me.Button_correlationFile.Text = "Correlation File"
        Me.Button_correlationFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button_correlationFile, "Correlation File")
        Me.Button_correlationFile.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader8})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(3, 137)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(293, 303)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Code"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Description"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Colour"
        '
        'ListView2
        '
        Me.ListView2.AllowDrop = True
        Me.ListView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.Location = New System.Drawing.Point(302, 137)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(448, 303)
        Me.ListView2.TabIndex = 3
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        Me.ListView2.Visible = False
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Pt Num"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Easting"
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Northing"
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Elevation"
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Description"
        Me.ColumnHeader7.Width = 120
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(9, 62)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(131, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Pick Coordinate File"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(154, 43)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown1.TabIndex = 6
        Me.NumericUpDown1.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Decimals for Elevation"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(194, 62)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 23)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Place Text"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CheckBox_code
        '
        Me.CheckBox_code.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_code.AutoSize = True
        Me.CheckBox_code.Checked = True
        Me.CheckBox_code.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_code.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_code.Location = New System.Drawing.Point(6, 19)
        Me.CheckBox_code.Name = "CheckBox_code"
        Me.CheckBox_code.Size = New System.Drawing.Size(98, 20)
        Me.CheckBox_code.TabIndex = 9
        Me.CheckBox_code.Text = "Place Code"
        Me.CheckBox_code.UseVisualStyleBackColor = True
        '
        'CheckBox_elevation
        '
        Me.CheckBox_elevation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_elevation.AutoSize = True
        Me.CheckBox_elevation.Checked = True
        Me.CheckBox_elevation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_elevation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_elevation.Location = New System.Drawing.Point(6, 42)
        Me.CheckBox_elevation.Name = "CheckBox_elevation"
        Me.CheckBox_elevation.Size = New System.Drawing.Size(121, 20)
        Me.CheckBox_elevation.TabIndex = 10
        Me.CheckBox_elevation.Text = "Place Elevation"
        Me.CheckBox_elevation.UseVisualStyleBackColor = True
        '
        'CheckBox_point_number
        '
        Me.CheckBox_point_number.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_point_number.AutoSize = True
        Me.CheckBox_point_number.Checked = True
        Me.CheckBox_point_number.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_point_number.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_point_number.Location = New System.Drawing.Point(6, 65)
        Me.CheckBox_point_number.Name = "CheckBox_point_number"
        Me.CheckBox_point_number.Size = New System.Drawing.Size(98, 20)
        Me.CheckBox_point_number.TabIndex = 17
        Me.CheckBox_point_number.Text = "Place Pt No"
        Me.CheckBox_point_number.UseVisualStyleBackColor = True
        '
        'GroupBox_MasterControls
        '
        Me.GroupBox_MasterControls.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_MasterControls.Controls.Add(Me.CheckBox_code)
        Me.GroupBox_MasterControls.Controls.Add(Me.CheckBox_elevation)
        Me.GroupBox_MasterControls.Controls.Add(Me.ptnum_angle)
        Me.GroupBox_MasterControls.Controls.Add(Me.ComboBox_layernames)
        Me.GroupBox_MasterControls.Controls.Add(Me.elev_just)
        Me.GroupBox_MasterControls.Controls.Add(Me.ptnum_just)
        Me.GroupBox_MasterControls.Controls.Add(Me.CODE_JUST)
        Me.GroupBox_MasterControls.Controls.Add(Me.CheckBox_point_number)
        Me.GroupBox_MasterControls.Controls.Add(Me.elevation_angle)
        Me.GroupBox_MasterControls.Controls.Add(Me.code_angle)
        Me.GroupBox_MasterControls.Location = New System.Drawing.Point(503, 10)
        Me.GroupBox_MasterControls.Name = "GroupBox_MasterControls"
        Me.GroupBox_MasterControls.Size = New System.Drawing.Size(247, 117)
        Me.GroupBox_MasterControls.TabIndex = 21
        Me.GroupBox_MasterControls.TabStop = False
        Me.GroupBox_MasterControls.Text = "Master Controls"
        Me.GroupBox_MasterControls.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button_correlationFile)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.CheckBox_flatten)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(3, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 94)
        Me.Panel1.TabIndex = 25
        '
        'Form_import_as_text
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(762, 452)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CheckBox_separate_layers)
        Me.Controls.Add(Me.GroupBox_MasterControls)
        Me.Controls.Add(Me.ComboBox_TYPE)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.ListView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_import_as_text"
        Me.Text = "Import to Text"
        Me.ToolTip1.SetToolTip(Me, "Stringer - Software Solutions for Surveyors")
        CType(Me.elevation_angle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.code_angle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ptnum_angle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_MasterControls.ResumeLayout(False)
        Me.GroupBox_MasterControls.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox_code As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_elevation As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_layernames As System.Windows.Forms.ComboBox
    Friend WithEvents elev_just As System.Windows.Forms.Button
    Friend WithEvents CODE_JUST As System.Windows.Forms.Button
    Friend WithEvents elevation_angle As System.Windows.Forms.NumericUpDown
    Friend WithEvents code_angle As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBox_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents ptnum_angle As System.Windows.Forms.NumericUpDown
    Friend WithEvents ptnum_just As System.Windows.Forms.Button
    Friend WithEvents CheckBox_point_number As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_flatten As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_MasterControls As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_separate_layers As System.Windows.Forms.CheckBox
    Friend WithEvents Button_correlationFile As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_12doptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_12doptions))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LB_groups = New System.Windows.Forms.ListBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ListBox_surfaces = New System.Windows.Forms.ListBox()
        Me.Label_pointgroup = New System.Windows.Forms.Label()
        Me.Label_surface = New System.Windows.Forms.Label()
        Me.CheckBox_xsurface = New System.Windows.Forms.CheckBox()
        Me.CheckBox_x2dpolylines = New System.Windows.Forms.CheckBox()
        Me.CheckBox_x3dpolylines = New System.Windows.Forms.CheckBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_unique2d = New System.Windows.Forms.CheckBox()
        Me.CheckBox_model_on_layer = New System.Windows.Forms.CheckBox()
        Me.CheckBox_model_on_code = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 319)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(281, 23)
        Me.ProgressBar1.TabIndex = 0
        '
        'LB_groups
        '
        Me.LB_groups.BackColor = System.Drawing.SystemColors.Window
        Me.LB_groups.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_groups.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_groups.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LB_groups.ItemHeight = 14
        Me.LB_groups.Location = New System.Drawing.Point(19, 389)
        Me.LB_groups.Name = "LB_groups"
        Me.LB_groups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_groups.Size = New System.Drawing.Size(202, 88)
        Me.LB_groups.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(22, 148)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button2.Location = New System.Drawing.Point(140, 148)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(56, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Okay"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ListBox_surfaces
        '
        Me.ListBox_surfaces.BackColor = System.Drawing.SystemColors.Window
        Me.ListBox_surfaces.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListBox_surfaces.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox_surfaces.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListBox_surfaces.ItemHeight = 14
        Me.ListBox_surfaces.Location = New System.Drawing.Point(237, 389)
        Me.ListBox_surfaces.Name = "ListBox_surfaces"
        Me.ListBox_surfaces.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListBox_surfaces.Size = New System.Drawing.Size(202, 88)
        Me.ListBox_surfaces.TabIndex = 7
        '
        'Label_pointgroup
        '
        Me.Label_pointgroup.AutoSize = True
        Me.Label_pointgroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_pointgroup.Location = New System.Drawing.Point(20, 514)
        Me.Label_pointgroup.Name = "Label_pointgroup"
        Me.Label_pointgroup.Size = New System.Drawing.Size(49, 16)
        Me.Label_pointgroup.TabIndex = 8
        Me.Label_pointgroup.Text = "Label1"
        '
        'Label_surface
        '
        Me.Label_surface.AutoSize = True
        Me.Label_surface.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_surface.Location = New System.Drawing.Point(238, 514)
        Me.Label_surface.Name = "Label_surface"
        Me.Label_surface.Size = New System.Drawing.Size(49, 16)
        Me.Label_surface.TabIndex = 9
        Me.Label_surface.Text = "Label1"
        '
        'CheckBox_xsurface
        '
        Me.CheckBox_xsurface.AutoSize = True
        Me.CheckBox_xsurface.Checked = True
        Me.CheckBox_xsurface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_xsurface.Location = New System.Drawing.Point(16, 296)
        Me.CheckBox_xsurface.Name = "CheckBox_xsurface"
        Me.CheckBox_xsurface.Size = New System.Drawing.Size(96, 17)
        Me.CheckBox_xsurface.TabIndex = 10
        Me.CheckBox_xsurface.Text = "Export Surface"
        Me.CheckBox_xsurface.UseVisualStyleBackColor = True
        '
        'CheckBox_x2dpolylines
        '
        Me.CheckBox_x2dpolylines.AutoSize = True
        Me.CheckBox_x2dpolylines.Checked = True
        Me.CheckBox_x2dpolylines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_x2dpolylines.Location = New System.Drawing.Point(19, 34)
        Me.CheckBox_x2dpolylines.Name = "CheckBox_x2dpolylines"
        Me.CheckBox_x2dpolylines.Size = New System.Drawing.Size(117, 17)
        Me.CheckBox_x2dpolylines.TabIndex = 11
        Me.CheckBox_x2dpolylines.Text = "Export 2D Polylines"
        Me.CheckBox_x2dpolylines.UseVisualStyleBackColor = True
        '
        'CheckBox_x3dpolylines
        '
        Me.CheckBox_x3dpolylines.AutoSize = True
        Me.CheckBox_x3dpolylines.Checked = True
        Me.CheckBox_x3dpolylines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_x3dpolylines.Location = New System.Drawing.Point(19, 77)
        Me.CheckBox_x3dpolylines.Name = "CheckBox_x3dpolylines"
        Me.CheckBox_x3dpolylines.Size = New System.Drawing.Size(117, 17)
        Me.CheckBox_x3dpolylines.TabIndex = 12
        Me.CheckBox_x3dpolylines.Text = "Export 3D Polylines"
        Me.CheckBox_x3dpolylines.UseVisualStyleBackColor = True
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(19, 365)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(94, 20)
        Me.label1.TabIndex = 13
        Me.label1.Text = "Point Group"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(237, 365)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 20)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Surface"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(19, 11)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox1.TabIndex = 15
        Me.CheckBox1.Text = "Export Text"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox_unique2d
        '
        Me.CheckBox_unique2d.AutoSize = True
        Me.CheckBox_unique2d.Checked = True
        Me.CheckBox_unique2d.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_unique2d.Location = New System.Drawing.Point(34, 54)
        Me.CheckBox_unique2d.Name = "CheckBox_unique2d"
        Me.CheckBox_unique2d.Size = New System.Drawing.Size(112, 17)
        Me.CheckBox_unique2d.TabIndex = 16
        Me.CheckBox_unique2d.Text = "Only Unique Lines"
        Me.CheckBox_unique2d.UseVisualStyleBackColor = True
        '
        'CheckBox_model_on_layer
        '
        Me.CheckBox_model_on_layer.AutoSize = True
        Me.CheckBox_model_on_layer.Location = New System.Drawing.Point(34, 125)
        Me.CheckBox_model_on_layer.Name = "CheckBox_model_on_layer"
        Me.CheckBox_model_on_layer.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox_model_on_layer.TabIndex = 20
        Me.CheckBox_model_on_layer.Text = "Create Models based on Layer"
        Me.CheckBox_model_on_layer.UseVisualStyleBackColor = True
        '
        'CheckBox_model_on_code
        '
        Me.CheckBox_model_on_code.AutoSize = True
        Me.CheckBox_model_on_code.Checked = True
        Me.CheckBox_model_on_code.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_model_on_code.Location = New System.Drawing.Point(34, 102)
        Me.CheckBox_model_on_code.Name = "CheckBox_model_on_code"
        Me.CheckBox_model_on_code.Size = New System.Drawing.Size(169, 17)
        Me.CheckBox_model_on_code.TabIndex = 19
        Me.CheckBox_model_on_code.Text = "Create Models based on Code"
        Me.CheckBox_model_on_code.UseVisualStyleBackColor = True
        '
        'form_12doptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(208, 179)
        Me.Controls.Add(Me.CheckBox_model_on_layer)
        Me.Controls.Add(Me.CheckBox_model_on_code)
        Me.Controls.Add(Me.CheckBox_unique2d)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.CheckBox_x3dpolylines)
        Me.Controls.Add(Me.CheckBox_x2dpolylines)
        Me.Controls.Add(Me.CheckBox_xsurface)
        Me.Controls.Add(Me.Label_surface)
        Me.Controls.Add(Me.Label_pointgroup)
        Me.Controls.Add(Me.ListBox_surfaces)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LB_groups)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_12doptions"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "12D Export"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents LB_groups As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents ListBox_surfaces As System.Windows.Forms.ListBox
    Friend WithEvents Label_pointgroup As System.Windows.Forms.Label
    Friend WithEvents Label_surface As System.Windows.Forms.Label
    Friend WithEvents CheckBox_xsurface As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_x2dpolylines As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_x3dpolylines As System.Windows.Forms.CheckBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_unique2d As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_model_on_layer As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_model_on_code As System.Windows.Forms.CheckBox
End Class

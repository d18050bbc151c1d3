<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class edit_defaults_for_surveypoint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(edit_defaults_for_surveypoint))
        Me.Label_blockname = New System.Windows.Forms.Label()
        Me.Label_POINT_NUMBER = New System.Windows.Forms.Label()
        Me.CheckBox_pn = New System.Windows.Forms.CheckBox()
        Me.ComboBox_layer_pn = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox_layer_descr = New System.Windows.Forms.ComboBox()
        Me.CheckBox_descr = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox_layer_elev = New System.Windows.Forms.ComboBox()
        Me.CheckBox_elev = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox_layer_east = New System.Windows.Forms.ComboBox()
        Me.CheckBox_east = New System.Windows.Forms.CheckBox()
        Me.Label_east = New System.Windows.Forms.Label()
        Me.ComboBox_layer_north = New System.Windows.Forms.ComboBox()
        Me.CheckBox_north = New System.Windows.Forms.CheckBox()
        Me.Label_north = New System.Windows.Forms.Label()
        Me.NumericUpDown_prec = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_contourable = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown_prec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_blockname
        '
        Me.Label_blockname.AutoSize = True
        Me.Label_blockname.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_blockname.Location = New System.Drawing.Point(12, 9)
        Me.Label_blockname.Name = "Label_blockname"
        Me.Label_blockname.Size = New System.Drawing.Size(63, 20)
        Me.Label_blockname.TabIndex = 1
        Me.Label_blockname.Text = "Label1"
        '
        'Label_POINT_NUMBER
        '
        Me.Label_POINT_NUMBER.AutoSize = True
        Me.Label_POINT_NUMBER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_POINT_NUMBER.Location = New System.Drawing.Point(13, 53)
        Me.Label_POINT_NUMBER.Name = "Label_POINT_NUMBER"
        Me.Label_POINT_NUMBER.Size = New System.Drawing.Size(89, 16)
        Me.Label_POINT_NUMBER.TabIndex = 2
        Me.Label_POINT_NUMBER.Text = "Point Number"
        '
        'CheckBox_pn
        '
        Me.CheckBox_pn.AutoSize = True
        Me.CheckBox_pn.Location = New System.Drawing.Point(130, 53)
        Me.CheckBox_pn.Name = "CheckBox_pn"
        Me.CheckBox_pn.Size = New System.Drawing.Size(60, 17)
        Me.CheckBox_pn.TabIndex = 3
        Me.CheckBox_pn.Text = "Display"
        Me.CheckBox_pn.UseVisualStyleBackColor = True
        '
        'ComboBox_layer_pn
        '
        Me.ComboBox_layer_pn.FormattingEnabled = True
        Me.ComboBox_layer_pn.Location = New System.Drawing.Point(211, 51)
        Me.ComboBox_layer_pn.Name = "ComboBox_layer_pn"
        Me.ComboBox_layer_pn.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox_layer_pn.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(208, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Layer"
        '
        'ComboBox_layer_descr
        '
        Me.ComboBox_layer_descr.FormattingEnabled = True
        Me.ComboBox_layer_descr.Location = New System.Drawing.Point(211, 81)
        Me.ComboBox_layer_descr.Name = "ComboBox_layer_descr"
        Me.ComboBox_layer_descr.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox_layer_descr.TabIndex = 8
        '
        'CheckBox_descr
        '
        Me.CheckBox_descr.AutoSize = True
        Me.CheckBox_descr.Location = New System.Drawing.Point(130, 83)
        Me.CheckBox_descr.Name = "CheckBox_descr"
        Me.CheckBox_descr.Size = New System.Drawing.Size(60, 17)
        Me.CheckBox_descr.TabIndex = 7
        Me.CheckBox_descr.Text = "Display"
        Me.CheckBox_descr.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Description"
        '
        'ComboBox_layer_elev
        '
        Me.ComboBox_layer_elev.FormattingEnabled = True
        Me.ComboBox_layer_elev.Location = New System.Drawing.Point(211, 114)
        Me.ComboBox_layer_elev.Name = "ComboBox_layer_elev"
        Me.ComboBox_layer_elev.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox_layer_elev.TabIndex = 11
        '
        'CheckBox_elev
        '
        Me.CheckBox_elev.AutoSize = True
        Me.CheckBox_elev.Location = New System.Drawing.Point(130, 116)
        Me.CheckBox_elev.Name = "CheckBox_elev"
        Me.CheckBox_elev.Size = New System.Drawing.Size(60, 17)
        Me.CheckBox_elev.TabIndex = 10
        Me.CheckBox_elev.Text = "Display"
        Me.CheckBox_elev.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Elevation"
        '
        'ComboBox_layer_east
        '
        Me.ComboBox_layer_east.FormattingEnabled = True
        Me.ComboBox_layer_east.Location = New System.Drawing.Point(211, 150)
        Me.ComboBox_layer_east.Name = "ComboBox_layer_east"
        Me.ComboBox_layer_east.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox_layer_east.TabIndex = 14
        '
        'CheckBox_east
        '
        Me.CheckBox_east.AutoSize = True
        Me.CheckBox_east.Location = New System.Drawing.Point(130, 152)
        Me.CheckBox_east.Name = "CheckBox_east"
        Me.CheckBox_east.Size = New System.Drawing.Size(60, 17)
        Me.CheckBox_east.TabIndex = 13
        Me.CheckBox_east.Text = "Display"
        Me.CheckBox_east.UseVisualStyleBackColor = True
        '
        'Label_east
        '
        Me.Label_east.AutoSize = True
        Me.Label_east.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_east.Location = New System.Drawing.Point(13, 152)
        Me.Label_east.Name = "Label_east"
        Me.Label_east.Size = New System.Drawing.Size(53, 16)
        Me.Label_east.TabIndex = 12
        Me.Label_east.Text = "Easting"
        '
        'ComboBox_layer_north
        '
        Me.ComboBox_layer_north.FormattingEnabled = True
        Me.ComboBox_layer_north.Location = New System.Drawing.Point(210, 182)
        Me.ComboBox_layer_north.Name = "ComboBox_layer_north"
        Me.ComboBox_layer_north.Size = New System.Drawing.Size(161, 21)
        Me.ComboBox_layer_north.TabIndex = 17
        '
        'CheckBox_north
        '
        Me.CheckBox_north.AutoSize = True
        Me.CheckBox_north.Location = New System.Drawing.Point(129, 184)
        Me.CheckBox_north.Name = "CheckBox_north"
        Me.CheckBox_north.Size = New System.Drawing.Size(60, 17)
        Me.CheckBox_north.TabIndex = 16
        Me.CheckBox_north.Text = "Display"
        Me.CheckBox_north.UseVisualStyleBackColor = True
        '
        'Label_north
        '
        Me.Label_north.AutoSize = True
        Me.Label_north.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_north.Location = New System.Drawing.Point(12, 184)
        Me.Label_north.Name = "Label_north"
        Me.Label_north.Size = New System.Drawing.Size(58, 16)
        Me.Label_north.TabIndex = 15
        Me.Label_north.Text = "Northing"
        '
        'NumericUpDown_prec
        '
        Me.NumericUpDown_prec.Location = New System.Drawing.Point(453, 117)
        Me.NumericUpDown_prec.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown_prec.Name = "NumericUpDown_prec"
        Me.NumericUpDown_prec.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown_prec.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(378, 117)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Precision"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(378, 183)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Precision"
        Me.Label8.Visible = False
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Location = New System.Drawing.Point(453, 183)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown3.TabIndex = 22
        Me.NumericUpDown3.Visible = False
        '
        'CheckBox_contourable
        '
        Me.CheckBox_contourable.AutoSize = True
        Me.CheckBox_contourable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_contourable.Location = New System.Drawing.Point(394, 53)
        Me.CheckBox_contourable.Name = "CheckBox_contourable"
        Me.CheckBox_contourable.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox_contourable.TabIndex = 24
        Me.CheckBox_contourable.Text = "Contourable"
        Me.CheckBox_contourable.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(425, 210)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = "Okay"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(344, 210)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'edit_defaults_for_surveypoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 239)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CheckBox_contourable)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.NumericUpDown3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NumericUpDown_prec)
        Me.Controls.Add(Me.ComboBox_layer_north)
        Me.Controls.Add(Me.CheckBox_north)
        Me.Controls.Add(Me.Label_north)
        Me.Controls.Add(Me.ComboBox_layer_east)
        Me.Controls.Add(Me.CheckBox_east)
        Me.Controls.Add(Me.Label_east)
        Me.Controls.Add(Me.ComboBox_layer_elev)
        Me.Controls.Add(Me.CheckBox_elev)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox_layer_descr)
        Me.Controls.Add(Me.CheckBox_descr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_layer_pn)
        Me.Controls.Add(Me.CheckBox_pn)
        Me.Controls.Add(Me.Label_POINT_NUMBER)
        Me.Controls.Add(Me.Label_blockname)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "edit_defaults_for_surveypoint"
        Me.Text = "Edit Defaults for Survey Point"
        CType(Me.NumericUpDown_prec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_blockname As System.Windows.Forms.Label
    Friend WithEvents Label_POINT_NUMBER As System.Windows.Forms.Label
    Friend WithEvents CheckBox_pn As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_layer_pn As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_layer_descr As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_descr As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_layer_elev As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_elev As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_layer_east As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_east As System.Windows.Forms.CheckBox
    Friend WithEvents Label_east As System.Windows.Forms.Label
    Friend WithEvents ComboBox_layer_north As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_north As System.Windows.Forms.CheckBox
    Friend WithEvents Label_north As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_prec As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_contourable As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class

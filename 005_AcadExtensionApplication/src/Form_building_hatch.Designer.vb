<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_building_hatch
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
        Me.ComboBox_offsetlayer = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.offset_distance = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox_layerhatch = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox_hatches = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Hatch_scale_numerator = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.offset_distance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hatch_scale_numerator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboBox_offsetlayer
        '
        Me.ComboBox_offsetlayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_offsetlayer.FormattingEnabled = True
        Me.ComboBox_offsetlayer.Location = New System.Drawing.Point(136, 110)
        Me.ComboBox_offsetlayer.Name = "ComboBox_offsetlayer"
        Me.ComboBox_offsetlayer.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox_offsetlayer.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Layer for Offset Line"
        '
        'offset_distance
        '
        Me.offset_distance.DecimalPlaces = 2
        Me.offset_distance.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.offset_distance.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.offset_distance.Location = New System.Drawing.Point(273, 146)
        Me.offset_distance.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.offset_distance.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.offset_distance.Name = "offset_distance"
        Me.offset_distance.Size = New System.Drawing.Size(83, 20)
        Me.offset_distance.TabIndex = 14
        Me.offset_distance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.offset_distance.Value = New Decimal(New Integer() {20, 0, 0, 65536})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(166, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Offset Amount"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_layerhatch
        '
        Me.ComboBox_layerhatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_layerhatch.FormattingEnabled = True
        Me.ComboBox_layerhatch.Location = New System.Drawing.Point(136, 83)
        Me.ComboBox_layerhatch.Name = "ComboBox_layerhatch"
        Me.ComboBox_layerhatch.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox_layerhatch.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Layer for Hatch"
        '
        'ComboBox_hatches
        '
        Me.ComboBox_hatches.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_hatches.FormattingEnabled = True
        Me.ComboBox_hatches.Location = New System.Drawing.Point(136, 12)
        Me.ComboBox_hatches.Name = "ComboBox_hatches"
        Me.ComboBox_hatches.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox_hatches.Sorted = True
        Me.ComboBox_hatches.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Hatch to Use"
        '
        'Hatch_scale_numerator
        '
        Me.Hatch_scale_numerator.DecimalPlaces = 2
        Me.Hatch_scale_numerator.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Hatch_scale_numerator.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.Hatch_scale_numerator.Location = New System.Drawing.Point(273, 39)
        Me.Hatch_scale_numerator.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Hatch_scale_numerator.Minimum = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.Hatch_scale_numerator.Name = "Hatch_scale_numerator"
        Me.Hatch_scale_numerator.Size = New System.Drawing.Size(83, 20)
        Me.Hatch_scale_numerator.TabIndex = 21
        Me.Hatch_scale_numerator.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Hatch_scale_numerator.Value = New Decimal(New Integer() {20, 0, 0, 65536})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(233, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Scale"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NumericUpDown1.Location = New System.Drawing.Point(136, 39)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(83, 20)
        Me.NumericUpDown1.TabIndex = 27
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(27, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Rotation"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(246, 143)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 23)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "F"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form_building_hatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 172)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Hatch_scale_numerator)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboBox_hatches)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox_layerhatch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_offsetlayer)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.offset_distance)
        Me.Controls.Add(Me.Label4)
        Me.MaximizeBox = False
        Me.Name = "Form_building_hatch"
        Me.Text = "Building Hatch"
        CType(Me.offset_distance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hatch_scale_numerator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox_offsetlayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents offset_distance As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_layerhatch As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_hatches As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Hatch_scale_numerator As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents Button1 As Button
End Class

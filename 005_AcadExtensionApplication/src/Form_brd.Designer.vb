<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_brd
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox_brglayer = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox_brgtextstyle = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox_distlayer = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox_diststyle = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_usefileroundings = New System.Windows.Forms.CheckBox()
        Me.Panel_scaletouse = New System.Windows.Forms.Panel()
        Me.RadioButton_annoscale = New System.Windows.Forms.RadioButton()
        Me.RadioButton_vportscale = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_scaletouse.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bearing Layer"
        Me.Label1.AutoSize = True
        '
        'ComboBox_brglayer
        '
        Me.ComboBox_brglayer.Location = New System.Drawing.Point(140, 12)
        Me.ComboBox_brglayer.Name = "ComboBox_brglayer"
        Me.ComboBox_brglayer.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox_brglayer.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Bearing Style"
        Me.Label2.AutoSize = True
        '
        'ComboBox_brgtextstyle
        '
        Me.ComboBox_brgtextstyle.Location = New System.Drawing.Point(140, 39)
        Me.ComboBox_brgtextstyle.Name = "ComboBox_brgtextstyle"
        Me.ComboBox_brgtextstyle.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox_brgtextstyle.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Distance Layer"
        Me.Label3.AutoSize = True
        '
        'ComboBox_distlayer
        '
        Me.ComboBox_distlayer.Location = New System.Drawing.Point(140, 66)
        Me.ComboBox_distlayer.Name = "ComboBox_distlayer"
        Me.ComboBox_distlayer.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox_distlayer.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Distance Style"
        Me.Label4.AutoSize = True
        '
        'ComboBox_diststyle
        '
        Me.ComboBox_diststyle.Location = New System.Drawing.Point(140, 93)
        Me.ComboBox_diststyle.Name = "ComboBox_diststyle"
        Me.ComboBox_diststyle.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox_diststyle.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Distance Decimals"
        Me.Label5.AutoSize = True
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDown2.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumericUpDown2.Location = New System.Drawing.Point(140, 120)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown2.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Bearing Rounding (sec)"
        Me.Label6.AutoSize = True
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown3.Location = New System.Drawing.Point(140, 146)
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown3.TabIndex = 11
        '
        'CheckBox_usefileroundings
        '
        Me.CheckBox_usefileroundings.Location = New System.Drawing.Point(12, 174)
        Me.CheckBox_usefileroundings.Name = "CheckBox_usefileroundings"
        Me.CheckBox_usefileroundings.Size = New System.Drawing.Size(200, 17)
        Me.CheckBox_usefileroundings.TabIndex = 12
        Me.CheckBox_usefileroundings.Text = "Use roundings from file"
        Me.CheckBox_usefileroundings.AutoSize = True
        '
        'Panel_scaletouse
        '
        Me.Panel_scaletouse.Controls.Add(Me.RadioButton_annoscale)
        Me.Panel_scaletouse.Controls.Add(Me.RadioButton_vportscale)
        Me.Panel_scaletouse.Location = New System.Drawing.Point(12, 196)
        Me.Panel_scaletouse.Name = "Panel_scaletouse"
        Me.Panel_scaletouse.Size = New System.Drawing.Size(330, 46)
        Me.Panel_scaletouse.TabIndex = 13
        '
        'RadioButton_annoscale
        '
        Me.RadioButton_annoscale.Checked = True
        Me.RadioButton_annoscale.Location = New System.Drawing.Point(3, 3)
        Me.RadioButton_annoscale.Name = "RadioButton_annoscale"
        Me.RadioButton_annoscale.Size = New System.Drawing.Size(250, 17)
        Me.RadioButton_annoscale.TabIndex = 0
        Me.RadioButton_annoscale.Text = "Use Annotation Scale"
        Me.RadioButton_annoscale.AutoSize = True
        '
        'RadioButton_vportscale
        '
        Me.RadioButton_vportscale.Location = New System.Drawing.Point(3, 24)
        Me.RadioButton_vportscale.Name = "RadioButton_vportscale"
        Me.RadioButton_vportscale.Size = New System.Drawing.Size(250, 17)
        Me.RadioButton_vportscale.TabIndex = 1
        Me.RadioButton_vportscale.Text = "Use View Port Scale"
        Me.RadioButton_vportscale.AutoSize = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(232, 244)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Select Line Work"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form_brd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 270)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_brglayer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox_brgtextstyle)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox_distlayer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox_diststyle)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NumericUpDown2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NumericUpDown3)
        Me.Controls.Add(Me.CheckBox_usefileroundings)
        Me.Controls.Add(Me.Panel_scaletouse)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form_brd"
        Me.Text = "Bearing and Distance Labels"
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_scaletouse.ResumeLayout(False)
        Me.Panel_scaletouse.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_brglayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_brgtextstyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_distlayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_diststyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_usefileroundings As System.Windows.Forms.CheckBox
    Friend WithEvents Panel_scaletouse As System.Windows.Forms.Panel
    Friend WithEvents RadioButton_annoscale As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_vportscale As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class

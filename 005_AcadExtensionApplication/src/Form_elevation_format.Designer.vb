<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_elevation_format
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
        Me.NumericUpDown_decimals = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_all = New System.Windows.Forms.CheckBox()
        Me.Button_apply = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown_decimals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Decimal Places"
        Me.Label1.AutoSize = True
        '
        'NumericUpDown_decimals
        '
        Me.NumericUpDown_decimals.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDown_decimals.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumericUpDown_decimals.Location = New System.Drawing.Point(130, 12)
        Me.NumericUpDown_decimals.Name = "NumericUpDown_decimals"
        Me.NumericUpDown_decimals.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown_decimals.TabIndex = 1
        '
        'CheckBox_all
        '
        Me.CheckBox_all.Location = New System.Drawing.Point(12, 42)
        Me.CheckBox_all.Name = "CheckBox_all"
        Me.CheckBox_all.Size = New System.Drawing.Size(150, 17)
        Me.CheckBox_all.TabIndex = 2
        Me.CheckBox_all.Text = "All points in the drawing"
        Me.CheckBox_all.AutoSize = True
        '
        'Button_apply
        '
        Me.Button_apply.Location = New System.Drawing.Point(98, 95)
        Me.Button_apply.Name = "Button_apply"
        Me.Button_apply.Size = New System.Drawing.Size(80, 23)
        Me.Button_apply.TabIndex = 3
        Me.Button_apply.Text = "Apply"
        Me.Button_apply.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.Location = New System.Drawing.Point(188, 95)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 4
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'Form_elevation_format
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(280, 130)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumericUpDown_decimals)
        Me.Controls.Add(Me.CheckBox_all)
        Me.Controls.Add(Me.Button_apply)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "Form_elevation_format"
        Me.Text = "Elevation Format"
        CType(Me.NumericUpDown_decimals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_decimals As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_all As System.Windows.Forms.CheckBox
    Friend WithEvents Button_apply As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

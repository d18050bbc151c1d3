<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_transformation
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
        Me.ComboBox_drawings = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox_format = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DataGridView_control = New System.Windows.Forms.DataGridView()
        Me.Button_control_file = New System.Windows.Forms.Button()
        Me.Button_control_pick = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DataGridView_observed = New System.Windows.Forms.DataGridView()
        Me.Button_observed_file = New System.Windows.Forms.Button()
        Me.Button_observed_pick = New System.Windows.Forms.Button()
        Me.Button_calculate = New System.Windows.Forms.Button()
        Me.Button_apply = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.DataGridView_control, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_observed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Drawing"
        Me.Label1.AutoSize = True
        '
        'ComboBox_drawings
        '
        Me.ComboBox_drawings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_drawings.Location = New System.Drawing.Point(100, 12)
        Me.ComboBox_drawings.Name = "ComboBox_drawings"
        Me.ComboBox_drawings.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox_drawings.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(420, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "File format"
        Me.Label2.AutoSize = True
        '
        'TextBox_format
        '
        Me.TextBox_format.Location = New System.Drawing.Point(500, 12)
        Me.TextBox_format.Name = "TextBox_format"
        Me.TextBox_format.Size = New System.Drawing.Size(80, 20)
        Me.TextBox_format.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Control points (Use: All, Hz or None)"
        Me.Label3.AutoSize = True
        '
        'DataGridView_control
        '
        Me.DataGridView_control.AllowUserToAddRows = False
        Me.DataGridView_control.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_control.Location = New System.Drawing.Point(12, 62)
        Me.DataGridView_control.Name = "DataGridView_control"
        Me.DataGridView_control.Size = New System.Drawing.Size(736, 170)
        Me.DataGridView_control.TabIndex = 5
        '
        'Button_control_file
        '
        Me.Button_control_file.Location = New System.Drawing.Point(12, 238)
        Me.Button_control_file.Name = "Button_control_file"
        Me.Button_control_file.Size = New System.Drawing.Size(130, 23)
        Me.Button_control_file.TabIndex = 6
        Me.Button_control_file.Text = "Control from File"
        Me.Button_control_file.UseVisualStyleBackColor = True
        '
        'Button_control_pick
        '
        Me.Button_control_pick.Location = New System.Drawing.Point(150, 238)
        Me.Button_control_pick.Name = "Button_control_pick"
        Me.Button_control_pick.Size = New System.Drawing.Size(130, 23)
        Me.Button_control_pick.TabIndex = 7
        Me.Button_control_pick.Text = "Control from Drawing"
        Me.Button_control_pick.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 270)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Observed points"
        Me.Label4.AutoSize = True
        '
        'DataGridView_observed
        '
        Me.DataGridView_observed.AllowUserToAddRows = False
        Me.DataGridView_observed.ReadOnly = True
        Me.DataGridView_observed.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_observed.Location = New System.Drawing.Point(12, 287)
        Me.DataGridView_observed.Name = "DataGridView_observed"
        Me.DataGridView_observed.Size = New System.Drawing.Size(736, 170)
        Me.DataGridView_observed.TabIndex = 9
        '
        'Button_observed_file
        '
        Me.Button_observed_file.Location = New System.Drawing.Point(12, 463)
        Me.Button_observed_file.Name = "Button_observed_file"
        Me.Button_observed_file.Size = New System.Drawing.Size(130, 23)
        Me.Button_observed_file.TabIndex = 10
        Me.Button_observed_file.Text = "Observed from File"
        Me.Button_observed_file.UseVisualStyleBackColor = True
        '
        'Button_observed_pick
        '
        Me.Button_observed_pick.Location = New System.Drawing.Point(150, 463)
        Me.Button_observed_pick.Name = "Button_observed_pick"
        Me.Button_observed_pick.Size = New System.Drawing.Size(130, 23)
        Me.Button_observed_pick.TabIndex = 11
        Me.Button_observed_pick.Text = "Observed from Drawing"
        Me.Button_observed_pick.UseVisualStyleBackColor = True
        '
        'Button_calculate
        '
        Me.Button_calculate.Location = New System.Drawing.Point(480, 485)
        Me.Button_calculate.Name = "Button_calculate"
        Me.Button_calculate.Size = New System.Drawing.Size(130, 23)
        Me.Button_calculate.TabIndex = 12
        Me.Button_calculate.Text = "Calculate"
        Me.Button_calculate.UseVisualStyleBackColor = True
        '
        'Button_apply
        '
        Me.Button_apply.Location = New System.Drawing.Point(618, 485)
        Me.Button_apply.Name = "Button_apply"
        Me.Button_apply.Size = New System.Drawing.Size(130, 23)
        Me.Button_apply.TabIndex = 13
        Me.Button_apply.Text = "Transform Drawing"
        Me.Button_apply.UseVisualStyleBackColor = True
        '
        'Form_transformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_drawings)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_format)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DataGridView_control)
        Me.Controls.Add(Me.Button_control_file)
        Me.Controls.Add(Me.Button_control_pick)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DataGridView_observed)
        Me.Controls.Add(Me.Button_observed_file)
        Me.Controls.Add(Me.Button_observed_pick)
        Me.Controls.Add(Me.Button_calculate)
        Me.Controls.Add(Me.Button_apply)
        Me.Name = "Form_transformation"
        Me.Text = "Coordinate Transformation"
        CType(Me.DataGridView_control, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_observed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_drawings As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_format As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridView_control As System.Windows.Forms.DataGridView
    Friend WithEvents Button_control_file As System.Windows.Forms.Button
    Friend WithEvents Button_control_pick As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGridView_observed As System.Windows.Forms.DataGridView
    Friend WithEvents Button_observed_file As System.Windows.Forms.Button
    Friend WithEvents Button_observed_pick As System.Windows.Forms.Button
    Friend WithEvents Button_calculate As System.Windows.Forms.Button
    Friend WithEvents Button_apply As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class

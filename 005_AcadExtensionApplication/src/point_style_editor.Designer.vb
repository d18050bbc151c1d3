<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class point_style_editor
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
        Me.ComboBox_styles = New System.Windows.Forms.ComboBox()
        Me.DataGridView_attributes = New System.Windows.Forms.DataGridView()
        Me.Button_apply = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        CType(Me.DataGridView_attributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Point Style"
        Me.Label1.AutoSize = True
        '
        'ComboBox_styles
        '
        Me.ComboBox_styles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_styles.Location = New System.Drawing.Point(90, 12)
        Me.ComboBox_styles.Name = "ComboBox_styles"
        Me.ComboBox_styles.Size = New System.Drawing.Size(250, 21)
        Me.ComboBox_styles.TabIndex = 1
        '
        'DataGridView_attributes
        '
        Me.DataGridView_attributes.AllowUserToAddRows = False
        Me.DataGridView_attributes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_attributes.Location = New System.Drawing.Point(12, 42)
        Me.DataGridView_attributes.Name = "DataGridView_attributes"
        Me.DataGridView_attributes.Size = New System.Drawing.Size(496, 240)
        Me.DataGridView_attributes.TabIndex = 2
        '
        'Button_apply
        '
        Me.Button_apply.Location = New System.Drawing.Point(338, 292)
        Me.Button_apply.Name = "Button_apply"
        Me.Button_apply.Size = New System.Drawing.Size(80, 23)
        Me.Button_apply.TabIndex = 3
        Me.Button_apply.Text = "Apply"
        Me.Button_apply.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_close.Location = New System.Drawing.Point(428, 292)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 4
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'point_style_editor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 330)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_styles)
        Me.Controls.Add(Me.DataGridView_attributes)
        Me.Controls.Add(Me.Button_apply)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "point_style_editor"
        Me.Text = "Point Style Editor"
        CType(Me.DataGridView_attributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_styles As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView_attributes As System.Windows.Forms.DataGridView
    Friend WithEvents Button_apply As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

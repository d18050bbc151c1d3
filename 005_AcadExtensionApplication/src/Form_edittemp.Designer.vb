<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_edittemp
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
        Me.ComboBox_List_of_templates = New System.Windows.Forms.ComboBox()
        Me.DataGridView_template = New System.Windows.Forms.DataGridView()
        Me.Button_save = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        CType(Me.DataGridView_template, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Template"
        Me.Label1.AutoSize = True
        '
        'ComboBox_List_of_templates
        '
        Me.ComboBox_List_of_templates.Location = New System.Drawing.Point(80, 12)
        Me.ComboBox_List_of_templates.Name = "ComboBox_List_of_templates"
        Me.ComboBox_List_of_templates.Size = New System.Drawing.Size(250, 21)
        Me.ComboBox_List_of_templates.TabIndex = 1
        '
        'DataGridView_template
        '
        Me.DataGridView_template.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_template.Location = New System.Drawing.Point(12, 42)
        Me.DataGridView_template.Name = "DataGridView_template"
        Me.DataGridView_template.Size = New System.Drawing.Size(456, 240)
        Me.DataGridView_template.TabIndex = 2
        '
        'Button_save
        '
        Me.Button_save.Location = New System.Drawing.Point(298, 292)
        Me.Button_save.Name = "Button_save"
        Me.Button_save.Size = New System.Drawing.Size(80, 23)
        Me.Button_save.TabIndex = 3
        Me.Button_save.Text = "Save"
        Me.Button_save.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.Location = New System.Drawing.Point(388, 292)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 4
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'Form_edittemp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 330)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_List_of_templates)
        Me.Controls.Add(Me.DataGridView_template)
        Me.Controls.Add(Me.Button_save)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "Form_edittemp"
        Me.Text = "Edit Template"
        CType(Me.DataGridView_template, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_List_of_templates As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView_template As System.Windows.Forms.DataGridView
    Friend WithEvents Button_save As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

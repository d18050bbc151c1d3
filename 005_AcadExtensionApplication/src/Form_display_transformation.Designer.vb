<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_display_transformation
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
        Me.Label_parameters = New System.Windows.Forms.Label()
        Me.DataGridView_data = New System.Windows.Forms.DataGridView()
        Me.Button_close = New System.Windows.Forms.Button()
        CType(Me.DataGridView_data, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_parameters
        '
        Me.Label_parameters.Location = New System.Drawing.Point(12, 12)
        Me.Label_parameters.Name = "Label_parameters"
        Me.Label_parameters.Size = New System.Drawing.Size(300, 13)
        Me.Label_parameters.TabIndex = 0
        Me.Label_parameters.Text = ""
        Me.Label_parameters.AutoSize = True
        '
        'DataGridView_data
        '
        Me.DataGridView_data.AllowUserToAddRows = False
        Me.DataGridView_data.ReadOnly = True
        Me.DataGridView_data.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_data.Location = New System.Drawing.Point(12, 36)
        Me.DataGridView_data.Name = "DataGridView_data"
        Me.DataGridView_data.Size = New System.Drawing.Size(648, 460)
        Me.DataGridView_data.TabIndex = 1
        '
        'Button_close
        '
        Me.Button_close.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_close.Location = New System.Drawing.Point(585, 505)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(75, 23)
        Me.Button_close.TabIndex = 2
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'Form_display_transformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 540)
        Me.Controls.Add(Me.Label_parameters)
        Me.Controls.Add(Me.DataGridView_data)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "Form_display_transformation"
        Me.Text = "Transformation Results"
        CType(Me.DataGridView_data, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_parameters As System.Windows.Forms.Label
    Friend WithEvents DataGridView_data As System.Windows.Forms.DataGridView
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

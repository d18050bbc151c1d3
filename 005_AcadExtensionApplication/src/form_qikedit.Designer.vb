<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_qikedit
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
        Me.DataGridView_points = New System.Windows.Forms.DataGridView()
        Me.Button_select = New System.Windows.Forms.Button()
        Me.Button_apply = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        CType(Me.DataGridView_points, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView_points
        '
        Me.DataGridView_points.AllowUserToAddRows = False
        Me.DataGridView_points.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_points.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView_points.Name = "DataGridView_points"
        Me.DataGridView_points.Size = New System.Drawing.Size(436, 260)
        Me.DataGridView_points.TabIndex = 0
        '
        'Button_select
        '
        Me.Button_select.Location = New System.Drawing.Point(12, 282)
        Me.Button_select.Name = "Button_select"
        Me.Button_select.Size = New System.Drawing.Size(100, 23)
        Me.Button_select.TabIndex = 1
        Me.Button_select.Text = "Select Points"
        Me.Button_select.UseVisualStyleBackColor = True
        '
        'Button_apply
        '
        Me.Button_apply.Location = New System.Drawing.Point(278, 282)
        Me.Button_apply.Name = "Button_apply"
        Me.Button_apply.Size = New System.Drawing.Size(80, 23)
        Me.Button_apply.TabIndex = 2
        Me.Button_apply.Text = "Apply"
        Me.Button_apply.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.Location = New System.Drawing.Point(368, 282)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 3
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'form_qikedit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 320)
        Me.Controls.Add(Me.DataGridView_points)
        Me.Controls.Add(Me.Button_select)
        Me.Controls.Add(Me.Button_apply)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "form_qikedit"
        Me.Text = "Quick Edit"
        CType(Me.DataGridView_points, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView_points As System.Windows.Forms.DataGridView
    Friend WithEvents Button_select As System.Windows.Forms.Button
    Friend WithEvents Button_apply As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

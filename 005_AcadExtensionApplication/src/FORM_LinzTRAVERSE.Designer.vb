<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FORM_LinzTRAVERSE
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
        Me.DataGridView_legs = New System.Windows.Forms.DataGridView()
        Me.Button_points = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        CType(Me.DataGridView_legs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView_legs
        '
        Me.DataGridView_legs.AllowUserToAddRows = False
        Me.DataGridView_legs.ReadOnly = True
        Me.DataGridView_legs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_legs.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView_legs.Name = "DataGridView_legs"
        Me.DataGridView_legs.Size = New System.Drawing.Size(396, 270)
        Me.DataGridView_legs.TabIndex = 0
        '
        'Button_points
        '
        Me.Button_points.Location = New System.Drawing.Point(178, 294)
        Me.Button_points.Name = "Button_points"
        Me.Button_points.Size = New System.Drawing.Size(140, 23)
        Me.Button_points.TabIndex = 1
        Me.Button_points.Text = "Create Traverse Points"
        Me.Button_points.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.Location = New System.Drawing.Point(328, 294)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 2
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'FORM_LinzTRAVERSE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 330)
        Me.Controls.Add(Me.DataGridView_legs)
        Me.Controls.Add(Me.Button_points)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "FORM_LinzTRAVERSE"
        Me.Text = "Traverse"
        CType(Me.DataGridView_legs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView_legs As System.Windows.Forms.DataGridView
    Friend WithEvents Button_points As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

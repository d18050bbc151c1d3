<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_keycode_summary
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
        Me.DataGridView_codes = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView_codes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView_codes
        '
        Me.DataGridView_codes.AllowUserToAddRows = False
        Me.DataGridView_codes.ReadOnly = True
        Me.DataGridView_codes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_codes.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView_codes.Name = "DataGridView_codes"
        Me.DataGridView_codes.Size = New System.Drawing.Size(436, 376)
        Me.DataGridView_codes.TabIndex = 0
        '
        'Form_keycode_summary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 400)
        Me.Controls.Add(Me.DataGridView_codes)
        Me.Name = "Form_keycode_summary"
        Me.Text = "Key Code Summary"
        CType(Me.DataGridView_codes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView_codes As System.Windows.Forms.DataGridView
End Class

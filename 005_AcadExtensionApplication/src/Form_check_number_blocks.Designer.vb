<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_check_number_blocks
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
        Me.Label_result = New System.Windows.Forms.Label()
        Me.DataGridView_numbers = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView_numbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_result
        '
        Me.Label_result.Location = New System.Drawing.Point(12, 12)
        Me.Label_result.Name = "Label_result"
        Me.Label_result.Size = New System.Drawing.Size(270, 13)
        Me.Label_result.TabIndex = 0
        Me.Label_result.Text = ""
        Me.Label_result.AutoSize = True
        '
        'DataGridView_numbers
        '
        Me.DataGridView_numbers.AllowUserToAddRows = False
        Me.DataGridView_numbers.ReadOnly = True
        Me.DataGridView_numbers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_numbers.Location = New System.Drawing.Point(12, 32)
        Me.DataGridView_numbers.Name = "DataGridView_numbers"
        Me.DataGridView_numbers.Size = New System.Drawing.Size(276, 316)
        Me.DataGridView_numbers.TabIndex = 1
        '
        'Form_check_number_blocks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 360)
        Me.Controls.Add(Me.Label_result)
        Me.Controls.Add(Me.DataGridView_numbers)
        Me.Name = "Form_check_number_blocks"
        Me.Text = "Check Point Numbers"
        CType(Me.DataGridView_numbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_result As System.Windows.Forms.Label
    Friend WithEvents DataGridView_numbers As System.Windows.Forms.DataGridView
End Class

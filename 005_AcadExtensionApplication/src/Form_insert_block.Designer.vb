<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_insert_block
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
        Me.ComboBox_source = New System.Windows.Forms.ComboBox()
        Me.ListBox_blocks = New System.Windows.Forms.ListBox()
        Me.Button_insert = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ComboBox_source
        '
        Me.ComboBox_source.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_source.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox_source.Name = "ComboBox_source"
        Me.ComboBox_source.Size = New System.Drawing.Size(276, 21)
        Me.ComboBox_source.TabIndex = 0
        '
        'ListBox_blocks
        '
        Me.ListBox_blocks.Sorted = True
        Me.ListBox_blocks.Location = New System.Drawing.Point(12, 40)
        Me.ListBox_blocks.Name = "ListBox_blocks"
        Me.ListBox_blocks.Size = New System.Drawing.Size(276, 270)
        Me.ListBox_blocks.TabIndex = 1
        '
        'Button_insert
        '
        Me.Button_insert.Location = New System.Drawing.Point(118, 322)
        Me.Button_insert.Name = "Button_insert"
        Me.Button_insert.Size = New System.Drawing.Size(80, 23)
        Me.Button_insert.TabIndex = 2
        Me.Button_insert.Text = "Insert"
        Me.Button_insert.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.Location = New System.Drawing.Point(208, 322)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 3
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'Form_insert_block
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 360)
        Me.Controls.Add(Me.ComboBox_source)
        Me.Controls.Add(Me.ListBox_blocks)
        Me.Controls.Add(Me.Button_insert)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "Form_insert_block"
        Me.Text = "Insert Blocks"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ComboBox_source As System.Windows.Forms.ComboBox
    Friend WithEvents ListBox_blocks As System.Windows.Forms.ListBox
    Friend WithEvents Button_insert As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

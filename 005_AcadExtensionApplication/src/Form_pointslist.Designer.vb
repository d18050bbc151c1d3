<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_pointslist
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
        Me.TextBox_file = New System.Windows.Forms.TextBox()
        Me.Button_browse = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox_format = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox_offset = New System.Windows.Forms.TextBox()
        Me.Button_ok = New System.Windows.Forms.Button()
        Me.Button_cancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File"
        Me.Label1.AutoSize = True
        '
        'TextBox_file
        '
        Me.TextBox_file.Location = New System.Drawing.Point(90, 12)
        Me.TextBox_file.Name = "TextBox_file"
        Me.TextBox_file.Size = New System.Drawing.Size(230, 20)
        Me.TextBox_file.TabIndex = 1
        '
        'Button_browse
        '
        Me.Button_browse.Location = New System.Drawing.Point(328, 10)
        Me.Button_browse.Name = "Button_browse"
        Me.Button_browse.Size = New System.Drawing.Size(80, 23)
        Me.Button_browse.TabIndex = 2
        Me.Button_browse.Text = "Browse"
        Me.Button_browse.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Format"
        Me.Label2.AutoSize = True
        '
        'ComboBox_format
        '
        Me.ComboBox_format.Location = New System.Drawing.Point(90, 41)
        Me.ComboBox_format.Name = "ComboBox_format"
        Me.ComboBox_format.Size = New System.Drawing.Size(130, 21)
        Me.ComboBox_format.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Number Offset"
        Me.Label3.AutoSize = True
        '
        'TextBox_offset
        '
        Me.TextBox_offset.Location = New System.Drawing.Point(130, 69)
        Me.TextBox_offset.Name = "TextBox_offset"
        Me.TextBox_offset.Size = New System.Drawing.Size(90, 20)
        Me.TextBox_offset.TabIndex = 6
        Me.TextBox_offset.Text = "0"
        '
        'Button_ok
        '
        Me.Button_ok.Location = New System.Drawing.Point(238, 124)
        Me.Button_ok.Name = "Button_ok"
        Me.Button_ok.Size = New System.Drawing.Size(80, 23)
        Me.Button_ok.TabIndex = 7
        Me.Button_ok.Text = "OK"
        Me.Button_ok.UseVisualStyleBackColor = True
        '
        'Button_cancel
        '
        Me.Button_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_cancel.Location = New System.Drawing.Point(328, 124)
        Me.Button_cancel.Name = "Button_cancel"
        Me.Button_cancel.Size = New System.Drawing.Size(80, 23)
        Me.Button_cancel.TabIndex = 8
        Me.Button_cancel.Text = "Cancel"
        Me.Button_cancel.UseVisualStyleBackColor = True
        '
        'Form_pointslist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 160)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_file)
        Me.Controls.Add(Me.Button_browse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox_format)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox_offset)
        Me.Controls.Add(Me.Button_ok)
        Me.Controls.Add(Me.Button_cancel)
        Me.Name = "Form_pointslist"
        Me.Text = "Import Points List"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_file As System.Windows.Forms.TextBox
    Friend WithEvents Button_browse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_format As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox_offset As System.Windows.Forms.TextBox
    Friend WithEvents Button_ok As System.Windows.Forms.Button
    Friend WithEvents Button_cancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DORMELIA_Licence_Manager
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
        Me.Label_status = New System.Windows.Forms.Label()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_status
        '
        Me.Label_status.Location = New System.Drawing.Point(12, 15)
        Me.Label_status.Name = "Label_status"
        Me.Label_status.Size = New System.Drawing.Size(360, 60)
        Me.Label_status.TabIndex = 0
        Me.Label_status.Text = "No licence was found."
        Me.Label_status.AutoSize = True
        '
        'Button_close
        '
        Me.Button_close.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_close.Location = New System.Drawing.Point(297, 86)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(75, 23)
        Me.Button_close.TabIndex = 1
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'DORMELIA_Licence_Manager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 121)
        Me.Controls.Add(Me.Label_status)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "DORMELIA_Licence_Manager"
        Me.Text = "Licence Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_status As System.Windows.Forms.Label
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

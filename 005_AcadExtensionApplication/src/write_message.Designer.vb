<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class write_message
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
        Me.msgbuffer = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'msgbuffer
        '
        Me.msgbuffer.Multiline = True
        Me.msgbuffer.ReadOnly = True
        Me.msgbuffer.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.msgbuffer.Location = New System.Drawing.Point(12, 12)
        Me.msgbuffer.Name = "msgbuffer"
        Me.msgbuffer.Size = New System.Drawing.Size(476, 276)
        Me.msgbuffer.TabIndex = 0
        '
        'write_message
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 300)
        Me.Controls.Add(Me.msgbuffer)
        Me.Name = "write_message"
        Me.Text = "Messages"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents msgbuffer As System.Windows.Forms.TextBox
End Class

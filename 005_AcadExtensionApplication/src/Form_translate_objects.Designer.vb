<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_translate_objects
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
        Me.TextBox_dx = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox_dy = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox_dz = New System.Windows.Forms.TextBox()
        Me.Button_pick = New System.Windows.Forms.Button()
        Me.Button_apply = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Delta East"
        Me.Label1.AutoSize = True
        '
        'TextBox_dx
        '
        Me.TextBox_dx.Location = New System.Drawing.Point(110, 12)
        Me.TextBox_dx.Name = "TextBox_dx"
        Me.TextBox_dx.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_dx.TabIndex = 1
        Me.TextBox_dx.Text = "0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Delta North"
        Me.Label2.AutoSize = True
        '
        'TextBox_dy
        '
        Me.TextBox_dy.Location = New System.Drawing.Point(110, 38)
        Me.TextBox_dy.Name = "TextBox_dy"
        Me.TextBox_dy.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_dy.TabIndex = 3
        Me.TextBox_dy.Text = "0"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Delta Height"
        Me.Label3.AutoSize = True
        '
        'TextBox_dz
        '
        Me.TextBox_dz.Location = New System.Drawing.Point(110, 64)
        Me.TextBox_dz.Name = "TextBox_dz"
        Me.TextBox_dz.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_dz.TabIndex = 5
        Me.TextBox_dz.Text = "0"
        '
        'Button_pick
        '
        Me.Button_pick.Location = New System.Drawing.Point(12, 100)
        Me.Button_pick.Name = "Button_pick"
        Me.Button_pick.Size = New System.Drawing.Size(130, 23)
        Me.Button_pick.TabIndex = 6
        Me.Button_pick.Text = "Pick From and To"
        Me.Button_pick.UseVisualStyleBackColor = True
        '
        'Button_apply
        '
        Me.Button_apply.Location = New System.Drawing.Point(118, 135)
        Me.Button_apply.Name = "Button_apply"
        Me.Button_apply.Size = New System.Drawing.Size(80, 23)
        Me.Button_apply.TabIndex = 7
        Me.Button_apply.Text = "Select && Move"
        Me.Button_apply.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_close.Location = New System.Drawing.Point(208, 135)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 8
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'Form_translate_objects
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 170)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_dx)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_dy)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox_dz)
        Me.Controls.Add(Me.Button_pick)
        Me.Controls.Add(Me.Button_apply)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "Form_translate_objects"
        Me.Text = "Translate Objects"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_dx As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_dy As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox_dz As System.Windows.Forms.TextBox
    Friend WithEvents Button_pick As System.Windows.Forms.Button
    Friend WithEvents Button_apply As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

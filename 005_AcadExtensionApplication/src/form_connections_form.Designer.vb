<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_connections_form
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
        Me.TextBox_heading = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button_pick1 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox_top = New System.Windows.Forms.TextBox()
        Me.Button_line1 = New System.Windows.Forms.Button()
        Me.Button_pick2 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox_bottom = New System.Windows.Forms.TextBox()
        Me.Button_line2 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button_place = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Heading"
        Me.Label1.AutoSize = True
        '
        'TextBox_heading
        '
        Me.TextBox_heading.Location = New System.Drawing.Point(110, 12)
        Me.TextBox_heading.Name = "TextBox_heading"
        Me.TextBox_heading.Size = New System.Drawing.Size(290, 20)
        Me.TextBox_heading.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Note"
        Me.Label2.AutoSize = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(110, 38)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(290, 20)
        Me.TextBox6.TabIndex = 3
        '
        'Button_pick1
        '
        Me.Button_pick1.Location = New System.Drawing.Point(12, 66)
        Me.Button_pick1.Name = "Button_pick1"
        Me.Button_pick1.Size = New System.Drawing.Size(90, 23)
        Me.Button_pick1.TabIndex = 4
        Me.Button_pick1.Text = "Points 1"
        Me.Button_pick1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(110, 67)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(110, 20)
        Me.TextBox2.TabIndex = 5
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(226, 67)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.TabIndex = 6
        '
        'TextBox_top
        '
        Me.TextBox_top.Location = New System.Drawing.Point(312, 67)
        Me.TextBox_top.Name = "TextBox_top"
        Me.TextBox_top.Size = New System.Drawing.Size(88, 20)
        Me.TextBox_top.TabIndex = 7
        '
        'Button_line1
        '
        Me.Button_line1.Location = New System.Drawing.Point(12, 92)
        Me.Button_line1.Name = "Button_line1"
        Me.Button_line1.Size = New System.Drawing.Size(90, 23)
        Me.Button_line1.TabIndex = 8
        Me.Button_line1.Text = "Line 1"
        Me.Button_line1.UseVisualStyleBackColor = True
        '
        'Button_pick2
        '
        Me.Button_pick2.Location = New System.Drawing.Point(12, 122)
        Me.Button_pick2.Name = "Button_pick2"
        Me.Button_pick2.Size = New System.Drawing.Size(90, 23)
        Me.Button_pick2.TabIndex = 9
        Me.Button_pick2.Text = "Points 2"
        Me.Button_pick2.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(110, 123)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(110, 20)
        Me.TextBox3.TabIndex = 10
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(226, 123)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(80, 20)
        Me.TextBox4.TabIndex = 11
        '
        'TextBox_bottom
        '
        Me.TextBox_bottom.Location = New System.Drawing.Point(312, 123)
        Me.TextBox_bottom.Name = "TextBox_bottom"
        Me.TextBox_bottom.Size = New System.Drawing.Size(88, 20)
        Me.TextBox_bottom.TabIndex = 12
        '
        'Button_line2
        '
        Me.Button_line2.Location = New System.Drawing.Point(12, 148)
        Me.Button_line2.Name = "Button_line2"
        Me.Button_line2.Size = New System.Drawing.Size(90, 23)
        Me.Button_line2.TabIndex = 13
        Me.Button_line2.Text = "Line 2"
        Me.Button_line2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(110, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(290, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = ""
        Me.Label3.AutoSize = True
        '
        'Button_place
        '
        Me.Button_place.Location = New System.Drawing.Point(230, 210)
        Me.Button_place.Name = "Button_place"
        Me.Button_place.Size = New System.Drawing.Size(80, 23)
        Me.Button_place.TabIndex = 15
        Me.Button_place.Text = "Place Text"
        Me.Button_place.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.Location = New System.Drawing.Point(320, 210)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 16
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'form_connections_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 250)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_heading)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Button_pick1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox_top)
        Me.Controls.Add(Me.Button_line1)
        Me.Controls.Add(Me.Button_pick2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox_bottom)
        Me.Controls.Add(Me.Button_line2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button_place)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "form_connections_form"
        Me.Text = "Compare Connections"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_heading As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button_pick1 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_top As System.Windows.Forms.TextBox
    Friend WithEvents Button_line1 As System.Windows.Forms.Button
    Friend WithEvents Button_pick2 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_bottom As System.Windows.Forms.TextBox
    Friend WithEvents Button_line2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button_place As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

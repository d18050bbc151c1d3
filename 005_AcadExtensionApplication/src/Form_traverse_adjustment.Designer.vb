<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_traverse_adjustment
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
        Me.TextBox_stations = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox_close = New System.Windows.Forms.TextBox()
        Me.ListBox_result = New System.Windows.Forms.ListBox()
        Me.Button_adjust = New System.Windows.Forms.Button()
        Me.Button_close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Traverse stations in order (comma separated)"
        Me.Label1.AutoSize = True
        '
        'TextBox_stations
        '
        Me.TextBox_stations.Location = New System.Drawing.Point(12, 32)
        Me.TextBox_stations.Name = "TextBox_stations"
        Me.TextBox_stations.Size = New System.Drawing.Size(396, 20)
        Me.TextBox_stations.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Known point the last station closes on"
        Me.Label2.AutoSize = True
        '
        'TextBox_close
        '
        Me.TextBox_close.Location = New System.Drawing.Point(250, 59)
        Me.TextBox_close.Name = "TextBox_close"
        Me.TextBox_close.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_close.TabIndex = 3
        '
        'ListBox_result
        '
        Me.ListBox_result.Location = New System.Drawing.Point(12, 88)
        Me.ListBox_result.Name = "ListBox_result"
        Me.ListBox_result.Size = New System.Drawing.Size(396, 200)
        Me.ListBox_result.TabIndex = 4
        '
        'Button_adjust
        '
        Me.Button_adjust.Location = New System.Drawing.Point(238, 296)
        Me.Button_adjust.Name = "Button_adjust"
        Me.Button_adjust.Size = New System.Drawing.Size(80, 23)
        Me.Button_adjust.TabIndex = 5
        Me.Button_adjust.Text = "Adjust"
        Me.Button_adjust.UseVisualStyleBackColor = True
        '
        'Button_close
        '
        Me.Button_close.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_close.Location = New System.Drawing.Point(328, 296)
        Me.Button_close.Name = "Button_close"
        Me.Button_close.Size = New System.Drawing.Size(80, 23)
        Me.Button_close.TabIndex = 6
        Me.Button_close.Text = "Close"
        Me.Button_close.UseVisualStyleBackColor = True
        '
        'Form_traverse_adjustment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 330)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_stations)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_close)
        Me.Controls.Add(Me.ListBox_result)
        Me.Controls.Add(Me.Button_adjust)
        Me.Controls.Add(Me.Button_close)
        Me.Name = "Form_traverse_adjustment"
        Me.Text = "Traverse Adjustment"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_stations As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_close As System.Windows.Forms.TextBox
    Friend WithEvents ListBox_result As System.Windows.Forms.ListBox
    Friend WithEvents Button_adjust As System.Windows.Forms.Button
    Friend WithEvents Button_close As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_list_pts_by_code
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
        Me.TextBox_code = New System.Windows.Forms.TextBox()
        Me.Button_find = New System.Windows.Forms.Button()
        Me.DataGridView_points = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.DataGridView_points, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code"
        Me.Label1.AutoSize = True
        '
        'TextBox_code
        '
        Me.TextBox_code.Location = New System.Drawing.Point(60, 12)
        Me.TextBox_code.Name = "TextBox_code"
        Me.TextBox_code.Size = New System.Drawing.Size(150, 20)
        Me.TextBox_code.TabIndex = 1
        '
        'Button_find
        '
        Me.Button_find.Location = New System.Drawing.Point(220, 10)
        Me.Button_find.Name = "Button_find"
        Me.Button_find.Size = New System.Drawing.Size(80, 23)
        Me.Button_find.TabIndex = 2
        Me.Button_find.Text = "Find"
        Me.Button_find.UseVisualStyleBackColor = True
        '
        'DataGridView_points
        '
        Me.DataGridView_points.AllowUserToAddRows = False
        Me.DataGridView_points.ReadOnly = True
        Me.DataGridView_points.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_points.Location = New System.Drawing.Point(12, 40)
        Me.DataGridView_points.Name = "DataGridView_points"
        Me.DataGridView_points.Size = New System.Drawing.Size(476, 300)
        Me.DataGridView_points.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 350)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Double-click a point to centre the view on it."
        Me.Label2.AutoSize = True
        '
        'Form_list_pts_by_code
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 380)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox_code)
        Me.Controls.Add(Me.Button_find)
        Me.Controls.Add(Me.DataGridView_points)
        Me.Controls.Add(Me.Label2)
        Me.Name = "Form_list_pts_by_code"
        Me.Text = "Find Points by Code"
        CType(Me.DataGridView_points, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_code As System.Windows.Forms.TextBox
    Friend WithEvents Button_find As System.Windows.Forms.Button
    Friend WithEvents DataGridView_points As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmautocadTableStyle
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
        Me.cboTableStyle = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cndCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboTableStyle
        '
        Me.cboTableStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboTableStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTableStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTableStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTableStyle.Location = New System.Drawing.Point(6, 19)
        Me.cboTableStyle.Name = "cboTableStyle"
        Me.cboTableStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTableStyle.Size = New System.Drawing.Size(248, 21)
        Me.cboTableStyle.TabIndex = 4
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(67, 70)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cndCancel
        '
        Me.cndCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cndCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cndCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cndCancel.Location = New System.Drawing.Point(155, 70)
        Me.cndCancel.Name = "cndCancel"
        Me.cndCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cndCancel.Size = New System.Drawing.Size(80, 32)
        Me.cndCancel.TabIndex = 6
        Me.cndCancel.Text = "Cancel"
        Me.cndCancel.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboTableStyle)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(266, 52)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.BackgroundImage = My.Resources.Resources.HelpSquareButton
        Me.CommandButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(245, 70)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(32, 32)
        Me.CommandButton1.TabIndex = 9
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'frmautocadTableStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(289, 112)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cndCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmautocadTableStyle"
        Me.Text = "Table Style"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cboTableStyle As System.Windows.Forms.ComboBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cndCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CommandButton1 As System.Windows.Forms.Button
End Class

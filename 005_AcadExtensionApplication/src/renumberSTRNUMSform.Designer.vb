<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class renumberSTRNUMSform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents tb_incnum As System.Windows.Forms.TextBox
    Public WithEvents lb_incrementval As System.Windows.Forms.Label
    Public WithEvents LB_STRINGERSA As System.Windows.Forms.Label
    Public WithEvents CommandButton1 As System.Windows.Forms.Button
    Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(renumberSTRNUMSform))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tb_incnum = New System.Windows.Forms.TextBox()
        Me.lb_incrementval = New System.Windows.Forms.Label()
        Me.LB_STRINGERSA = New System.Windows.Forms.Label()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'tb_incnum
        '
        Me.tb_incnum.AcceptsReturn = True
        Me.tb_incnum.BackColor = System.Drawing.SystemColors.Window
        Me.tb_incnum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_incnum.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_incnum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_incnum.Location = New System.Drawing.Point(104, 32)
        Me.tb_incnum.MaxLength = 0
        Me.tb_incnum.Name = "tb_incnum"
        Me.tb_incnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_incnum.Size = New System.Drawing.Size(48, 27)
        Me.tb_incnum.TabIndex = 0
        Me.tb_incnum.Text = "100"
        Me.tb_incnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lb_incrementval
        '
        Me.lb_incrementval.BackColor = System.Drawing.SystemColors.Control
        Me.lb_incrementval.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_incrementval.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_incrementval.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_incrementval.Location = New System.Drawing.Point(16, 32)
        Me.lb_incrementval.Name = "lb_incrementval"
        Me.lb_incrementval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_incrementval.Size = New System.Drawing.Size(72, 24)
        Me.lb_incrementval.TabIndex = 1
        Me.lb_incrementval.Text = "Start Value"
        Me.lb_incrementval.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LB_STRINGERSA
        '
        Me.LB_STRINGERSA.BackColor = System.Drawing.SystemColors.Control
        Me.LB_STRINGERSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_STRINGERSA.Font = New System.Drawing.Font("CityBlueprint", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.LB_STRINGERSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LB_STRINGERSA.Location = New System.Drawing.Point(8, 0)
        Me.LB_STRINGERSA.Name = "LB_STRINGERSA"
        Me.LB_STRINGERSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_STRINGERSA.Size = New System.Drawing.Size(152, 24)
        Me.LB_STRINGERSA.TabIndex = 2
        Me.LB_STRINGERSA.Text = "STRINGER"
        Me.LB_STRINGERSA.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(168, 32)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(53, 27)
        Me.CommandButton1.TabIndex = 3
        Me.CommandButton1.Text = "OK"
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'renumberSTRNUMSform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(233, 68)
        Me.Controls.Add(Me.tb_incnum)
        Me.Controls.Add(Me.lb_incrementval)
        Me.Controls.Add(Me.LB_STRINGERSA)
        Me.Controls.Add(Me.CommandButton1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 15)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "renumberSTRNUMSform"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class INCREMENTSTRNUMS_FORM
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CB_SELECTPTS As System.Windows.Forms.Button
    Public WithEvents tb_incnum As System.Windows.Forms.TextBox
    Public WithEvents lb_incrementval As System.Windows.Forms.Label
    Public WithEvents LB_STRINGERSA As System.Windows.Forms.Label
    Public WithEvents CB_SELGROUP As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(INCREMENTSTRNUMS_FORM))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.CB_SELECTPTS = New System.Windows.Forms.Button
        Me.tb_incnum = New System.Windows.Forms.TextBox
        Me.lb_incrementval = New System.Windows.Forms.Label
        Me.LB_STRINGERSA = New System.Windows.Forms.Label
        Me.CB_SELGROUP = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CB_SELECTPTS
        '
        Me.CB_SELECTPTS.BackColor = System.Drawing.SystemColors.Control
        Me.CB_SELECTPTS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_SELECTPTS.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_SELECTPTS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_SELECTPTS.Location = New System.Drawing.Point(16, 48)
        Me.CB_SELECTPTS.Name = "CB_SELECTPTS"
        Me.CB_SELECTPTS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_SELECTPTS.Size = New System.Drawing.Size(258, 24)
        Me.CB_SELECTPTS.TabIndex = 0
        Me.CB_SELECTPTS.Text = "Select Points and Process"
        Me.CB_SELECTPTS.UseVisualStyleBackColor = False
        '
        'tb_incnum
        '
        Me.tb_incnum.AcceptsReturn = True
        Me.tb_incnum.BackColor = System.Drawing.SystemColors.Window
        Me.tb_incnum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_incnum.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_incnum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_incnum.Location = New System.Drawing.Point(180, 112)
        Me.tb_incnum.MaxLength = 0
        Me.tb_incnum.Name = "tb_incnum"
        Me.tb_incnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_incnum.Size = New System.Drawing.Size(94, 27)
        Me.tb_incnum.TabIndex = 1
        Me.tb_incnum.Text = "100"
        Me.tb_incnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lb_incrementval
        '
        Me.lb_incrementval.BackColor = System.Drawing.SystemColors.Control
        Me.lb_incrementval.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_incrementval.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_incrementval.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_incrementval.Location = New System.Drawing.Point(12, 115)
        Me.lb_incrementval.Name = "lb_incrementval"
        Me.lb_incrementval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_incrementval.Size = New System.Drawing.Size(145, 25)
        Me.lb_incrementval.TabIndex = 2
        Me.lb_incrementval.Text = "Inc Value"
        Me.lb_incrementval.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LB_STRINGERSA
        '
        Me.LB_STRINGERSA.BackColor = System.Drawing.SystemColors.Control
        Me.LB_STRINGERSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_STRINGERSA.Font = New System.Drawing.Font("CityBlueprint", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.LB_STRINGERSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LB_STRINGERSA.Location = New System.Drawing.Point(28, 9)
        Me.LB_STRINGERSA.Name = "LB_STRINGERSA"
        Me.LB_STRINGERSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_STRINGERSA.Size = New System.Drawing.Size(152, 24)
        Me.LB_STRINGERSA.TabIndex = 3
        Me.LB_STRINGERSA.Text = "STRINGER"
        Me.LB_STRINGERSA.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CB_SELGROUP
        '
        Me.CB_SELGROUP.BackColor = System.Drawing.SystemColors.Control
        Me.CB_SELGROUP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_SELGROUP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_SELGROUP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_SELGROUP.Location = New System.Drawing.Point(16, 80)
        Me.CB_SELGROUP.Name = "CB_SELGROUP"
        Me.CB_SELGROUP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_SELGROUP.Size = New System.Drawing.Size(258, 24)
        Me.CB_SELGROUP.TabIndex = 4
        Me.CB_SELGROUP.Text = "Select GROUP and Process"
        Me.CB_SELGROUP.UseVisualStyleBackColor = False
        Me.CB_SELGROUP.Visible = False
        '
        'INCREMENTSTRNUMS_FORM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(299, 162)
        Me.Controls.Add(Me.CB_SELECTPTS)
        Me.Controls.Add(Me.tb_incnum)
        Me.Controls.Add(Me.lb_incrementval)
        Me.Controls.Add(Me.LB_STRINGERSA)
        Me.Controls.Add(Me.CB_SELGROUP)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 15)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "INCREMENTSTRNUMS_FORM"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Increment String Numbers"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

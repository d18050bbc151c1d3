<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_ptrange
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

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents TB_START As System.Windows.Forms.TextBox
    Public WithEvents TB_END As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents CB_ACCEPT As System.Windows.Forms.Button
    Public WithEvents CB_CANCEL As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_ptrange))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TB_START = New System.Windows.Forms.TextBox
        Me.TB_END = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CB_ACCEPT = New System.Windows.Forms.Button
        Me.CB_CANCEL = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TB_START
        '
        Me.TB_START.AcceptsReturn = True
        Me.TB_START.BackColor = System.Drawing.SystemColors.Window
        Me.TB_START.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TB_START.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_START.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TB_START.Location = New System.Drawing.Point(16, 40)
        Me.TB_START.MaxLength = 0
        Me.TB_START.Name = "TB_START"
        Me.TB_START.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_START.Size = New System.Drawing.Size(112, 23)
        Me.TB_START.TabIndex = 0
        '
        'TB_END
        '
        Me.TB_END.AcceptsReturn = True
        Me.TB_END.BackColor = System.Drawing.SystemColors.Window
        Me.TB_END.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TB_END.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_END.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TB_END.Location = New System.Drawing.Point(249, 41)
        Me.TB_END.MaxLength = 0
        Me.TB_END.Name = "TB_END"
        Me.TB_END.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_END.Size = New System.Drawing.Size(112, 23)
        Me.TB_END.TabIndex = 1
        Me.TB_END.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "START NUMBER"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(166, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "TO"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label2.Visible = False
        '
        'CB_ACCEPT
        '
        Me.CB_ACCEPT.BackColor = System.Drawing.SystemColors.Control
        Me.CB_ACCEPT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_ACCEPT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ACCEPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ACCEPT.Location = New System.Drawing.Point(273, 70)
        Me.CB_ACCEPT.Name = "CB_ACCEPT"
        Me.CB_ACCEPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_ACCEPT.Size = New System.Drawing.Size(88, 24)
        Me.CB_ACCEPT.TabIndex = 4
        Me.CB_ACCEPT.TabStop = False
        Me.CB_ACCEPT.Text = "ACCEPT"
        Me.CB_ACCEPT.UseVisualStyleBackColor = False
        '
        'CB_CANCEL
        '
        Me.CB_CANCEL.BackColor = System.Drawing.SystemColors.Control
        Me.CB_CANCEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_CANCEL.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_CANCEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_CANCEL.Location = New System.Drawing.Point(16, 70)
        Me.CB_CANCEL.Name = "CB_CANCEL"
        Me.CB_CANCEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_CANCEL.Size = New System.Drawing.Size(96, 24)
        Me.CB_CANCEL.TabIndex = 5
        Me.CB_CANCEL.TabStop = False
        Me.CB_CANCEL.Text = "CANCEL"
        Me.CB_CANCEL.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(249, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "END NUMBER"
        Me.Label3.Visible = False
        '
        'form_ptrange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(373, 109)
        Me.Controls.Add(Me.TB_START)
        Me.Controls.Add(Me.TB_END)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CB_ACCEPT)
        Me.Controls.Add(Me.CB_CANCEL)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_ptrange"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Point Range"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_convert_form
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
	Public WithEvents lab_filename As System.Windows.Forms.Label
	Public WithEvents CB_ACCEPT As System.Windows.Forms.Button
	Public WithEvents LB_STRINGERSA As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_convert_form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lab_filename = New System.Windows.Forms.Label
        Me.CB_ACCEPT = New System.Windows.Forms.Button
        Me.LB_STRINGERSA = New System.Windows.Forms.Label
        Me.cd_selectaccess = New System.Windows.Forms.OpenFileDialog
        Me.cd_selectaccess_save = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'lab_filename
        '
        Me.lab_filename.BackColor = System.Drawing.SystemColors.Control
        Me.lab_filename.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_filename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_filename.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_filename.Location = New System.Drawing.Point(12, 57)
        Me.lab_filename.Name = "lab_filename"
        Me.lab_filename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_filename.Size = New System.Drawing.Size(664, 48)
        Me.lab_filename.TabIndex = 0
        Me.lab_filename.Text = "Label1"
        Me.lab_filename.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CB_ACCEPT
        '
        Me.CB_ACCEPT.BackColor = System.Drawing.SystemColors.Control
        Me.CB_ACCEPT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_ACCEPT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ACCEPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ACCEPT.Location = New System.Drawing.Point(258, 108)
        Me.CB_ACCEPT.Name = "CB_ACCEPT"
        Me.CB_ACCEPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_ACCEPT.Size = New System.Drawing.Size(184, 32)
        Me.CB_ACCEPT.TabIndex = 1
        Me.CB_ACCEPT.Text = "ACCEPT and Process"
        Me.CB_ACCEPT.UseVisualStyleBackColor = False
        '
        'LB_STRINGERSA
        '
        Me.LB_STRINGERSA.BackColor = System.Drawing.SystemColors.Control
        Me.LB_STRINGERSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_STRINGERSA.Font = New System.Drawing.Font("CityBlueprint", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.LB_STRINGERSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LB_STRINGERSA.Location = New System.Drawing.Point(136, 9)
        Me.LB_STRINGERSA.Name = "LB_STRINGERSA"
        Me.LB_STRINGERSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_STRINGERSA.Size = New System.Drawing.Size(432, 37)
        Me.LB_STRINGERSA.TabIndex = 2
        Me.LB_STRINGERSA.Text = "STRINGER"
        Me.LB_STRINGERSA.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cd_selectaccess
        '
        Me.cd_selectaccess.FileName = "ttt"
        '
        'form_convert_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(697, 141)
        Me.Controls.Add(Me.lab_filename)
        Me.Controls.Add(Me.CB_ACCEPT)
        Me.Controls.Add(Me.LB_STRINGERSA)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_convert_form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents cd_selectaccess As System.Windows.Forms.OpenFileDialog
	Friend WithEvents cd_selectaccess_save As System.Windows.Forms.SaveFileDialog
#End Region
End Class

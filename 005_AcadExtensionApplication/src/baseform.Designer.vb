<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class baseform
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
    Public WithEvents cb_symboldir As System.Windows.Forms.Button
    Public WithEvents cb_editsdb As System.Windows.Forms.Button
    Public WithEvents cb_convert As System.Windows.Forms.Button
    Public WithEvents lb_symdirect As System.Windows.Forms.Label
    Public WithEvents lb_stringerver As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(baseform))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cb_symboldir = New System.Windows.Forms.Button()
        Me.cb_editsdb = New System.Windows.Forms.Button()
        Me.cb_convert = New System.Windows.Forms.Button()
        Me.lb_symdirect = New System.Windows.Forms.Label()
        Me.lb_stringerver = New System.Windows.Forms.Label()
        Me.cd_selectaccessopen = New System.Windows.Forms.OpenFileDialog()
        Me.cd_selectaccesssave = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'cb_symboldir
        '
        Me.cb_symboldir.BackColor = System.Drawing.SystemColors.Control
        Me.cb_symboldir.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_symboldir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_symboldir.Location = New System.Drawing.Point(56, 90)
        Me.cb_symboldir.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cb_symboldir.Name = "cb_symboldir"
        Me.cb_symboldir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_symboldir.Size = New System.Drawing.Size(247, 31)
        Me.cb_symboldir.TabIndex = 2
        Me.cb_symboldir.Text = "Set Symbol Directory"
        Me.cb_symboldir.UseVisualStyleBackColor = False
        '
        'cb_editsdb
        '
        Me.cb_editsdb.BackColor = System.Drawing.SystemColors.Control
        Me.cb_editsdb.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_editsdb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_editsdb.Location = New System.Drawing.Point(56, 50)
        Me.cb_editsdb.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cb_editsdb.Name = "cb_editsdb"
        Me.cb_editsdb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_editsdb.Size = New System.Drawing.Size(247, 31)
        Me.cb_editsdb.TabIndex = 1
        Me.cb_editsdb.Text = "Edit Correlation File"
        Me.cb_editsdb.UseVisualStyleBackColor = False
        '
        'cb_convert
        '
        Me.cb_convert.BackColor = System.Drawing.SystemColors.Control
        Me.cb_convert.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_convert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_convert.Location = New System.Drawing.Point(56, 231)
        Me.cb_convert.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cb_convert.Name = "cb_convert"
        Me.cb_convert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_convert.Size = New System.Drawing.Size(247, 31)
        Me.cb_convert.TabIndex = 0
        Me.cb_convert.Text = "Convert LDD Key Description File"
        Me.cb_convert.UseVisualStyleBackColor = False
        Me.cb_convert.Visible = False
        '
        'lb_symdirect
        '
        Me.lb_symdirect.BackColor = System.Drawing.SystemColors.Control
        Me.lb_symdirect.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_symdirect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_symdirect.Location = New System.Drawing.Point(13, 129)
        Me.lb_symdirect.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_symdirect.Name = "lb_symdirect"
        Me.lb_symdirect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_symdirect.Size = New System.Drawing.Size(343, 50)
        Me.lb_symdirect.TabIndex = 4
        Me.lb_symdirect.Text = "Label1"
        Me.lb_symdirect.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lb_stringerver
        '
        Me.lb_stringerver.BackColor = System.Drawing.SystemColors.Control
        Me.lb_stringerver.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_stringerver.Font = New System.Drawing.Font("CityBlueprint", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lb_stringerver.ForeColor = System.Drawing.Color.Blue
        Me.lb_stringerver.Location = New System.Drawing.Point(32, 10)
        Me.lb_stringerver.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lb_stringerver.Name = "lb_stringerver"
        Me.lb_stringerver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_stringerver.Size = New System.Drawing.Size(300, 41)
        Me.lb_stringerver.TabIndex = 3
        Me.lb_stringerver.Text = "STRINGER SA 1.2"
        Me.lb_stringerver.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cd_selectaccessopen
        '
        Me.cd_selectaccessopen.FileName = "OpenFileDialog1"
        '
        'baseform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(333, 152)
        Me.Controls.Add(Me.cb_symboldir)
        Me.Controls.Add(Me.cb_editsdb)
        Me.Controls.Add(Me.cb_convert)
        Me.Controls.Add(Me.lb_symdirect)
        Me.Controls.Add(Me.lb_stringerver)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "baseform"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Stringer SA"
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents cd_selectaccessopen As System.Windows.Forms.OpenFileDialog
	Friend WithEvents cd_selectaccesssave As System.Windows.Forms.SaveFileDialog
#End Region
End Class

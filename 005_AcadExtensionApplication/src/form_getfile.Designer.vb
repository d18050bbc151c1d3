Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class form_getfile
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public cd_getfilenameOpen As System.Windows.Forms.OpenFileDialog
	Public cd_getfilenameSave As System.Windows.Forms.SaveFileDialog
	Public cd_getfilenameFont As System.Windows.Forms.FontDialog
	Public cd_getfilenameColor As System.Windows.Forms.ColorDialog
	Public cd_getfilenamePrint As System.Windows.Forms.PrintDialog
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
	Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_getfile))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cd_getfilenameOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cd_getfilenameSave = New System.Windows.Forms.SaveFileDialog()
        Me.cd_getfilenameFont = New System.Windows.Forms.FontDialog()
        Me.cd_getfilenameColor = New System.Windows.Forms.ColorDialog()
        Me.cd_getfilenamePrint = New System.Windows.Forms.PrintDialog()
        Me.SuspendLayout()
        '
        'form_getfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(312, 206)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "form_getfile"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Select 12da File"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

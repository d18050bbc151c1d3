<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_makepoints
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
	Public WithEvents CommandButton1 As System.Windows.Forms.Button
    Public WithEvents CommandButton2 As System.Windows.Forms.Button
    Public WithEvents tb_elevation As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_makepoints))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.CommandButton2 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.ob_elevaton_from_surface = New System.Windows.Forms.RadioButton()
        Me.ob_elevfixed = New System.Windows.Forms.RadioButton()
        Me.ob_elevprompt = New System.Windows.Forms.RadioButton()
        Me.ob_elevobject = New System.Windows.Forms.RadioButton()
        Me.tb_elevation = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.tb_description = New System.Windows.Forms.ComboBox()
        Me.ob_descrset = New System.Windows.Forms.RadioButton()
        Me.ob_descrprompt = New System.Windows.Forms.RadioButton()
        Me.TextBox_startnumber = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(242, 71)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 24)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "NASN"
        Me.ToolTip1.SetToolTip(Me.Button1, "Find Next Available String Number for Code")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(214, 300)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(109, 24)
        Me.CommandButton1.TabIndex = 0
        Me.CommandButton1.Text = "Pick Point"
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'CommandButton2
        '
        Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton2.Location = New System.Drawing.Point(16, 300)
        Me.CommandButton2.Name = "CommandButton2"
        Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton2.Size = New System.Drawing.Size(88, 24)
        Me.CommandButton2.TabIndex = 1
        Me.CommandButton2.Text = "Exit"
        Me.CommandButton2.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.ob_elevaton_from_surface)
        Me.Frame1.Controls.Add(Me.ob_elevfixed)
        Me.Frame1.Controls.Add(Me.ob_elevprompt)
        Me.Frame1.Controls.Add(Me.ob_elevobject)
        Me.Frame1.Controls.Add(Me.tb_elevation)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 120)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(307, 143)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Elevation Settings"
        '
        'ob_elevaton_from_surface
        '
        Me.ob_elevaton_from_surface.AutoSize = True
        Me.ob_elevaton_from_surface.Location = New System.Drawing.Point(19, 96)
        Me.ob_elevaton_from_surface.Name = "ob_elevaton_from_surface"
        Me.ob_elevaton_from_surface.Size = New System.Drawing.Size(194, 18)
        Me.ob_elevaton_from_surface.TabIndex = 7
        Me.ob_elevaton_from_surface.Text = "Get Elevation from Current Surface"
        Me.ob_elevaton_from_surface.UseVisualStyleBackColor = True
        '
        'ob_elevfixed
        '
        Me.ob_elevfixed.AutoSize = True
        Me.ob_elevfixed.Location = New System.Drawing.Point(19, 72)
        Me.ob_elevfixed.Name = "ob_elevfixed"
        Me.ob_elevfixed.Size = New System.Drawing.Size(119, 18)
        Me.ob_elevfixed.TabIndex = 6
        Me.ob_elevfixed.Text = "Use Fixed Elevation"
        Me.ob_elevfixed.UseVisualStyleBackColor = True
        '
        'ob_elevprompt
        '
        Me.ob_elevprompt.AutoSize = True
        Me.ob_elevprompt.Location = New System.Drawing.Point(19, 50)
        Me.ob_elevprompt.Name = "ob_elevprompt"
        Me.ob_elevprompt.Size = New System.Drawing.Size(121, 18)
        Me.ob_elevprompt.TabIndex = 5
        Me.ob_elevprompt.Text = "Prompt for Elevation"
        Me.ob_elevprompt.UseVisualStyleBackColor = True
        '
        'ob_elevobject
        '
        Me.ob_elevobject.AutoSize = True
        Me.ob_elevobject.Checked = True
        Me.ob_elevobject.Location = New System.Drawing.Point(19, 26)
        Me.ob_elevobject.Name = "ob_elevobject"
        Me.ob_elevobject.Size = New System.Drawing.Size(174, 18)
        Me.ob_elevobject.TabIndex = 4
        Me.ob_elevobject.TabStop = True
        Me.ob_elevobject.Text = "Use Elevation of Selected Point"
        Me.ob_elevobject.UseVisualStyleBackColor = True
        '
        'tb_elevation
        '
        Me.tb_elevation.AcceptsReturn = True
        Me.tb_elevation.BackColor = System.Drawing.SystemColors.Window
        Me.tb_elevation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_elevation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_elevation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_elevation.Location = New System.Drawing.Point(198, 69)
        Me.tb_elevation.MaxLength = 0
        Me.tb_elevation.Name = "tb_elevation"
        Me.tb_elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_elevation.Size = New System.Drawing.Size(97, 20)
        Me.tb_elevation.TabIndex = 3
        Me.tb_elevation.Visible = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.tb_description)
        Me.Frame2.Controls.Add(Me.Button1)
        Me.Frame2.Controls.Add(Me.ob_descrset)
        Me.Frame2.Controls.Add(Me.ob_descrprompt)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(16, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(307, 104)
        Me.Frame2.TabIndex = 3
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Description Settings"
        '
        'tb_description
        '
        Me.tb_description.FormattingEnabled = True
        Me.tb_description.Location = New System.Drawing.Point(23, 71)
        Me.tb_description.Name = "tb_description"
        Me.tb_description.Size = New System.Drawing.Size(203, 22)
        Me.tb_description.TabIndex = 5
        '
        'ob_descrset
        '
        Me.ob_descrset.AutoSize = True
        Me.ob_descrset.Location = New System.Drawing.Point(23, 48)
        Me.ob_descrset.Name = "ob_descrset"
        Me.ob_descrset.Size = New System.Drawing.Size(130, 18)
        Me.ob_descrset.TabIndex = 3
        Me.ob_descrset.Text = "Use Fixed Description"
        Me.ob_descrset.UseVisualStyleBackColor = True
        '
        'ob_descrprompt
        '
        Me.ob_descrprompt.AutoSize = True
        Me.ob_descrprompt.Checked = True
        Me.ob_descrprompt.Location = New System.Drawing.Point(23, 24)
        Me.ob_descrprompt.Name = "ob_descrprompt"
        Me.ob_descrprompt.Size = New System.Drawing.Size(138, 18)
        Me.ob_descrprompt.TabIndex = 2
        Me.ob_descrprompt.TabStop = True
        Me.ob_descrprompt.Text = "Prompt for Descriptions"
        Me.ob_descrprompt.UseVisualStyleBackColor = True
        '
        'TextBox_startnumber
        '
        Me.TextBox_startnumber.Location = New System.Drawing.Point(214, 269)
        Me.TextBox_startnumber.Name = "TextBox_startnumber"
        Me.TextBox_startnumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox_startnumber.Size = New System.Drawing.Size(109, 21)
        Me.TextBox_startnumber.TabIndex = 8
        Me.TextBox_startnumber.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 272)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Next Point Number"
        '
        'form_makepoints
        '
        Me.AcceptButton = Me.CommandButton2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(335, 336)
        Me.Controls.Add(Me.TextBox_startnumber)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.CommandButton2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_makepoints"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ob_descrset As System.Windows.Forms.RadioButton
    Friend WithEvents ob_descrprompt As System.Windows.Forms.RadioButton
    Friend WithEvents ob_elevfixed As System.Windows.Forms.RadioButton
    Friend WithEvents ob_elevprompt As System.Windows.Forms.RadioButton
    Friend WithEvents ob_elevobject As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_startnumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents tb_description As System.Windows.Forms.ComboBox
    Friend WithEvents ob_elevaton_from_surface As System.Windows.Forms.RadioButton
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class form_splitdistance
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents lab5to10 As System.Windows.Forms.Label
	Public WithEvents Lablessthan5 As System.Windows.Forms.Label
	Public WithEvents Lab10to20 As System.Windows.Forms.Label
	Public WithEvents Lab20to30 As System.Windows.Forms.Label
	Public WithEvents Lab30to40 As System.Windows.Forms.Label
	Public WithEvents Labmorethan40 As System.Windows.Forms.Label
    Public WithEvents Tb_maxdist As TextBox
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents CommandButton1 As System.Windows.Forms.Button
	Public WithEvents OptionButton1 As System.Windows.Forms.RadioButton
	Public WithEvents OptionButton2 As System.Windows.Forms.RadioButton
	Public WithEvents OptionButton3 As System.Windows.Forms.RadioButton
	Public WithEvents OptionButton4 As System.Windows.Forms.RadioButton
	Public WithEvents OptionButton5 As System.Windows.Forms.RadioButton
	Public WithEvents OptionButton6 As System.Windows.Forms.RadioButton
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_splitdistance))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lab5to10 = New System.Windows.Forms.Label()
        Me.Lablessthan5 = New System.Windows.Forms.Label()
        Me.Lab10to20 = New System.Windows.Forms.Label()
        Me.Lab20to30 = New System.Windows.Forms.Label()
        Me.Lab30to40 = New System.Windows.Forms.Label()
        Me.Labmorethan40 = New System.Windows.Forms.Label()
        Me.Tb_maxdist = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.OptionButton1 = New System.Windows.Forms.RadioButton()
        Me.OptionButton2 = New System.Windows.Forms.RadioButton()
        Me.OptionButton3 = New System.Windows.Forms.RadioButton()
        Me.OptionButton4 = New System.Windows.Forms.RadioButton()
        Me.OptionButton5 = New System.Windows.Forms.RadioButton()
        Me.OptionButton6 = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "<5 metres"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "5 to 10 metres"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(96, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "10 to 20 metres"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(16, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "20 to 30 metres"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(16, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "30 to 40 metres"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(16, 144)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "> 40 metres"
        '
        'lab5to10
        '
        Me.lab5to10.BackColor = System.Drawing.SystemColors.Control
        Me.lab5to10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab5to10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab5to10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab5to10.Location = New System.Drawing.Point(147, 51)
        Me.lab5to10.Name = "lab5to10"
        Me.lab5to10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab5to10.Size = New System.Drawing.Size(54, 19)
        Me.lab5to10.TabIndex = 6
        Me.lab5to10.Text = "5 to10"
        Me.lab5to10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lablessthan5
        '
        Me.Lablessthan5.BackColor = System.Drawing.SystemColors.Control
        Me.Lablessthan5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lablessthan5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lablessthan5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lablessthan5.Location = New System.Drawing.Point(147, 27)
        Me.Lablessthan5.Name = "Lablessthan5"
        Me.Lablessthan5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lablessthan5.Size = New System.Drawing.Size(54, 19)
        Me.Lablessthan5.TabIndex = 7
        Me.Lablessthan5.Text = "<5"
        Me.Lablessthan5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lab10to20
        '
        Me.Lab10to20.BackColor = System.Drawing.SystemColors.Control
        Me.Lab10to20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab10to20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab10to20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab10to20.Location = New System.Drawing.Point(147, 75)
        Me.Lab10to20.Name = "Lab10to20"
        Me.Lab10to20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lab10to20.Size = New System.Drawing.Size(54, 19)
        Me.Lab10to20.TabIndex = 8
        Me.Lab10to20.Text = "10 to 20"
        Me.Lab10to20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lab20to30
        '
        Me.Lab20to30.BackColor = System.Drawing.SystemColors.Control
        Me.Lab20to30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab20to30.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab20to30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab20to30.Location = New System.Drawing.Point(147, 99)
        Me.Lab20to30.Name = "Lab20to30"
        Me.Lab20to30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lab20to30.Size = New System.Drawing.Size(54, 19)
        Me.Lab20to30.TabIndex = 9
        Me.Lab20to30.Text = "20 to 30"
        Me.Lab20to30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lab30to40
        '
        Me.Lab30to40.BackColor = System.Drawing.SystemColors.Control
        Me.Lab30to40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab30to40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab30to40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab30to40.Location = New System.Drawing.Point(147, 123)
        Me.Lab30to40.Name = "Lab30to40"
        Me.Lab30to40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lab30to40.Size = New System.Drawing.Size(54, 19)
        Me.Lab30to40.TabIndex = 10
        Me.Lab30to40.Text = "30 to 40"
        Me.Lab30to40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Labmorethan40
        '
        Me.Labmorethan40.BackColor = System.Drawing.SystemColors.Control
        Me.Labmorethan40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labmorethan40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labmorethan40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Labmorethan40.Location = New System.Drawing.Point(147, 147)
        Me.Labmorethan40.Name = "Labmorethan40"
        Me.Labmorethan40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labmorethan40.Size = New System.Drawing.Size(54, 19)
        Me.Labmorethan40.TabIndex = 11
        Me.Labmorethan40.Text = "> 40"
        Me.Labmorethan40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Tb_maxdist
        '
        Me.Tb_maxdist.AcceptsReturn = True
        Me.Tb_maxdist.BackColor = System.Drawing.SystemColors.Window
        Me.Tb_maxdist.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tb_maxdist.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tb_maxdist.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tb_maxdist.Location = New System.Drawing.Point(150, 173)
        Me.Tb_maxdist.MaxLength = 0
        Me.Tb_maxdist.Name = "Tb_maxdist"
        Me.Tb_maxdist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tb_maxdist.Size = New System.Drawing.Size(40, 20)
        Me.Tb_maxdist.TabIndex = 12
        Me.Tb_maxdist.Text = "50"
        Me.Tb_maxdist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(16, 176)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(128, 16)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Max Distance to Use"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(308, 168)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(56, 24)
        Me.CommandButton1.TabIndex = 14
        Me.CommandButton1.Text = "OK"
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'OptionButton1
        '
        Me.OptionButton1.BackColor = System.Drawing.SystemColors.Control
        Me.OptionButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionButton1.Location = New System.Drawing.Point(260, 24)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionButton1.Size = New System.Drawing.Size(103, 20)
        Me.OptionButton1.TabIndex = 15
        Me.OptionButton1.TabStop = True
        Me.OptionButton1.Text = "Use 5 metres"
        Me.OptionButton1.UseVisualStyleBackColor = False
        '
        'OptionButton2
        '
        Me.OptionButton2.BackColor = System.Drawing.SystemColors.Control
        Me.OptionButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionButton2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionButton2.Location = New System.Drawing.Point(260, 48)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionButton2.Size = New System.Drawing.Size(103, 20)
        Me.OptionButton2.TabIndex = 16
        Me.OptionButton2.TabStop = True
        Me.OptionButton2.Text = "Use 10 metres"
        Me.OptionButton2.UseVisualStyleBackColor = False
        '
        'OptionButton3
        '
        Me.OptionButton3.BackColor = System.Drawing.SystemColors.Control
        Me.OptionButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionButton3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionButton3.Location = New System.Drawing.Point(260, 72)
        Me.OptionButton3.Name = "OptionButton3"
        Me.OptionButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionButton3.Size = New System.Drawing.Size(103, 20)
        Me.OptionButton3.TabIndex = 17
        Me.OptionButton3.TabStop = True
        Me.OptionButton3.Text = "Use 20 metres"
        Me.OptionButton3.UseVisualStyleBackColor = False
        '
        'OptionButton4
        '
        Me.OptionButton4.BackColor = System.Drawing.SystemColors.Control
        Me.OptionButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionButton4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionButton4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionButton4.Location = New System.Drawing.Point(260, 96)
        Me.OptionButton4.Name = "OptionButton4"
        Me.OptionButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionButton4.Size = New System.Drawing.Size(103, 20)
        Me.OptionButton4.TabIndex = 18
        Me.OptionButton4.TabStop = True
        Me.OptionButton4.Text = "Use 30 metres"
        Me.OptionButton4.UseVisualStyleBackColor = False
        '
        'OptionButton5
        '
        Me.OptionButton5.BackColor = System.Drawing.SystemColors.Control
        Me.OptionButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionButton5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionButton5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionButton5.Location = New System.Drawing.Point(260, 120)
        Me.OptionButton5.Name = "OptionButton5"
        Me.OptionButton5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionButton5.Size = New System.Drawing.Size(103, 20)
        Me.OptionButton5.TabIndex = 19
        Me.OptionButton5.TabStop = True
        Me.OptionButton5.Text = "Use 40 metres"
        Me.OptionButton5.UseVisualStyleBackColor = False
        '
        'OptionButton6
        '
        Me.OptionButton6.BackColor = System.Drawing.SystemColors.Control
        Me.OptionButton6.Checked = True
        Me.OptionButton6.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionButton6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionButton6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionButton6.Location = New System.Drawing.Point(260, 144)
        Me.OptionButton6.Name = "OptionButton6"
        Me.OptionButton6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionButton6.Size = New System.Drawing.Size(103, 20)
        Me.OptionButton6.TabIndex = 20
        Me.OptionButton6.TabStop = True
        Me.OptionButton6.Text = "Use 50 metres"
        Me.OptionButton6.UseVisualStyleBackColor = False
        '
        'form_splitdistance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(375, 198)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lab5to10)
        Me.Controls.Add(Me.Lablessthan5)
        Me.Controls.Add(Me.Lab10to20)
        Me.Controls.Add(Me.Lab20to30)
        Me.Controls.Add(Me.Lab30to40)
        Me.Controls.Add(Me.Labmorethan40)
        Me.Controls.Add(Me.Tb_maxdist)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.OptionButton1)
        Me.Controls.Add(Me.OptionButton2)
        Me.Controls.Add(Me.OptionButton3)
        Me.Controls.Add(Me.OptionButton4)
        Me.Controls.Add(Me.OptionButton5)
        Me.Controls.Add(Me.OptionButton6)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 16)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_splitdistance"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Split String Codes Based on Separation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fm_repcode
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cb_okay As System.Windows.Forms.Button
    Public WithEvents tb_pointdesc As System.Windows.Forms.TextBox
    Public WithEvents lb_code As System.Windows.Forms.Label
    Public WithEvents LB_STRINGERSA As System.Windows.Forms.Label
    Public WithEvents lb_pointnum As System.Windows.Forms.Label
    Public WithEvents lb_pointnumber As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents tb_currentcode As System.Windows.Forms.TextBox
    Public WithEvents CB_SCANFOR As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fm_repcode))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cb_okay = New System.Windows.Forms.Button()
        Me.tb_pointdesc = New System.Windows.Forms.TextBox()
        Me.lb_code = New System.Windows.Forms.Label()
        Me.LB_STRINGERSA = New System.Windows.Forms.Label()
        Me.lb_pointnum = New System.Windows.Forms.Label()
        Me.lb_pointnumber = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tb_currentcode = New System.Windows.Forms.TextBox()
        Me.CB_SCANFOR = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cb_okay
        '
        Me.cb_okay.BackColor = System.Drawing.SystemColors.Control
        Me.cb_okay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_okay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_okay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_okay.Location = New System.Drawing.Point(200, 128)
        Me.cb_okay.Name = "cb_okay"
        Me.cb_okay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_okay.Size = New System.Drawing.Size(124, 27)
        Me.cb_okay.TabIndex = 3
        Me.cb_okay.Text = "Cancel"
        Me.cb_okay.UseVisualStyleBackColor = False
        '
        'tb_pointdesc
        '
        Me.tb_pointdesc.AcceptsReturn = True
        Me.tb_pointdesc.BackColor = System.Drawing.SystemColors.Window
        Me.tb_pointdesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_pointdesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_pointdesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_pointdesc.Location = New System.Drawing.Point(219, 96)
        Me.tb_pointdesc.MaxLength = 0
        Me.tb_pointdesc.Name = "tb_pointdesc"
        Me.tb_pointdesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_pointdesc.Size = New System.Drawing.Size(104, 23)
        Me.tb_pointdesc.TabIndex = 1
        '
        'lb_code
        '
        Me.lb_code.BackColor = System.Drawing.SystemColors.Control
        Me.lb_code.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_code.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_code.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_code.Location = New System.Drawing.Point(8, 96)
        Me.lb_code.Name = "lb_code"
        Me.lb_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_code.Size = New System.Drawing.Size(205, 24)
        Me.lb_code.TabIndex = 2
        Me.lb_code.Text = "Enter New Code"
        '
        'LB_STRINGERSA
        '
        Me.LB_STRINGERSA.BackColor = System.Drawing.SystemColors.Control
        Me.LB_STRINGERSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_STRINGERSA.Font = New System.Drawing.Font("CityBlueprint", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.LB_STRINGERSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LB_STRINGERSA.Location = New System.Drawing.Point(112, 0)
        Me.LB_STRINGERSA.Name = "LB_STRINGERSA"
        Me.LB_STRINGERSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_STRINGERSA.Size = New System.Drawing.Size(112, 30)
        Me.LB_STRINGERSA.TabIndex = 4
        Me.LB_STRINGERSA.Text = "STRINGER"
        Me.LB_STRINGERSA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb_pointnum
        '
        Me.lb_pointnum.BackColor = System.Drawing.SystemColors.Control
        Me.lb_pointnum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_pointnum.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_pointnum.Location = New System.Drawing.Point(97, 32)
        Me.lb_pointnum.Name = "lb_pointnum"
        Me.lb_pointnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_pointnum.Size = New System.Drawing.Size(128, 24)
        Me.lb_pointnum.TabIndex = 5
        Me.lb_pointnum.Text = "Point Number"
        Me.lb_pointnum.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb_pointnumber
        '
        Me.lb_pointnumber.BackColor = System.Drawing.SystemColors.Control
        Me.lb_pointnumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_pointnumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_pointnumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb_pointnumber.Location = New System.Drawing.Point(8, 32)
        Me.lb_pointnumber.Name = "lb_pointnumber"
        Me.lb_pointnumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_pointnumber.Size = New System.Drawing.Size(104, 20)
        Me.lb_pointnumber.TabIndex = 6
        Me.lb_pointnumber.Text = "Point Number"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(205, 24)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Code to Replace"
        '
        'tb_currentcode
        '
        Me.tb_currentcode.AcceptsReturn = True
        Me.tb_currentcode.BackColor = System.Drawing.SystemColors.Window
        Me.tb_currentcode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_currentcode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_currentcode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_currentcode.Location = New System.Drawing.Point(219, 64)
        Me.tb_currentcode.MaxLength = 0
        Me.tb_currentcode.Name = "tb_currentcode"
        Me.tb_currentcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_currentcode.Size = New System.Drawing.Size(104, 23)
        Me.tb_currentcode.TabIndex = 0
        '
        'CB_SCANFOR
        '
        Me.CB_SCANFOR.BackColor = System.Drawing.SystemColors.Control
        Me.CB_SCANFOR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_SCANFOR.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_SCANFOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_SCANFOR.Location = New System.Drawing.Point(8, 128)
        Me.CB_SCANFOR.Name = "CB_SCANFOR"
        Me.CB_SCANFOR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_SCANFOR.Size = New System.Drawing.Size(186, 27)
        Me.CB_SCANFOR.TabIndex = 8
        Me.CB_SCANFOR.Text = "Unique String Num"
        Me.CB_SCANFOR.UseVisualStyleBackColor = False
        Me.CB_SCANFOR.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(200, 161)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(124, 27)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Check All PTS"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(8, 161)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(186, 27)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Check Some PTS"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'fm_repcode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(335, 193)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cb_okay)
        Me.Controls.Add(Me.tb_pointdesc)
        Me.Controls.Add(Me.lb_code)
        Me.Controls.Add(Me.LB_STRINGERSA)
        Me.Controls.Add(Me.lb_pointnum)
        Me.Controls.Add(Me.lb_pointnumber)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tb_currentcode)
        Me.Controls.Add(Me.CB_SCANFOR)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fm_repcode"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
End Class

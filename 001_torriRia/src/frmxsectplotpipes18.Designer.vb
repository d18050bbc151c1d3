<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmxsectplotpipes18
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPipeLayer = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.txtDTextHeight = New System.Windows.Forms.TextBox()
        Me.chkPlotInvertRL = New System.Windows.Forms.CheckBox()
        Me.chkPlotDescription = New System.Windows.Forms.CheckBox()
        Me.chkPlotDiameter = New System.Windows.Forms.CheckBox()
        Me.chkPlotPipes = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboPipeLayer)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cboTextLayer)
        Me.GroupBox1.Controls.Add(Me.cboTextStyle)
        Me.GroupBox1.Controls.Add(Me.txtDTextHeight)
        Me.GroupBox1.Controls.Add(Me.chkPlotInvertRL)
        Me.GroupBox1.Controls.Add(Me.chkPlotDescription)
        Me.GroupBox1.Controls.Add(Me.chkPlotDiameter)
        Me.GroupBox1.Controls.Add(Me.chkPlotPipes)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(358, 179)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 151)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Pipe Layer"
        '
        'cboPipeLayer
        '
        Me.cboPipeLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboPipeLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPipeLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPipeLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPipeLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPipeLayer.Location = New System.Drawing.Point(116, 147)
        Me.cboPipeLayer.Name = "cboPipeLayer"
        Me.cboPipeLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPipeLayer.Size = New System.Drawing.Size(236, 21)
        Me.cboPipeLayer.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(6, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Text Layer"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(6, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Text Style"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(6, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Text Height"
        '
        'cboTextLayer
        '
        Me.cboTextLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextLayer.Location = New System.Drawing.Point(116, 72)
        Me.cboTextLayer.Name = "cboTextLayer"
        Me.cboTextLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextLayer.Size = New System.Drawing.Size(236, 21)
        Me.cboTextLayer.TabIndex = 13
        '
        'cboTextStyle
        '
        Me.cboTextStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboTextStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTextStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTextStyle.Location = New System.Drawing.Point(116, 96)
        Me.cboTextStyle.Name = "cboTextStyle"
        Me.cboTextStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTextStyle.Size = New System.Drawing.Size(96, 21)
        Me.cboTextStyle.TabIndex = 14
        '
        'txtDTextHeight
        '
        Me.txtDTextHeight.AcceptsReturn = True
        Me.txtDTextHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDTextHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDTextHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDTextHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDTextHeight.Location = New System.Drawing.Point(116, 120)
        Me.txtDTextHeight.MaxLength = 0
        Me.txtDTextHeight.Name = "txtDTextHeight"
        Me.txtDTextHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDTextHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDTextHeight.TabIndex = 15
        '
        'chkPlotInvertRL
        '
        Me.chkPlotInvertRL.AutoSize = True
        Me.chkPlotInvertRL.Location = New System.Drawing.Point(122, 42)
        Me.chkPlotInvertRL.Name = "chkPlotInvertRL"
        Me.chkPlotInvertRL.Size = New System.Drawing.Size(91, 17)
        Me.chkPlotInvertRL.TabIndex = 3
        Me.chkPlotInvertRL.Text = "Plot Invert RL"
        Me.chkPlotInvertRL.UseVisualStyleBackColor = True
        '
        'chkPlotDescription
        '
        Me.chkPlotDescription.AutoSize = True
        Me.chkPlotDescription.Location = New System.Drawing.Point(122, 19)
        Me.chkPlotDescription.Name = "chkPlotDescription"
        Me.chkPlotDescription.Size = New System.Drawing.Size(100, 17)
        Me.chkPlotDescription.TabIndex = 2
        Me.chkPlotDescription.Text = "Plot Description"
        Me.chkPlotDescription.UseVisualStyleBackColor = True
        '
        'chkPlotDiameter
        '
        Me.chkPlotDiameter.AutoSize = True
        Me.chkPlotDiameter.Location = New System.Drawing.Point(6, 42)
        Me.chkPlotDiameter.Name = "chkPlotDiameter"
        Me.chkPlotDiameter.Size = New System.Drawing.Size(89, 17)
        Me.chkPlotDiameter.TabIndex = 1
        Me.chkPlotDiameter.Text = "Plot Diameter"
        Me.chkPlotDiameter.UseVisualStyleBackColor = True
        '
        'chkPlotPipes
        '
        Me.chkPlotPipes.AutoSize = True
        Me.chkPlotPipes.Location = New System.Drawing.Point(6, 19)
        Me.chkPlotPipes.Name = "chkPlotPipes"
        Me.chkPlotPipes.Size = New System.Drawing.Size(73, 17)
        Me.chkPlotPipes.TabIndex = 0
        Me.chkPlotPipes.Text = "Plot Pipes"
        Me.chkPlotPipes.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(162, 197)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(96, 27)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(266, 197)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(104, 27)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'txtIDrawingID
        '
        Me.txtIDrawingID.Location = New System.Drawing.Point(467, 482)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(93, 20)
        Me.txtIDrawingID.TabIndex = 5
        Me.txtIDrawingID.Visible = False
        '
        'frmxsectplotpipes18
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(379, 233)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmxsectplotpipes18"
        Me.Text = "Plot Pipes"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPlotInvertRL As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotDiameter As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotPipes As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cboPipeLayer As System.Windows.Forms.ComboBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents cboTextLayer As System.Windows.Forms.ComboBox
    Public WithEvents cboTextStyle As System.Windows.Forms.ComboBox
    Public WithEvents txtDTextHeight As System.Windows.Forms.TextBox
End Class

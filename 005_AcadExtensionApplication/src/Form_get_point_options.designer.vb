<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_get_point_options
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_get_point_options))
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.ob_renumber = New System.Windows.Forms.RadioButton
        Me.ob_overwrite = New System.Windows.Forms.RadioButton
        Me.tb_seqfrom = New System.Windows.Forms.TextBox
        Me.tb_offsetamount = New System.Windows.Forms.TextBox
        Me.cb_cancel = New System.Windows.Forms.Button
        Me.cb_ok = New System.Windows.Forms.Button
        Me.LAB_RTAFILENAME = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(12, 154)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(129, 17)
        Me.Check1.TabIndex = 20
        Me.Check1.Text = "Create Error Ellipses"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'ob_renumber
        '
        Me.ob_renumber.BackColor = System.Drawing.SystemColors.Control
        Me.ob_renumber.Checked = True
        Me.ob_renumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.ob_renumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ob_renumber.Location = New System.Drawing.Point(324, 102)
        Me.ob_renumber.Name = "ob_renumber"
        Me.ob_renumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ob_renumber.Size = New System.Drawing.Size(129, 17)
        Me.ob_renumber.TabIndex = 18
        Me.ob_renumber.TabStop = True
        Me.ob_renumber.Text = "Renumber"
        Me.ob_renumber.UseVisualStyleBackColor = False
        '
        'ob_overwrite
        '
        Me.ob_overwrite.BackColor = System.Drawing.SystemColors.Control
        Me.ob_overwrite.Cursor = System.Windows.Forms.Cursors.Default
        Me.ob_overwrite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ob_overwrite.Location = New System.Drawing.Point(324, 126)
        Me.ob_overwrite.Name = "ob_overwrite"
        Me.ob_overwrite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ob_overwrite.Size = New System.Drawing.Size(129, 17)
        Me.ob_overwrite.TabIndex = 17
        Me.ob_overwrite.TabStop = True
        Me.ob_overwrite.Text = "Overwrite"
        Me.ob_overwrite.UseVisualStyleBackColor = False
        '
        'tb_seqfrom
        '
        Me.tb_seqfrom.AcceptsReturn = True
        Me.tb_seqfrom.BackColor = System.Drawing.SystemColors.Control
        Me.tb_seqfrom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_seqfrom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_seqfrom.Location = New System.Drawing.Point(364, 74)
        Me.tb_seqfrom.MaxLength = 0
        Me.tb_seqfrom.Name = "tb_seqfrom"
        Me.tb_seqfrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_seqfrom.Size = New System.Drawing.Size(89, 20)
        Me.tb_seqfrom.TabIndex = 15
        Me.tb_seqfrom.Text = "12000"
        '
        'tb_offsetamount
        '
        Me.tb_offsetamount.AcceptsReturn = True
        Me.tb_offsetamount.BackColor = System.Drawing.SystemColors.Control
        Me.tb_offsetamount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_offsetamount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_offsetamount.Location = New System.Drawing.Point(364, 33)
        Me.tb_offsetamount.MaxLength = 0
        Me.tb_offsetamount.Name = "tb_offsetamount"
        Me.tb_offsetamount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_offsetamount.Size = New System.Drawing.Size(89, 20)
        Me.tb_offsetamount.TabIndex = 13
        Me.tb_offsetamount.Text = "0"
        '
        'cb_cancel
        '
        Me.cb_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.cb_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_cancel.Location = New System.Drawing.Point(314, 149)
        Me.cb_cancel.Name = "cb_cancel"
        Me.cb_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_cancel.Size = New System.Drawing.Size(57, 25)
        Me.cb_cancel.TabIndex = 12
        Me.cb_cancel.Text = "Cancel"
        Me.cb_cancel.UseVisualStyleBackColor = False
        '
        'cb_ok
        '
        Me.cb_ok.BackColor = System.Drawing.SystemColors.Control
        Me.cb_ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_ok.Location = New System.Drawing.Point(396, 149)
        Me.cb_ok.Name = "cb_ok"
        Me.cb_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_ok.Size = New System.Drawing.Size(57, 25)
        Me.cb_ok.TabIndex = 11
        Me.cb_ok.Text = "Proceed"
        Me.cb_ok.UseVisualStyleBackColor = False
        '
        'LAB_RTAFILENAME
        '
        Me.LAB_RTAFILENAME.BackColor = System.Drawing.SystemColors.Control
        Me.LAB_RTAFILENAME.Cursor = System.Windows.Forms.Cursors.Default
        Me.LAB_RTAFILENAME.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LAB_RTAFILENAME.Location = New System.Drawing.Point(12, 9)
        Me.LAB_RTAFILENAME.Name = "LAB_RTAFILENAME"
        Me.LAB_RTAFILENAME.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LAB_RTAFILENAME.Size = New System.Drawing.Size(441, 17)
        Me.LAB_RTAFILENAME.TabIndex = 21
        Me.LAB_RTAFILENAME.Text = "Label4"
        Me.LAB_RTAFILENAME.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(217, 33)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "What to do when the Point Number already exists"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(345, 41)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Number to Start Sequencing from for Duplicate Numbers"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(337, 41)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "How much to add to Raw Field Number for Autocad Point (0 to use field number)"
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(160, 154)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(137, 17)
        Me.Check2.TabIndex = 22
        Me.Check2.Text = "Create Point Group"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Form_get_point_options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 179)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.ob_renumber)
        Me.Controls.Add(Me.ob_overwrite)
        Me.Controls.Add(Me.tb_seqfrom)
        Me.Controls.Add(Me.tb_offsetamount)
        Me.Controls.Add(Me.cb_cancel)
        Me.Controls.Add(Me.cb_ok)
        Me.Controls.Add(Me.LAB_RTAFILENAME)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_get_point_options"
        Me.Text = "Import Points"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents ob_renumber As System.Windows.Forms.RadioButton
    Public WithEvents ob_overwrite As System.Windows.Forms.RadioButton
    Public WithEvents tb_seqfrom As System.Windows.Forms.TextBox
    Public WithEvents tb_offsetamount As System.Windows.Forms.TextBox
    Public WithEvents cb_cancel As System.Windows.Forms.Button
    Public WithEvents cb_ok As System.Windows.Forms.Button
    Public WithEvents LAB_RTAFILENAME As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
End Class

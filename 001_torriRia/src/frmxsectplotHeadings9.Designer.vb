<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmxsectplotHeadings9
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.optLeftJustify = New System.Windows.Forms.RadioButton()
        Me.optCentre = New System.Windows.Forms.RadioButton()
        Me.optRightJustify = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtDHeadingBoxLength = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkRotateHeadingText = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtdframeGap = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDOffsetFromBorder = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboAlternateBlock = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboheadingblock = New System.Windows.Forms.ComboBox()
        Me.chkShowHeadings = New System.Windows.Forms.CheckBox()
        Me.CommandButton3 = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(234, 348)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(72, 27)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'optLeftJustify
        '
        Me.optLeftJustify.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftJustify.Checked = True
        Me.optLeftJustify.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftJustify.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftJustify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLeftJustify.Location = New System.Drawing.Point(7, 19)
        Me.optLeftJustify.Name = "optLeftJustify"
        Me.optLeftJustify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftJustify.Size = New System.Drawing.Size(104, 24)
        Me.optLeftJustify.TabIndex = 0
        Me.optLeftJustify.TabStop = True
        Me.optLeftJustify.Text = "Left"
        Me.optLeftJustify.UseVisualStyleBackColor = False
        '
        'optCentre
        '
        Me.optCentre.BackColor = System.Drawing.SystemColors.Control
        Me.optCentre.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCentre.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCentre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCentre.Location = New System.Drawing.Point(117, 19)
        Me.optCentre.Name = "optCentre"
        Me.optCentre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCentre.Size = New System.Drawing.Size(80, 24)
        Me.optCentre.TabIndex = 1
        Me.optCentre.TabStop = True
        Me.optCentre.Text = "Centred"
        Me.optCentre.UseVisualStyleBackColor = False
        '
        'optRightJustify
        '
        Me.optRightJustify.BackColor = System.Drawing.SystemColors.Control
        Me.optRightJustify.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightJustify.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightJustify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRightJustify.Location = New System.Drawing.Point(203, 19)
        Me.optRightJustify.Name = "optRightJustify"
        Me.optRightJustify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightJustify.Size = New System.Drawing.Size(106, 24)
        Me.optRightJustify.TabIndex = 2
        Me.optRightJustify.TabStop = True
        Me.optRightJustify.Text = "Right"
        Me.optRightJustify.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(168, 24)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Box Length (0 for default)"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(156, 348)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(72, 27)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtDHeadingBoxLength
        '
        Me.txtDHeadingBoxLength.AcceptsReturn = True
        Me.txtDHeadingBoxLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeadingBoxLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeadingBoxLength.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeadingBoxLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeadingBoxLength.Location = New System.Drawing.Point(213, 22)
        Me.txtDHeadingBoxLength.MaxLength = 0
        Me.txtDHeadingBoxLength.Name = "txtDHeadingBoxLength"
        Me.txtDHeadingBoxLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeadingBoxLength.Size = New System.Drawing.Size(80, 20)
        Me.txtDHeadingBoxLength.TabIndex = 4
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkRotateHeadingText)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.txtdframeGap)
        Me.Frame1.Controls.Add(Me.GroupBox2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.txtDHeadingBoxLength)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.txtDOffsetFromBorder)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 32)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(333, 192)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Heading Controls"
        '
        'chkRotateHeadingText
        '
        Me.chkRotateHeadingText.AutoSize = True
        Me.chkRotateHeadingText.Location = New System.Drawing.Point(15, 161)
        Me.chkRotateHeadingText.Name = "chkRotateHeadingText"
        Me.chkRotateHeadingText.Size = New System.Drawing.Size(122, 18)
        Me.chkRotateHeadingText.TabIndex = 13
        Me.chkRotateHeadingText.Text = "Rotate Heading Text"
        Me.chkRotateHeadingText.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(6, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(160, 24)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Gap to heading frame"
        '
        'txtdframeGap
        '
        Me.txtdframeGap.AcceptsReturn = True
        Me.txtdframeGap.BackColor = System.Drawing.SystemColors.Window
        Me.txtdframeGap.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdframeGap.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdframeGap.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdframeGap.Location = New System.Drawing.Point(213, 72)
        Me.txtdframeGap.MaxLength = 0
        Me.txtdframeGap.Name = "txtdframeGap"
        Me.txtdframeGap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdframeGap.Size = New System.Drawing.Size(80, 20)
        Me.txtdframeGap.TabIndex = 12
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optLeftJustify)
        Me.GroupBox2.Controls.Add(Me.optCentre)
        Me.GroupBox2.Controls.Add(Me.optRightJustify)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 98)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(315, 54)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Text Justification in Heading Box"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(160, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Text Offset from Border"
        '
        'txtDOffsetFromBorder
        '
        Me.txtDOffsetFromBorder.AcceptsReturn = True
        Me.txtDOffsetFromBorder.BackColor = System.Drawing.SystemColors.Window
        Me.txtDOffsetFromBorder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDOffsetFromBorder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDOffsetFromBorder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDOffsetFromBorder.Location = New System.Drawing.Point(213, 48)
        Me.txtDOffsetFromBorder.MaxLength = 0
        Me.txtDOffsetFromBorder.Name = "txtDOffsetFromBorder"
        Me.txtDOffsetFromBorder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDOffsetFromBorder.Size = New System.Drawing.Size(80, 20)
        Me.txtDOffsetFromBorder.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboHeadingLayer)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboAlternateBlock)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboheadingblock)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 224)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(333, 117)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Heading Override - Use a Block for all Headings"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Heading Layer"
        '
        'cboHeadingLayer
        '
        Me.cboHeadingLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingLayer.FormattingEnabled = True
        Me.cboHeadingLayer.Location = New System.Drawing.Point(108, 81)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.Size = New System.Drawing.Size(213, 21)
        Me.cboHeadingLayer.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Alternate Block"
        '
        'cboAlternateBlock
        '
        Me.cboAlternateBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlternateBlock.FormattingEnabled = True
        Me.cboAlternateBlock.Location = New System.Drawing.Point(108, 53)
        Me.cboAlternateBlock.Name = "cboAlternateBlock"
        Me.cboAlternateBlock.Size = New System.Drawing.Size(213, 21)
        Me.cboAlternateBlock.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Heading Block"
        '
        'cboheadingblock
        '
        Me.cboheadingblock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboheadingblock.FormattingEnabled = True
        Me.cboheadingblock.Location = New System.Drawing.Point(108, 25)
        Me.cboheadingblock.Name = "cboheadingblock"
        Me.cboheadingblock.Size = New System.Drawing.Size(213, 21)
        Me.cboheadingblock.TabIndex = 9
        '
        'chkShowHeadings
        '
        Me.chkShowHeadings.AutoSize = True
        Me.chkShowHeadings.Location = New System.Drawing.Point(15, 9)
        Me.chkShowHeadings.Name = "chkShowHeadings"
        Me.chkShowHeadings.Size = New System.Drawing.Size(166, 17)
        Me.chkShowHeadings.TabIndex = 7
        Me.chkShowHeadings.Text = "Show Heading on all sections"
        Me.chkShowHeadings.UseVisualStyleBackColor = True
        '
        'CommandButton3
        '
        Me.CommandButton3.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton3.Location = New System.Drawing.Point(312, 348)
        Me.CommandButton3.Name = "CommandButton3"
        Me.CommandButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton3.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton3.TabIndex = 9
        Me.CommandButton3.UseVisualStyleBackColor = False
        '
        'frmxsectplotHeadings9
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(346, 381)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkShowHeadings)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CommandButton3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmxsectplotHeadings9"
        Me.Text = "Heading Control"
        Me.TopMost = True
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents ToolTip1 As ToolTip
    Public WithEvents cmdCancel As Button
    Public WithEvents optLeftJustify As RadioButton
    Public WithEvents optCentre As RadioButton
    Public WithEvents optRightJustify As RadioButton
    Public WithEvents Label1 As Label
    Public WithEvents cmdOK As Button
    Public WithEvents txtDHeadingBoxLength As TextBox
    Public WithEvents Frame1 As GroupBox
    Public WithEvents Label2 As Label
    Public WithEvents txtDOffsetFromBorder As TextBox
    Public WithEvents CommandButton3 As Button
    Friend WithEvents chkShowHeadings As CheckBox
    Friend WithEvents cboheadingblock As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboHeadingLayer As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboAlternateBlock As ComboBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkRotateHeadingText As CheckBox
    Public WithEvents Label6 As Label
    Public WithEvents txtdframeGap As TextBox
End Class

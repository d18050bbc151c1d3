<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfBlankBand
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
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSHeadingLine1 = New System.Windows.Forms.TextBox()
        Me.txtSHeadingLine2 = New System.Windows.Forms.TextBox()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.cboHeadingStyle = New System.Windows.Forms.ComboBox()
        Me.txtDHeadingHeight = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.chkDrawLinesThroughBand = New System.Windows.Forms.CheckBox()
        Me.txtDRowHeight = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtdcrankdistance = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboAddToGroup = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkDrawNothing = New System.Windows.Forms.CheckBox()
        Me.chkHeadingOnly = New System.Windows.Forms.CheckBox()
        Me.Frame4.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Label8)
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Controls.Add(Me.txtSHeadingLine1)
        Me.Frame4.Controls.Add(Me.txtSHeadingLine2)
        Me.Frame4.Controls.Add(Me.cboHeadingLayer)
        Me.Frame4.Controls.Add(Me.cboHeadingStyle)
        Me.Frame4.Controls.Add(Me.txtDHeadingHeight)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(6, 6)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(352, 152)
        Me.Frame4.TabIndex = 22
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Heading Definition"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(18, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Heading Line 1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(18, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Heading Line 2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(18, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Heading Layer"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(18, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Heading Style"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(18, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Text Height(D)"
        '
        'txtSHeadingLine1
        '
        Me.txtSHeadingLine1.AcceptsReturn = True
        Me.txtSHeadingLine1.BackColor = System.Drawing.SystemColors.Window
        Me.txtSHeadingLine1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSHeadingLine1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSHeadingLine1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSHeadingLine1.Location = New System.Drawing.Point(128, 24)
        Me.txtSHeadingLine1.MaxLength = 0
        Me.txtSHeadingLine1.Name = "txtSHeadingLine1"
        Me.txtSHeadingLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSHeadingLine1.Size = New System.Drawing.Size(210, 21)
        Me.txtSHeadingLine1.TabIndex = 5
        '
        'txtSHeadingLine2
        '
        Me.txtSHeadingLine2.AcceptsReturn = True
        Me.txtSHeadingLine2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSHeadingLine2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSHeadingLine2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSHeadingLine2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSHeadingLine2.Location = New System.Drawing.Point(128, 48)
        Me.txtSHeadingLine2.MaxLength = 0
        Me.txtSHeadingLine2.Name = "txtSHeadingLine2"
        Me.txtSHeadingLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSHeadingLine2.Size = New System.Drawing.Size(210, 21)
        Me.txtSHeadingLine2.TabIndex = 6
        '
        'cboHeadingLayer
        '
        Me.cboHeadingLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingLayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingLayer.Location = New System.Drawing.Point(128, 72)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboHeadingLayer.TabIndex = 7
        '
        'cboHeadingStyle
        '
        Me.cboHeadingStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cboHeadingStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboHeadingStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeadingStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboHeadingStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboHeadingStyle.Location = New System.Drawing.Point(128, 96)
        Me.cboHeadingStyle.Name = "cboHeadingStyle"
        Me.cboHeadingStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboHeadingStyle.Size = New System.Drawing.Size(96, 21)
        Me.cboHeadingStyle.TabIndex = 8
        '
        'txtDHeadingHeight
        '
        Me.txtDHeadingHeight.AcceptsReturn = True
        Me.txtDHeadingHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDHeadingHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDHeadingHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDHeadingHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDHeadingHeight.Location = New System.Drawing.Point(128, 120)
        Me.txtDHeadingHeight.MaxLength = 0
        Me.txtDHeadingHeight.Name = "txtDHeadingHeight"
        Me.txtDHeadingHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDHeadingHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDHeadingHeight.TabIndex = 9
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.chkHeadingOnly)
        Me.Frame2.Controls.Add(Me.chkDrawNothing)
        Me.Frame2.Controls.Add(Me.chkDrawLinesThroughBand)
        Me.Frame2.Controls.Add(Me.txtDRowHeight)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(6, 158)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(352, 113)
        Me.Frame2.TabIndex = 23
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Settings"
        '
        'chkDrawLinesThroughBand
        '
        Me.chkDrawLinesThroughBand.AutoSize = True
        Me.chkDrawLinesThroughBand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDrawLinesThroughBand.Location = New System.Drawing.Point(18, 53)
        Me.chkDrawLinesThroughBand.Name = "chkDrawLinesThroughBand"
        Me.chkDrawLinesThroughBand.Size = New System.Drawing.Size(148, 17)
        Me.chkDrawLinesThroughBand.TabIndex = 14
        Me.chkDrawLinesThroughBand.Text = "Draw Lines Through Band"
        Me.chkDrawLinesThroughBand.UseVisualStyleBackColor = True
        '
        'txtDRowHeight
        '
        Me.txtDRowHeight.AcceptsReturn = True
        Me.txtDRowHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtDRowHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDRowHeight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDRowHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDRowHeight.Location = New System.Drawing.Point(128, 26)
        Me.txtDRowHeight.MaxLength = 0
        Me.txtDRowHeight.Name = "txtDRowHeight"
        Me.txtDRowHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDRowHeight.Size = New System.Drawing.Size(96, 21)
        Me.txtDRowHeight.TabIndex = 13
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(18, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(110, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Band Height Override"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(184, 358)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 34)
        Me.cmdCancel.TabIndex = 25
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(111, 358)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 34)
        Me.cmdOK.TabIndex = 24
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtdcrankdistance)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.cboAddToGroup)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(6, 277)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(352, 75)
        Me.GroupBox6.TabIndex = 26
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Offset Group Band Behaviour"
        '
        'txtdcrankdistance
        '
        Me.txtdcrankdistance.AcceptsReturn = True
        Me.txtdcrankdistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdcrankdistance.Location = New System.Drawing.Point(166, 43)
        Me.txtdcrankdistance.Name = "txtdcrankdistance"
        Me.txtdcrankdistance.Size = New System.Drawing.Size(77, 20)
        Me.txtdcrankdistance.TabIndex = 22
        Me.txtdcrankdistance.Text = "1.0"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(21, 47)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 13)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Crank Distance"
        '
        'cboAddToGroup
        '
        Me.cboAddToGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddToGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAddToGroup.FormattingEnabled = True
        Me.cboAddToGroup.Location = New System.Drawing.Point(135, 15)
        Me.cboAddToGroup.Name = "cboAddToGroup"
        Me.cboAddToGroup.Size = New System.Drawing.Size(137, 21)
        Me.cboAddToGroup.TabIndex = 4
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(21, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 13)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "Add to Group"
        '
        'chkDrawNothing
        '
        Me.chkDrawNothing.AutoSize = True
        Me.chkDrawNothing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDrawNothing.Location = New System.Drawing.Point(18, 70)
        Me.chkDrawNothing.Name = "chkDrawNothing"
        Me.chkDrawNothing.Size = New System.Drawing.Size(91, 17)
        Me.chkDrawNothing.TabIndex = 15
        Me.chkDrawNothing.Text = "Draw Nothing"
        Me.chkDrawNothing.UseVisualStyleBackColor = True
        '
        'chkHeadingOnly
        '
        Me.chkHeadingOnly.AutoSize = True
        Me.chkHeadingOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHeadingOnly.Location = New System.Drawing.Point(18, 87)
        Me.chkHeadingOnly.Name = "chkHeadingOnly"
        Me.chkHeadingOnly.Size = New System.Drawing.Size(139, 17)
        Me.chkHeadingOnly.TabIndex = 16
        Me.chkHeadingOnly.Text = "Only Draw Heading Box"
        Me.chkHeadingOnly.UseVisualStyleBackColor = True
        '
        'frmProfBlankBand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(363, 404)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmProfBlankBand"
        Me.Text = "Blank Band"
        Me.TopMost = True
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents txtSHeadingLine1 As System.Windows.Forms.TextBox
    Public WithEvents txtSHeadingLine2 As System.Windows.Forms.TextBox
    Public WithEvents cboHeadingLayer As System.Windows.Forms.ComboBox
    Public WithEvents cboHeadingStyle As System.Windows.Forms.ComboBox
    Public WithEvents txtDHeadingHeight As System.Windows.Forms.TextBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDrawLinesThroughBand As System.Windows.Forms.CheckBox
    Public WithEvents txtDRowHeight As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtdcrankdistance As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboAddToGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents chkHeadingOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawNothing As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotFormat24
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cboLegacyFormat = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cboPlotMethod = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkReverseChainageOrder = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtdoverlap = New System.Windows.Forms.TextBox
        Me.txtdmaxright = New System.Windows.Forms.TextBox
        Me.txtdMinLeft = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkEnableOverlaps = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkNoBands = New System.Windows.Forms.CheckBox
        Me.chkSampleLine = New System.Windows.Forms.CheckBox
        Me.chkOmitBorders = New System.Windows.Forms.CheckBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.optAllOffsets = New System.Windows.Forms.RadioButton
        Me.optDesignOnly = New System.Windows.Forms.RadioButton
        Me.optExistingOnly = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(550, 261)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.optExistingOnly)
        Me.GroupBox5.Controls.Add(Me.optDesignOnly)
        Me.GroupBox5.Controls.Add(Me.optAllOffsets)
        Me.GroupBox5.Controls.Add(Me.cboLegacyFormat)
        Me.GroupBox5.Location = New System.Drawing.Point(306, 114)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(236, 138)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Legacy Formats"
        '
        'cboLegacyFormat
        '
        Me.cboLegacyFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLegacyFormat.FormattingEnabled = True
        Me.cboLegacyFormat.Location = New System.Drawing.Point(19, 28)
        Me.cboLegacyFormat.Name = "cboLegacyFormat"
        Me.cboLegacyFormat.Size = New System.Drawing.Size(186, 21)
        Me.cboLegacyFormat.TabIndex = 3
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboPlotMethod)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.chkReverseChainageOrder)
        Me.GroupBox4.Location = New System.Drawing.Point(306, 16)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(236, 98)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Plot Direction"
        '
        'cboPlotMethod
        '
        Me.cboPlotMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlotMethod.FormattingEnabled = True
        Me.cboPlotMethod.Location = New System.Drawing.Point(19, 64)
        Me.cboPlotMethod.Name = "cboPlotMethod"
        Me.cboPlotMethod.Size = New System.Drawing.Size(186, 21)
        Me.cboPlotMethod.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Reversed Plot Method"
        '
        'chkReverseChainageOrder
        '
        Me.chkReverseChainageOrder.AutoSize = True
        Me.chkReverseChainageOrder.Location = New System.Drawing.Point(19, 23)
        Me.chkReverseChainageOrder.Name = "chkReverseChainageOrder"
        Me.chkReverseChainageOrder.Size = New System.Drawing.Size(197, 17)
        Me.chkReverseChainageOrder.TabIndex = 0
        Me.chkReverseChainageOrder.Text = "Reverse Chainage Order in Columns"
        Me.chkReverseChainageOrder.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtdoverlap)
        Me.GroupBox3.Controls.Add(Me.txtdmaxright)
        Me.GroupBox3.Controls.Add(Me.txtdMinLeft)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.chkEnableOverlaps)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 114)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(294, 138)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Overlaps"
        '
        'txtdoverlap
        '
        Me.txtdoverlap.Location = New System.Drawing.Point(189, 104)
        Me.txtdoverlap.Name = "txtdoverlap"
        Me.txtdoverlap.Size = New System.Drawing.Size(76, 20)
        Me.txtdoverlap.TabIndex = 8
        '
        'txtdmaxright
        '
        Me.txtdmaxright.Location = New System.Drawing.Point(189, 80)
        Me.txtdmaxright.Name = "txtdmaxright"
        Me.txtdmaxright.Size = New System.Drawing.Size(76, 20)
        Me.txtdmaxright.TabIndex = 7
        '
        'txtdMinLeft
        '
        Me.txtdMinLeft.Location = New System.Drawing.Point(189, 56)
        Me.txtdMinLeft.Name = "txtdMinLeft"
        Me.txtdMinLeft.Size = New System.Drawing.Size(76, 20)
        Me.txtdMinLeft.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Maximum Overlap"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Maximum Right Offset"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Minimum Left Value"
        '
        'chkEnableOverlaps
        '
        Me.chkEnableOverlaps.AutoSize = True
        Me.chkEnableOverlaps.Location = New System.Drawing.Point(15, 28)
        Me.chkEnableOverlaps.Name = "chkEnableOverlaps"
        Me.chkEnableOverlaps.Size = New System.Drawing.Size(104, 17)
        Me.chkEnableOverlaps.TabIndex = 0
        Me.chkEnableOverlaps.Text = "Enable Overlaps"
        Me.chkEnableOverlaps.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkNoBands)
        Me.GroupBox2.Controls.Add(Me.chkSampleLine)
        Me.GroupBox2.Controls.Add(Me.chkOmitBorders)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(294, 98)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'chkNoBands
        '
        Me.chkNoBands.AutoSize = True
        Me.chkNoBands.Location = New System.Drawing.Point(15, 17)
        Me.chkNoBands.Name = "chkNoBands"
        Me.chkNoBands.Size = New System.Drawing.Size(73, 17)
        Me.chkNoBands.TabIndex = 0
        Me.chkNoBands.Text = "No Bands"
        Me.chkNoBands.UseVisualStyleBackColor = True
        '
        'chkSampleLine
        '
        Me.chkSampleLine.AutoSize = True
        Me.chkSampleLine.Location = New System.Drawing.Point(15, 71)
        Me.chkSampleLine.Name = "chkSampleLine"
        Me.chkSampleLine.Size = New System.Drawing.Size(164, 17)
        Me.chkSampleLine.TabIndex = 2
        Me.chkSampleLine.Text = "Sample Line Under Headings"
        Me.chkSampleLine.UseVisualStyleBackColor = True
        '
        'chkOmitBorders
        '
        Me.chkOmitBorders.AutoSize = True
        Me.chkOmitBorders.Location = New System.Drawing.Point(15, 44)
        Me.chkOmitBorders.Name = "chkOmitBorders"
        Me.chkOmitBorders.Size = New System.Drawing.Size(129, 17)
        Me.chkOmitBorders.TabIndex = 1
        Me.chkOmitBorders.Text = "Omit Heading Borders"
        Me.chkOmitBorders.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(394, 268)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(78, 30)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(478, 268)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(78, 30)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'optAllOffsets
        '
        Me.optAllOffsets.AutoSize = True
        Me.optAllOffsets.Checked = True
        Me.optAllOffsets.Location = New System.Drawing.Point(19, 64)
        Me.optAllOffsets.Name = "optAllOffsets"
        Me.optAllOffsets.Size = New System.Drawing.Size(91, 17)
        Me.optAllOffsets.TabIndex = 4
        Me.optAllOffsets.TabStop = True
        Me.optAllOffsets.Text = "Use all offsets"
        Me.optAllOffsets.UseVisualStyleBackColor = True
        '
        'optDesignOnly
        '
        Me.optDesignOnly.AutoSize = True
        Me.optDesignOnly.Location = New System.Drawing.Point(19, 87)
        Me.optDesignOnly.Name = "optDesignOnly"
        Me.optDesignOnly.Size = New System.Drawing.Size(116, 17)
        Me.optDesignOnly.TabIndex = 5
        Me.optDesignOnly.Text = "Design Offsets only"
        Me.optDesignOnly.UseVisualStyleBackColor = True
        '
        'optExistingOnly
        '
        Me.optExistingOnly.AutoSize = True
        Me.optExistingOnly.Location = New System.Drawing.Point(19, 110)
        Me.optExistingOnly.Name = "optExistingOnly"
        Me.optExistingOnly.Size = New System.Drawing.Size(119, 17)
        Me.optExistingOnly.TabIndex = 6
        Me.optExistingOnly.Text = "Existing Offsets only"
        Me.optExistingOnly.UseVisualStyleBackColor = True
        '
        'frmXsectPlotFormat24
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(565, 311)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectPlotFormat24"
        Me.Text = "Formatting"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSampleLine As System.Windows.Forms.CheckBox
    Friend WithEvents chkOmitBorders As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoBands As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnableOverlaps As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtdoverlap As System.Windows.Forms.TextBox
    Friend WithEvents txtdmaxright As System.Windows.Forms.TextBox
    Friend WithEvents txtdMinLeft As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboPlotMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkReverseChainageOrder As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cboLegacyFormat As System.Windows.Forms.ComboBox
    Friend WithEvents optExistingOnly As System.Windows.Forms.RadioButton
    Friend WithEvents optDesignOnly As System.Windows.Forms.RadioButton
    Friend WithEvents optAllOffsets As System.Windows.Forms.RadioButton
End Class

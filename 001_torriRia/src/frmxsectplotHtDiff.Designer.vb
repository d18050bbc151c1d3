<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmxsectplotHtDiff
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSurface1 = New System.Windows.Forms.ComboBox()
        Me.cboSurface2 = New System.Windows.Forms.ComboBox()
        Me.cboUnits = New System.Windows.Forms.ComboBox()
        Me.chkAbsolute = New System.Windows.Forms.CheckBox()
        Me.chkOffsetsFirstSurface = New System.Windows.Forms.CheckBox()
        Me.chkOffsets2NDSurface = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkOffsets2NDSurface)
        Me.GroupBox1.Controls.Add(Me.chkOffsetsFirstSurface)
        Me.GroupBox1.Controls.Add(Me.chkAbsolute)
        Me.GroupBox1.Controls.Add(Me.cboUnits)
        Me.GroupBox1.Controls.Add(Me.cboSurface2)
        Me.GroupBox1.Controls.Add(Me.cboSurface1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 185)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "First Surface"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Second Surface"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Units"
        '
        'cboSurface1
        '
        Me.cboSurface1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurface1.FormattingEnabled = True
        Me.cboSurface1.Location = New System.Drawing.Point(118, 21)
        Me.cboSurface1.Name = "cboSurface1"
        Me.cboSurface1.Size = New System.Drawing.Size(229, 21)
        Me.cboSurface1.TabIndex = 1
        '
        'cboSurface2
        '
        Me.cboSurface2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurface2.FormattingEnabled = True
        Me.cboSurface2.Location = New System.Drawing.Point(118, 51)
        Me.cboSurface2.Name = "cboSurface2"
        Me.cboSurface2.Size = New System.Drawing.Size(229, 21)
        Me.cboSurface2.TabIndex = 3
        '
        'cboUnits
        '
        Me.cboUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnits.FormattingEnabled = True
        Me.cboUnits.Location = New System.Drawing.Point(118, 81)
        Me.cboUnits.Name = "cboUnits"
        Me.cboUnits.Size = New System.Drawing.Size(80, 21)
        Me.cboUnits.TabIndex = 5
        '
        'chkAbsolute
        '
        Me.chkAbsolute.AutoSize = True
        Me.chkAbsolute.Location = New System.Drawing.Point(20, 112)
        Me.chkAbsolute.Name = "chkAbsolute"
        Me.chkAbsolute.Size = New System.Drawing.Size(98, 17)
        Me.chkAbsolute.TabIndex = 6
        Me.chkAbsolute.Text = "Absolute Value"
        Me.chkAbsolute.UseVisualStyleBackColor = True
        '
        'chkOffsetsFirstSurface
        '
        Me.chkOffsetsFirstSurface.AutoSize = True
        Me.chkOffsetsFirstSurface.Location = New System.Drawing.Point(20, 135)
        Me.chkOffsetsFirstSurface.Name = "chkOffsetsFirstSurface"
        Me.chkOffsetsFirstSurface.Size = New System.Drawing.Size(170, 17)
        Me.chkOffsetsFirstSurface.TabIndex = 7
        Me.chkOffsetsFirstSurface.Text = "Offsets of the First Surface"
        Me.chkOffsetsFirstSurface.UseVisualStyleBackColor = True
        '
        'chkOffsets2NDSurface
        '
        Me.chkOffsets2NDSurface.AutoSize = True
        Me.chkOffsets2NDSurface.Location = New System.Drawing.Point(20, 158)
        Me.chkOffsets2NDSurface.Name = "chkOffsets2NDSurface"
        Me.chkOffsets2NDSurface.Size = New System.Drawing.Size(188, 17)
        Me.chkOffsets2NDSurface.TabIndex = 8
        Me.chkOffsets2NDSurface.Text = "Offsets of the Second Surface"
        Me.chkOffsets2NDSurface.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(134, 203)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(68, 27)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(208, 203)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(68, 27)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmxsectplotHtDiff
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(390, 239)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmxsectplotHtDiff"
        Me.Text = "Height Difference"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboSurface1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSurface2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUnits As System.Windows.Forms.ComboBox
    Friend WithEvents chkAbsolute As System.Windows.Forms.CheckBox
    Friend WithEvents chkOffsetsFirstSurface As System.Windows.Forms.CheckBox
    Friend WithEvents chkOffsets2NDSurface As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLotRoadCode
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
        Me.frameRoadCode = New System.Windows.Forms.GroupBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.cboRoadCode = New System.Windows.Forms.ComboBox()
        Me.cmdPickRoadCode = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRoadCodeSlope = New System.Windows.Forms.TextBox()
        Me.txtRoadCodeDeltaz = New System.Windows.Forms.TextBox()
        Me.cboCodeToUse = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtdRoadOffsetOffset = New System.Windows.Forms.TextBox()
        Me.frameRoadCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameRoadCode
        '
        Me.frameRoadCode.Controls.Add(Me.Label11)
        Me.frameRoadCode.Controls.Add(Me.chkOmit)
        Me.frameRoadCode.Controls.Add(Me.txtdRoadOffsetOffset)
        Me.frameRoadCode.Controls.Add(Me.cboRoadCode)
        Me.frameRoadCode.Controls.Add(Me.cmdPickRoadCode)
        Me.frameRoadCode.Controls.Add(Me.Label6)
        Me.frameRoadCode.Controls.Add(Me.Label8)
        Me.frameRoadCode.Controls.Add(Me.Label7)
        Me.frameRoadCode.Controls.Add(Me.txtRoadCodeSlope)
        Me.frameRoadCode.Controls.Add(Me.txtRoadCodeDeltaz)
        Me.frameRoadCode.Controls.Add(Me.cboCodeToUse)
        Me.frameRoadCode.Location = New System.Drawing.Point(24, 81)
        Me.frameRoadCode.Name = "frameRoadCode"
        Me.frameRoadCode.Size = New System.Drawing.Size(541, 203)
        Me.frameRoadCode.TabIndex = 7
        Me.frameRoadCode.TabStop = False
        Me.frameRoadCode.Text = "From Road Code"
        '
        'chkOmit
        '
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(28, 129)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.Size = New System.Drawing.Size(110, 17)
        Me.chkOmit.TabIndex = 60
        Me.chkOmit.Text = "Omit from drawing"
        Me.chkOmit.UseVisualStyleBackColor = True
        '
        'cboRoadCode
        '
        Me.cboRoadCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoadCode.FormattingEnabled = True
        Me.cboRoadCode.Location = New System.Drawing.Point(99, 19)
        Me.cboRoadCode.Name = "cboRoadCode"
        Me.cboRoadCode.Size = New System.Drawing.Size(190, 21)
        Me.cboRoadCode.TabIndex = 31
        '
        'cmdPickRoadCode
        '
        Me.cmdPickRoadCode.Location = New System.Drawing.Point(295, 19)
        Me.cmdPickRoadCode.Name = "cmdPickRoadCode"
        Me.cmdPickRoadCode.Size = New System.Drawing.Size(38, 21)
        Me.cmdPickRoadCode.TabIndex = 59
        Me.cmdPickRoadCode.Text = "Pick"
        Me.cmdPickRoadCode.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(355, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Code"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(28, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "% Slope"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(234, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Delta Z"
        '
        'txtRoadCodeSlope
        '
        Me.txtRoadCodeSlope.Location = New System.Drawing.Point(131, 88)
        Me.txtRoadCodeSlope.Name = "txtRoadCodeSlope"
        Me.txtRoadCodeSlope.Size = New System.Drawing.Size(90, 20)
        Me.txtRoadCodeSlope.TabIndex = 40
        '
        'txtRoadCodeDeltaz
        '
        Me.txtRoadCodeDeltaz.Location = New System.Drawing.Point(298, 88)
        Me.txtRoadCodeDeltaz.Name = "txtRoadCodeDeltaz"
        Me.txtRoadCodeDeltaz.Size = New System.Drawing.Size(90, 20)
        Me.txtRoadCodeDeltaz.TabIndex = 41
        '
        'cboCodeToUse
        '
        Me.cboCodeToUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeToUse.FormattingEnabled = True
        Me.cboCodeToUse.Location = New System.Drawing.Point(409, 19)
        Me.cboCodeToUse.Name = "cboCodeToUse"
        Me.cboCodeToUse.Size = New System.Drawing.Size(103, 21)
        Me.cboCodeToUse.TabIndex = 46
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(33, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 13)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Offset from Code"
        '
        'txtdRoadOffsetOffset
        '
        Me.txtdRoadOffsetOffset.Location = New System.Drawing.Point(131, 53)
        Me.txtdRoadOffsetOffset.Name = "txtdRoadOffsetOffset"
        Me.txtdRoadOffsetOffset.Size = New System.Drawing.Size(90, 20)
        Me.txtdRoadOffsetOffset.TabIndex = 39
        '
        'frmPolyLotRoadCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.frameRoadCode)
        Me.Name = "frmPolyLotRoadCode"
        Me.Text = "frmPolyLotRoadCode"
        Me.frameRoadCode.ResumeLayout(False)
        Me.frameRoadCode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents frameRoadCode As System.Windows.Forms.GroupBox
    Public WithEvents cboRoadCode As System.Windows.Forms.ComboBox
    Public WithEvents cmdPickRoadCode As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtRoadCodeSlope As System.Windows.Forms.TextBox
    Public WithEvents txtRoadCodeDeltaz As System.Windows.Forms.TextBox
    Public WithEvents cboCodeToUse As System.Windows.Forms.ComboBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents txtdRoadOffsetOffset As System.Windows.Forms.TextBox
End Class

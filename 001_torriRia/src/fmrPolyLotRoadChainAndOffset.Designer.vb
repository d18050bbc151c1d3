<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmrPolyLotRoadChainAndOffset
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
        Me.frameRoadOffset = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtdChainage = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboRoadOffset = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmdRoadOffset = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtdRoadOffsetOffset = New System.Windows.Forms.TextBox()
        Me.txtRoadOffsetSlope = New System.Windows.Forms.TextBox()
        Me.txtRoadOffsetDeltaz = New System.Windows.Forms.TextBox()
        Me.frameRoadOffset.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameRoadOffset
        '
        Me.frameRoadOffset.Controls.Add(Me.Label1)
        Me.frameRoadOffset.Controls.Add(Me.txtdChainage)
        Me.frameRoadOffset.Controls.Add(Me.chkOmit)
        Me.frameRoadOffset.Controls.Add(Me.Label20)
        Me.frameRoadOffset.Controls.Add(Me.cboRoadOffset)
        Me.frameRoadOffset.Controls.Add(Me.Label11)
        Me.frameRoadOffset.Controls.Add(Me.cmdRoadOffset)
        Me.frameRoadOffset.Controls.Add(Me.Label10)
        Me.frameRoadOffset.Controls.Add(Me.Label9)
        Me.frameRoadOffset.Controls.Add(Me.txtdRoadOffsetOffset)
        Me.frameRoadOffset.Controls.Add(Me.txtRoadOffsetSlope)
        Me.frameRoadOffset.Controls.Add(Me.txtRoadOffsetDeltaz)
        Me.frameRoadOffset.Location = New System.Drawing.Point(21, 84)
        Me.frameRoadOffset.Name = "frameRoadOffset"
        Me.frameRoadOffset.Size = New System.Drawing.Size(422, 164)
        Me.frameRoadOffset.TabIndex = 7
        Me.frameRoadOffset.TabStop = False
        Me.frameRoadOffset.Text = "Road Station and Offset"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Station"
        '
        'txtdChainage
        '
        Me.txtdChainage.Location = New System.Drawing.Point(115, 63)
        Me.txtdChainage.Name = "txtdChainage"
        Me.txtdChainage.Size = New System.Drawing.Size(90, 20)
        Me.txtdChainage.TabIndex = 61
        '
        'chkOmit
        '
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(54, 134)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.Size = New System.Drawing.Size(110, 17)
        Me.chkOmit.TabIndex = 59
        Me.chkOmit.Text = "Omit from drawing"
        Me.chkOmit.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(17, 37)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(33, 13)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "Road"
        '
        'cboRoadOffset
        '
        Me.cboRoadOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoadOffset.FormattingEnabled = True
        Me.cboRoadOffset.Location = New System.Drawing.Point(115, 29)
        Me.cboRoadOffset.Name = "cboRoadOffset"
        Me.cboRoadOffset.Size = New System.Drawing.Size(190, 21)
        Me.cboRoadOffset.TabIndex = 30
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(229, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Offset"
        '
        'cmdRoadOffset
        '
        Me.cmdRoadOffset.Location = New System.Drawing.Point(311, 29)
        Me.cmdRoadOffset.Name = "cmdRoadOffset"
        Me.cmdRoadOffset.Size = New System.Drawing.Size(38, 21)
        Me.cmdRoadOffset.TabIndex = 58
        Me.cmdRoadOffset.Text = "Pick"
        Me.cmdRoadOffset.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(54, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "% Slope"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(229, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Delta Z"
        '
        'txtdRoadOffsetOffset
        '
        Me.txtdRoadOffsetOffset.Location = New System.Drawing.Point(290, 62)
        Me.txtdRoadOffsetOffset.Name = "txtdRoadOffsetOffset"
        Me.txtdRoadOffsetOffset.Size = New System.Drawing.Size(90, 20)
        Me.txtdRoadOffsetOffset.TabIndex = 37
        '
        'txtRoadOffsetSlope
        '
        Me.txtRoadOffsetSlope.Location = New System.Drawing.Point(115, 94)
        Me.txtRoadOffsetSlope.Name = "txtRoadOffsetSlope"
        Me.txtRoadOffsetSlope.Size = New System.Drawing.Size(90, 20)
        Me.txtRoadOffsetSlope.TabIndex = 38
        '
        'txtRoadOffsetDeltaz
        '
        Me.txtRoadOffsetDeltaz.Location = New System.Drawing.Point(290, 94)
        Me.txtRoadOffsetDeltaz.Name = "txtRoadOffsetDeltaz"
        Me.txtRoadOffsetDeltaz.Size = New System.Drawing.Size(90, 20)
        Me.txtRoadOffsetDeltaz.TabIndex = 39
        '
        'fmrPolyLotRoadChainAndOffset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.frameRoadOffset)
        Me.Name = "fmrPolyLotRoadChainAndOffset"
        Me.Text = "fmrPolyLotRoadChainAndOffset"
        Me.frameRoadOffset.ResumeLayout(False)
        Me.frameRoadOffset.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents frameRoadOffset As System.Windows.Forms.GroupBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents cboRoadOffset As System.Windows.Forms.ComboBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents cmdRoadOffset As System.Windows.Forms.Button
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtdRoadOffsetOffset As System.Windows.Forms.TextBox
    Public WithEvents txtRoadOffsetSlope As System.Windows.Forms.TextBox
    Public WithEvents txtRoadOffsetDeltaz As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtdChainage As System.Windows.Forms.TextBox
End Class

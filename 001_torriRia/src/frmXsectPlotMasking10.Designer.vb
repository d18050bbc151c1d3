<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotMasking10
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
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.CommandButton3 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboMaskType = New System.Windows.Forms.ComboBox()
        Me.txtdEndChainage = New System.Windows.Forms.TextBox()
        Me.txtdStartChainage = New System.Windows.Forms.TextBox()
        Me.cboAlignment2 = New System.Windows.Forms.ComboBox()
        Me.cboALignment1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.chkUseAlignment2 = New System.Windows.Forms.CheckBox()
        Me.chkUseAlignment1 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtsMaskName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(181, 264)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(72, 27)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(253, 264)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(72, 27)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'CommandButton3
        '
        Me.CommandButton3.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton3.Location = New System.Drawing.Point(465, 264)
        Me.CommandButton3.Name = "CommandButton3"
        Me.CommandButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton3.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton3.TabIndex = 9
        Me.CommandButton3.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboMaskType)
        Me.GroupBox1.Controls.Add(Me.txtdEndChainage)
        Me.GroupBox1.Controls.Add(Me.txtdStartChainage)
        Me.GroupBox1.Controls.Add(Me.cboAlignment2)
        Me.GroupBox1.Controls.Add(Me.cboALignment1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkActive)
        Me.GroupBox1.Controls.Add(Me.chkUseAlignment2)
        Me.GroupBox1.Controls.Add(Me.chkUseAlignment1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtsMaskName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 246)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'cboMaskType
        '
        Me.cboMaskType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMaskType.FormattingEnabled = True
        Me.cboMaskType.Location = New System.Drawing.Point(169, 58)
        Me.cboMaskType.Name = "cboMaskType"
        Me.cboMaskType.Size = New System.Drawing.Size(116, 21)
        Me.cboMaskType.TabIndex = 14
        '
        'txtdEndChainage
        '
        Me.txtdEndChainage.Location = New System.Drawing.Point(389, 191)
        Me.txtdEndChainage.Name = "txtdEndChainage"
        Me.txtdEndChainage.Size = New System.Drawing.Size(77, 20)
        Me.txtdEndChainage.TabIndex = 13
        '
        'txtdStartChainage
        '
        Me.txtdStartChainage.Location = New System.Drawing.Point(169, 191)
        Me.txtdStartChainage.Name = "txtdStartChainage"
        Me.txtdStartChainage.Size = New System.Drawing.Size(77, 20)
        Me.txtdStartChainage.TabIndex = 12
        '
        'cboAlignment2
        '
        Me.cboAlignment2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlignment2.FormattingEnabled = True
        Me.cboAlignment2.Location = New System.Drawing.Point(169, 139)
        Me.cboAlignment2.Name = "cboAlignment2"
        Me.cboAlignment2.Size = New System.Drawing.Size(295, 21)
        Me.cboAlignment2.TabIndex = 11
        '
        'cboALignment1
        '
        Me.cboALignment1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboALignment1.FormattingEnabled = True
        Me.cboALignment1.Location = New System.Drawing.Point(169, 87)
        Me.cboALignment1.Name = "cboALignment1"
        Me.cboALignment1.Size = New System.Drawing.Size(295, 21)
        Me.cboALignment1.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(272, 195)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "End Chainage"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 188)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Start Chainage"
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(22, 213)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 7
        Me.chkActive.Text = "Active"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'chkUseAlignment2
        '
        Me.chkUseAlignment2.AutoSize = True
        Me.chkUseAlignment2.Location = New System.Drawing.Point(22, 159)
        Me.chkUseAlignment2.Name = "chkUseAlignment2"
        Me.chkUseAlignment2.Size = New System.Drawing.Size(103, 17)
        Me.chkUseAlignment2.TabIndex = 6
        Me.chkUseAlignment2.Text = "Use Alignment 2"
        Me.chkUseAlignment2.UseVisualStyleBackColor = True
        '
        'chkUseAlignment1
        '
        Me.chkUseAlignment1.AutoSize = True
        Me.chkUseAlignment1.Location = New System.Drawing.Point(22, 105)
        Me.chkUseAlignment1.Name = "chkUseAlignment1"
        Me.chkUseAlignment1.Size = New System.Drawing.Size(103, 17)
        Me.chkUseAlignment1.TabIndex = 5
        Me.chkUseAlignment1.Text = "Use Alignment 1"
        Me.chkUseAlignment1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Alignment 2"
        '
        'txtsMaskName
        '
        Me.txtsMaskName.Location = New System.Drawing.Point(169, 30)
        Me.txtsMaskName.Name = "txtsMaskName"
        Me.txtsMaskName.Size = New System.Drawing.Size(187, 20)
        Me.txtsMaskName.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Alignment 1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Mask Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mask Name"
        '
        'txtIDrawingID
        '
        Me.txtIDrawingID.Location = New System.Drawing.Point(352, 267)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(77, 20)
        Me.txtIDrawingID.TabIndex = 15
        Me.txtIDrawingID.Visible = False
        '
        'frmXsectPlotMasking10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(502, 298)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CommandButton3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectPlotMasking10"
        Me.Text = "Masking"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents CommandButton3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtdEndChainage As System.Windows.Forms.TextBox
    Friend WithEvents txtdStartChainage As System.Windows.Forms.TextBox
    Friend WithEvents cboAlignment2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboALignment1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseAlignment2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseAlignment1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtsMaskName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMaskType As System.Windows.Forms.ComboBox
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefaultLayerStyleCreate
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
        Me.lblCboDIsplayOrderOne = New System.Windows.Forms.Label()
        Me.cboDIsplayOrderOne = New System.Windows.Forms.ComboBox()
        Me.lblCboDisplayOrderTwo = New System.Windows.Forms.Label()
        Me.cboDisplayOrderTwo = New System.Windows.Forms.ComboBox()
        Me.lblTxtRoadNamePrefix = New System.Windows.Forms.Label()
        Me.txtRoadNamePrefix = New System.Windows.Forms.TextBox()
        Me.lblTxtRoadNameSuffix = New System.Windows.Forms.Label()
        Me.txtRoadNameSuffix = New System.Windows.Forms.TextBox()
        Me.lblTxtLabelPrefix = New System.Windows.Forms.Label()
        Me.txtLabelPrefix = New System.Windows.Forms.TextBox()
        Me.lblTxtLabelSuffix = New System.Windows.Forms.Label()
        Me.txtLabelSuffix = New System.Windows.Forms.TextBox()
        Me.chkReplaceUnderscores = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblCboDIsplayOrderOne
        Me.lblCboDIsplayOrderOne.AutoSize = True
        Me.lblCboDIsplayOrderOne.Location = New System.Drawing.Point(12, 15)
        Me.lblCboDIsplayOrderOne.Name = "lblCboDIsplayOrderOne"
        Me.lblCboDIsplayOrderOne.TabIndex = 0
        Me.lblCboDIsplayOrderOne.Text = "First part"
        'cboDIsplayOrderOne
        Me.cboDIsplayOrderOne.Location = New System.Drawing.Point(172, 12)
        Me.cboDIsplayOrderOne.Name = "cboDIsplayOrderOne"
        Me.cboDIsplayOrderOne.Size = New System.Drawing.Size(190, 21)
        Me.cboDIsplayOrderOne.TabIndex = 1
        Me.cboDIsplayOrderOne.FormattingEnabled = True
        Me.cboDIsplayOrderOne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboDisplayOrderTwo
        Me.lblCboDisplayOrderTwo.AutoSize = True
        Me.lblCboDisplayOrderTwo.Location = New System.Drawing.Point(12, 42)
        Me.lblCboDisplayOrderTwo.Name = "lblCboDisplayOrderTwo"
        Me.lblCboDisplayOrderTwo.TabIndex = 2
        Me.lblCboDisplayOrderTwo.Text = "Second part"
        'cboDisplayOrderTwo
        Me.cboDisplayOrderTwo.Location = New System.Drawing.Point(172, 39)
        Me.cboDisplayOrderTwo.Name = "cboDisplayOrderTwo"
        Me.cboDisplayOrderTwo.Size = New System.Drawing.Size(190, 21)
        Me.cboDisplayOrderTwo.TabIndex = 3
        Me.cboDisplayOrderTwo.FormattingEnabled = True
        Me.cboDisplayOrderTwo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtRoadNamePrefix
        Me.lblTxtRoadNamePrefix.AutoSize = True
        Me.lblTxtRoadNamePrefix.Location = New System.Drawing.Point(12, 69)
        Me.lblTxtRoadNamePrefix.Name = "lblTxtRoadNamePrefix"
        Me.lblTxtRoadNamePrefix.TabIndex = 4
        Me.lblTxtRoadNamePrefix.Text = "Road name prefix"
        'txtRoadNamePrefix
        Me.txtRoadNamePrefix.Location = New System.Drawing.Point(172, 66)
        Me.txtRoadNamePrefix.Name = "txtRoadNamePrefix"
        Me.txtRoadNamePrefix.Size = New System.Drawing.Size(190, 21)
        Me.txtRoadNamePrefix.TabIndex = 5
        'lblTxtRoadNameSuffix
        Me.lblTxtRoadNameSuffix.AutoSize = True
        Me.lblTxtRoadNameSuffix.Location = New System.Drawing.Point(12, 96)
        Me.lblTxtRoadNameSuffix.Name = "lblTxtRoadNameSuffix"
        Me.lblTxtRoadNameSuffix.TabIndex = 6
        Me.lblTxtRoadNameSuffix.Text = "Road name suffix"
        'txtRoadNameSuffix
        Me.txtRoadNameSuffix.Location = New System.Drawing.Point(172, 93)
        Me.txtRoadNameSuffix.Name = "txtRoadNameSuffix"
        Me.txtRoadNameSuffix.Size = New System.Drawing.Size(190, 21)
        Me.txtRoadNameSuffix.TabIndex = 7
        'lblTxtLabelPrefix
        Me.lblTxtLabelPrefix.AutoSize = True
        Me.lblTxtLabelPrefix.Location = New System.Drawing.Point(12, 123)
        Me.lblTxtLabelPrefix.Name = "lblTxtLabelPrefix"
        Me.lblTxtLabelPrefix.TabIndex = 8
        Me.lblTxtLabelPrefix.Text = "Label prefix"
        'txtLabelPrefix
        Me.txtLabelPrefix.Location = New System.Drawing.Point(172, 120)
        Me.txtLabelPrefix.Name = "txtLabelPrefix"
        Me.txtLabelPrefix.Size = New System.Drawing.Size(190, 21)
        Me.txtLabelPrefix.TabIndex = 9
        'lblTxtLabelSuffix
        Me.lblTxtLabelSuffix.AutoSize = True
        Me.lblTxtLabelSuffix.Location = New System.Drawing.Point(12, 150)
        Me.lblTxtLabelSuffix.Name = "lblTxtLabelSuffix"
        Me.lblTxtLabelSuffix.TabIndex = 10
        Me.lblTxtLabelSuffix.Text = "Label suffix"
        'txtLabelSuffix
        Me.txtLabelSuffix.Location = New System.Drawing.Point(172, 147)
        Me.txtLabelSuffix.Name = "txtLabelSuffix"
        Me.txtLabelSuffix.Size = New System.Drawing.Size(190, 21)
        Me.txtLabelSuffix.TabIndex = 11
        'chkReplaceUnderscores
        Me.chkReplaceUnderscores.AutoSize = True
        Me.chkReplaceUnderscores.Location = New System.Drawing.Point(12, 174)
        Me.chkReplaceUnderscores.Name = "chkReplaceUnderscores"
        Me.chkReplaceUnderscores.TabIndex = 12
        Me.chkReplaceUnderscores.Text = "Replace underscores"
        Me.chkReplaceUnderscores.UseVisualStyleBackColor = True
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 206)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 206)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmDefaultLayerStyleCreate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 241)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkReplaceUnderscores)
        Me.Controls.Add(Me.txtLabelSuffix)
        Me.Controls.Add(Me.lblTxtLabelSuffix)
        Me.Controls.Add(Me.txtLabelPrefix)
        Me.Controls.Add(Me.lblTxtLabelPrefix)
        Me.Controls.Add(Me.txtRoadNameSuffix)
        Me.Controls.Add(Me.lblTxtRoadNameSuffix)
        Me.Controls.Add(Me.txtRoadNamePrefix)
        Me.Controls.Add(Me.lblTxtRoadNamePrefix)
        Me.Controls.Add(Me.cboDisplayOrderTwo)
        Me.Controls.Add(Me.lblCboDisplayOrderTwo)
        Me.Controls.Add(Me.cboDIsplayOrderOne)
        Me.Controls.Add(Me.lblCboDIsplayOrderOne)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefaultLayerStyleCreate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Default Layer Names"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboDIsplayOrderOne As System.Windows.Forms.Label
    Friend WithEvents cboDIsplayOrderOne As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboDisplayOrderTwo As System.Windows.Forms.Label
    Friend WithEvents cboDisplayOrderTwo As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtRoadNamePrefix As System.Windows.Forms.Label
    Friend WithEvents txtRoadNamePrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtRoadNameSuffix As System.Windows.Forms.Label
    Friend WithEvents txtRoadNameSuffix As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtLabelPrefix As System.Windows.Forms.Label
    Friend WithEvents txtLabelPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtLabelSuffix As System.Windows.Forms.Label
    Friend WithEvents txtLabelSuffix As System.Windows.Forms.TextBox
    Friend WithEvents chkReplaceUnderscores As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

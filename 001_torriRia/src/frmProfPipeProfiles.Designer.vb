<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfPipeProfiles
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
        Me.lblCboPipeGroup = New System.Windows.Forms.Label()
        Me.cboPipeGroup = New System.Windows.Forms.ComboBox()
        Me.lblTxtsLayer = New System.Windows.Forms.Label()
        Me.txtsLayer = New System.Windows.Forms.TextBox()
        Me.lblCboStructureLayer = New System.Windows.Forms.Label()
        Me.cboStructureLayer = New System.Windows.Forms.ComboBox()
        Me.chkSHowInside = New System.Windows.Forms.CheckBox()
        Me.chkShowOutside = New System.Windows.Forms.CheckBox()
        Me.chkAddEnds = New System.Windows.Forms.CheckBox()
        Me.lblCboPipeTextStyle = New System.Windows.Forms.Label()
        Me.cboPipeTextStyle = New System.Windows.Forms.ComboBox()
        Me.lblCboPipeTextLocation = New System.Windows.Forms.Label()
        Me.cboPipeTextLocation = New System.Windows.Forms.ComboBox()
        Me.lblCboUpstreamStyle = New System.Windows.Forms.Label()
        Me.cboUpstreamStyle = New System.Windows.Forms.ComboBox()
        Me.lblCboDownStreamStyle = New System.Windows.Forms.Label()
        Me.cboDownStreamStyle = New System.Windows.Forms.ComboBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblCboPipeGroup
        Me.lblCboPipeGroup.AutoSize = True
        Me.lblCboPipeGroup.Location = New System.Drawing.Point(12, 15)
        Me.lblCboPipeGroup.Name = "lblCboPipeGroup"
        Me.lblCboPipeGroup.TabIndex = 0
        Me.lblCboPipeGroup.Text = "Pipe group"
        'cboPipeGroup
        Me.cboPipeGroup.Location = New System.Drawing.Point(172, 12)
        Me.cboPipeGroup.Name = "cboPipeGroup"
        Me.cboPipeGroup.Size = New System.Drawing.Size(190, 21)
        Me.cboPipeGroup.TabIndex = 1
        Me.cboPipeGroup.FormattingEnabled = True
        Me.cboPipeGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtsLayer
        Me.lblTxtsLayer.AutoSize = True
        Me.lblTxtsLayer.Location = New System.Drawing.Point(12, 42)
        Me.lblTxtsLayer.Name = "lblTxtsLayer"
        Me.lblTxtsLayer.TabIndex = 2
        Me.lblTxtsLayer.Text = "Pipe layer"
        'txtsLayer
        Me.txtsLayer.Location = New System.Drawing.Point(172, 39)
        Me.txtsLayer.Name = "txtsLayer"
        Me.txtsLayer.Size = New System.Drawing.Size(190, 21)
        Me.txtsLayer.TabIndex = 3
        'lblCboStructureLayer
        Me.lblCboStructureLayer.AutoSize = True
        Me.lblCboStructureLayer.Location = New System.Drawing.Point(12, 69)
        Me.lblCboStructureLayer.Name = "lblCboStructureLayer"
        Me.lblCboStructureLayer.TabIndex = 4
        Me.lblCboStructureLayer.Text = "Structure layer"
        'cboStructureLayer
        Me.cboStructureLayer.Location = New System.Drawing.Point(172, 66)
        Me.cboStructureLayer.Name = "cboStructureLayer"
        Me.cboStructureLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboStructureLayer.TabIndex = 5
        Me.cboStructureLayer.FormattingEnabled = True
        'chkSHowInside
        Me.chkSHowInside.AutoSize = True
        Me.chkSHowInside.Location = New System.Drawing.Point(12, 93)
        Me.chkSHowInside.Name = "chkSHowInside"
        Me.chkSHowInside.TabIndex = 6
        Me.chkSHowInside.Text = "Show inside of pipe"
        Me.chkSHowInside.UseVisualStyleBackColor = True
        'chkShowOutside
        Me.chkShowOutside.AutoSize = True
        Me.chkShowOutside.Location = New System.Drawing.Point(12, 119)
        Me.chkShowOutside.Name = "chkShowOutside"
        Me.chkShowOutside.TabIndex = 7
        Me.chkShowOutside.Text = "Show outside of pipe"
        Me.chkShowOutside.UseVisualStyleBackColor = True
        'chkAddEnds
        Me.chkAddEnds.AutoSize = True
        Me.chkAddEnds.Location = New System.Drawing.Point(12, 145)
        Me.chkAddEnds.Name = "chkAddEnds"
        Me.chkAddEnds.TabIndex = 8
        Me.chkAddEnds.Text = "Add pipe ends"
        Me.chkAddEnds.UseVisualStyleBackColor = True
        'lblCboPipeTextStyle
        Me.lblCboPipeTextStyle.AutoSize = True
        Me.lblCboPipeTextStyle.Location = New System.Drawing.Point(12, 174)
        Me.lblCboPipeTextStyle.Name = "lblCboPipeTextStyle"
        Me.lblCboPipeTextStyle.TabIndex = 9
        Me.lblCboPipeTextStyle.Text = "Pipe text style"
        'cboPipeTextStyle
        Me.cboPipeTextStyle.Location = New System.Drawing.Point(172, 171)
        Me.cboPipeTextStyle.Name = "cboPipeTextStyle"
        Me.cboPipeTextStyle.Size = New System.Drawing.Size(190, 21)
        Me.cboPipeTextStyle.TabIndex = 10
        Me.cboPipeTextStyle.FormattingEnabled = True
        'lblCboPipeTextLocation
        Me.lblCboPipeTextLocation.AutoSize = True
        Me.lblCboPipeTextLocation.Location = New System.Drawing.Point(12, 201)
        Me.lblCboPipeTextLocation.Name = "lblCboPipeTextLocation"
        Me.lblCboPipeTextLocation.TabIndex = 11
        Me.lblCboPipeTextLocation.Text = "Pipe text location"
        'cboPipeTextLocation
        Me.cboPipeTextLocation.Location = New System.Drawing.Point(172, 198)
        Me.cboPipeTextLocation.Name = "cboPipeTextLocation"
        Me.cboPipeTextLocation.Size = New System.Drawing.Size(190, 21)
        Me.cboPipeTextLocation.TabIndex = 12
        Me.cboPipeTextLocation.FormattingEnabled = True
        Me.cboPipeTextLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboUpstreamStyle
        Me.lblCboUpstreamStyle.AutoSize = True
        Me.lblCboUpstreamStyle.Location = New System.Drawing.Point(12, 228)
        Me.lblCboUpstreamStyle.Name = "lblCboUpstreamStyle"
        Me.lblCboUpstreamStyle.TabIndex = 13
        Me.lblCboUpstreamStyle.Text = "Upstream style"
        'cboUpstreamStyle
        Me.cboUpstreamStyle.Location = New System.Drawing.Point(172, 225)
        Me.cboUpstreamStyle.Name = "cboUpstreamStyle"
        Me.cboUpstreamStyle.Size = New System.Drawing.Size(190, 21)
        Me.cboUpstreamStyle.TabIndex = 14
        Me.cboUpstreamStyle.FormattingEnabled = True
        'lblCboDownStreamStyle
        Me.lblCboDownStreamStyle.AutoSize = True
        Me.lblCboDownStreamStyle.Location = New System.Drawing.Point(12, 255)
        Me.lblCboDownStreamStyle.Name = "lblCboDownStreamStyle"
        Me.lblCboDownStreamStyle.TabIndex = 15
        Me.lblCboDownStreamStyle.Text = "Downstream style"
        'cboDownStreamStyle
        Me.cboDownStreamStyle.Location = New System.Drawing.Point(172, 252)
        Me.cboDownStreamStyle.Name = "cboDownStreamStyle"
        Me.cboDownStreamStyle.Size = New System.Drawing.Size(190, 21)
        Me.cboDownStreamStyle.TabIndex = 16
        Me.cboDownStreamStyle.FormattingEnabled = True
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(12, 282)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 17
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(172, 279)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(190, 21)
        Me.txtIDrawingID.TabIndex = 18
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 312)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 19
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 312)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmProfPipeProfiles
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 347)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.cboDownStreamStyle)
        Me.Controls.Add(Me.lblCboDownStreamStyle)
        Me.Controls.Add(Me.cboUpstreamStyle)
        Me.Controls.Add(Me.lblCboUpstreamStyle)
        Me.Controls.Add(Me.cboPipeTextLocation)
        Me.Controls.Add(Me.lblCboPipeTextLocation)
        Me.Controls.Add(Me.cboPipeTextStyle)
        Me.Controls.Add(Me.lblCboPipeTextStyle)
        Me.Controls.Add(Me.chkAddEnds)
        Me.Controls.Add(Me.chkShowOutside)
        Me.Controls.Add(Me.chkSHowInside)
        Me.Controls.Add(Me.cboStructureLayer)
        Me.Controls.Add(Me.lblCboStructureLayer)
        Me.Controls.Add(Me.txtsLayer)
        Me.Controls.Add(Me.lblTxtsLayer)
        Me.Controls.Add(Me.cboPipeGroup)
        Me.Controls.Add(Me.lblCboPipeGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfPipeProfiles"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pipe Profiles"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboPipeGroup As System.Windows.Forms.Label
    Friend WithEvents cboPipeGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtsLayer As System.Windows.Forms.Label
    Friend WithEvents txtsLayer As System.Windows.Forms.TextBox
    Friend WithEvents lblCboStructureLayer As System.Windows.Forms.Label
    Friend WithEvents cboStructureLayer As System.Windows.Forms.ComboBox
    Friend WithEvents chkSHowInside As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowOutside As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddEnds As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboPipeTextStyle As System.Windows.Forms.Label
    Friend WithEvents cboPipeTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboPipeTextLocation As System.Windows.Forms.Label
    Friend WithEvents cboPipeTextLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboUpstreamStyle As System.Windows.Forms.Label
    Friend WithEvents cboUpstreamStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboDownStreamStyle As System.Windows.Forms.Label
    Friend WithEvents cboDownStreamStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfOtherProfiles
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
        Me.lblTxtsOtherLayer = New System.Windows.Forms.Label()
        Me.txtsOtherLayer = New System.Windows.Forms.TextBox()
        Me.grpOptOffset = New System.Windows.Forms.GroupBox()
        Me.optOffset1 = New System.Windows.Forms.RadioButton()
        Me.optOffset2 = New System.Windows.Forms.RadioButton()
        Me.optOffset3 = New System.Windows.Forms.RadioButton()
        Me.lblCboAlignment = New System.Windows.Forms.Label()
        Me.cboAlignment = New System.Windows.Forms.ComboBox()
        Me.lblCboCode = New System.Windows.Forms.Label()
        Me.cboCode = New System.Windows.Forms.ComboBox()
        Me.lblTxtdOffset = New System.Windows.Forms.Label()
        Me.txtdOffset = New System.Windows.Forms.TextBox()
        Me.lblTxtdDatumShift = New System.Windows.Forms.Label()
        Me.txtdDatumShift = New System.Windows.Forms.TextBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.grpOptOffset.SuspendLayout()
        Me.SuspendLayout()
        'lblTxtsOtherLayer
        Me.lblTxtsOtherLayer.AutoSize = True
        Me.lblTxtsOtherLayer.Location = New System.Drawing.Point(12, 15)
        Me.lblTxtsOtherLayer.Name = "lblTxtsOtherLayer"
        Me.lblTxtsOtherLayer.TabIndex = 0
        Me.lblTxtsOtherLayer.Text = "Profile layer"
        'txtsOtherLayer
        Me.txtsOtherLayer.Location = New System.Drawing.Point(172, 12)
        Me.txtsOtherLayer.Name = "txtsOtherLayer"
        Me.txtsOtherLayer.Size = New System.Drawing.Size(190, 21)
        Me.txtsOtherLayer.TabIndex = 1
        'grpOptOffset
        Me.grpOptOffset.Location = New System.Drawing.Point(12, 39)
        Me.grpOptOffset.Name = "grpOptOffset"
        Me.grpOptOffset.Size = New System.Drawing.Size(350, 89)
        Me.grpOptOffset.TabIndex = 2
        Me.grpOptOffset.Text = "Offset from"
        Me.grpOptOffset.TabStop = False
        Me.grpOptOffset.Controls.Add(Me.optOffset1)
        Me.grpOptOffset.Controls.Add(Me.optOffset2)
        Me.grpOptOffset.Controls.Add(Me.optOffset3)
        'optOffset1
        Me.optOffset1.AutoSize = True
        Me.optOffset1.Location = New System.Drawing.Point(10, 18)
        Me.optOffset1.Name = "optOffset1"
        Me.optOffset1.TabIndex = 3
        Me.optOffset1.Text = "Alignment"
        Me.optOffset1.UseVisualStyleBackColor = True
        'optOffset2
        Me.optOffset2.AutoSize = True
        Me.optOffset2.Location = New System.Drawing.Point(10, 41)
        Me.optOffset2.Name = "optOffset2"
        Me.optOffset2.TabIndex = 4
        Me.optOffset2.Text = "Code"
        Me.optOffset2.UseVisualStyleBackColor = True
        'optOffset3
        Me.optOffset3.AutoSize = True
        Me.optOffset3.Location = New System.Drawing.Point(10, 64)
        Me.optOffset3.Name = "optOffset3"
        Me.optOffset3.TabIndex = 5
        Me.optOffset3.Text = "Fixed offset"
        Me.optOffset3.UseVisualStyleBackColor = True
        'lblCboAlignment
        Me.lblCboAlignment.AutoSize = True
        Me.lblCboAlignment.Location = New System.Drawing.Point(12, 137)
        Me.lblCboAlignment.Name = "lblCboAlignment"
        Me.lblCboAlignment.TabIndex = 6
        Me.lblCboAlignment.Text = "Alignment"
        'cboAlignment
        Me.cboAlignment.Location = New System.Drawing.Point(172, 134)
        Me.cboAlignment.Name = "cboAlignment"
        Me.cboAlignment.Size = New System.Drawing.Size(190, 21)
        Me.cboAlignment.TabIndex = 7
        Me.cboAlignment.FormattingEnabled = True
        'lblCboCode
        Me.lblCboCode.AutoSize = True
        Me.lblCboCode.Location = New System.Drawing.Point(12, 164)
        Me.lblCboCode.Name = "lblCboCode"
        Me.lblCboCode.TabIndex = 8
        Me.lblCboCode.Text = "Code"
        'cboCode
        Me.cboCode.Location = New System.Drawing.Point(172, 161)
        Me.cboCode.Name = "cboCode"
        Me.cboCode.Size = New System.Drawing.Size(190, 21)
        Me.cboCode.TabIndex = 9
        Me.cboCode.FormattingEnabled = True
        Me.cboCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtdOffset
        Me.lblTxtdOffset.AutoSize = True
        Me.lblTxtdOffset.Location = New System.Drawing.Point(12, 191)
        Me.lblTxtdOffset.Name = "lblTxtdOffset"
        Me.lblTxtdOffset.TabIndex = 10
        Me.lblTxtdOffset.Text = "Fixed offset"
        'txtdOffset
        Me.txtdOffset.Location = New System.Drawing.Point(172, 188)
        Me.txtdOffset.Name = "txtdOffset"
        Me.txtdOffset.Size = New System.Drawing.Size(190, 21)
        Me.txtdOffset.TabIndex = 11
        'lblTxtdDatumShift
        Me.lblTxtdDatumShift.AutoSize = True
        Me.lblTxtdDatumShift.Location = New System.Drawing.Point(12, 218)
        Me.lblTxtdDatumShift.Name = "lblTxtdDatumShift"
        Me.lblTxtdDatumShift.TabIndex = 12
        Me.lblTxtdDatumShift.Text = "Datum shift"
        'txtdDatumShift
        Me.txtdDatumShift.Location = New System.Drawing.Point(172, 215)
        Me.txtdDatumShift.Name = "txtdDatumShift"
        Me.txtdDatumShift.Size = New System.Drawing.Size(190, 21)
        Me.txtdDatumShift.TabIndex = 13
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(12, 245)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 14
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(172, 242)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(190, 21)
        Me.txtIDrawingID.TabIndex = 15
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 275)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 275)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 17
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmProfOtherProfiles
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 310)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.txtdDatumShift)
        Me.Controls.Add(Me.lblTxtdDatumShift)
        Me.Controls.Add(Me.txtdOffset)
        Me.Controls.Add(Me.lblTxtdOffset)
        Me.Controls.Add(Me.cboCode)
        Me.Controls.Add(Me.lblCboCode)
        Me.Controls.Add(Me.cboAlignment)
        Me.Controls.Add(Me.lblCboAlignment)
        Me.Controls.Add(Me.grpOptOffset)
        Me.Controls.Add(Me.txtsOtherLayer)
        Me.Controls.Add(Me.lblTxtsOtherLayer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfOtherProfiles"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Other Profiles"
        Me.grpOptOffset.ResumeLayout(False)
        Me.grpOptOffset.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsOtherLayer As System.Windows.Forms.Label
    Friend WithEvents txtsOtherLayer As System.Windows.Forms.TextBox
    Friend WithEvents grpOptOffset As System.Windows.Forms.GroupBox
    Friend WithEvents optOffset1 As System.Windows.Forms.RadioButton
    Friend WithEvents optOffset2 As System.Windows.Forms.RadioButton
    Friend WithEvents optOffset3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblCboAlignment As System.Windows.Forms.Label
    Friend WithEvents cboAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboCode As System.Windows.Forms.Label
    Friend WithEvents cboCode As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtdOffset As System.Windows.Forms.Label
    Friend WithEvents txtdOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdDatumShift As System.Windows.Forms.Label
    Friend WithEvents txtdDatumShift As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

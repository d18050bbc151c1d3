<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfPlanViewport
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
        Me.lblTxtsHeading1 = New System.Windows.Forms.Label()
        Me.txtsHeading1 = New System.Windows.Forms.TextBox()
        Me.lblTxtsHeading2 = New System.Windows.Forms.Label()
        Me.txtsHeading2 = New System.Windows.Forms.TextBox()
        Me.lblCboHeadingLayer = New System.Windows.Forms.Label()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.lblCboHeadingStyle = New System.Windows.Forms.Label()
        Me.cboHeadingStyle = New System.Windows.Forms.ComboBox()
        Me.lblTxtDHeadingHeight = New System.Windows.Forms.Label()
        Me.txtDHeadingHeight = New System.Windows.Forms.TextBox()
        Me.lblCboTextLayer = New System.Windows.Forms.Label()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.lblCboTextStyle = New System.Windows.Forms.Label()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.lblTxtDTextHeight = New System.Windows.Forms.Label()
        Me.txtDTextHeight = New System.Windows.Forms.TextBox()
        Me.lblTxtSTextPrefix = New System.Windows.Forms.Label()
        Me.txtSTextPrefix = New System.Windows.Forms.TextBox()
        Me.lblTxtSTextSuffix = New System.Windows.Forms.Label()
        Me.txtSTextSuffix = New System.Windows.Forms.TextBox()
        Me.lblCboDecimals = New System.Windows.Forms.Label()
        Me.cboDecimals = New System.Windows.Forms.ComboBox()
        Me.lblTxtDRowHeight = New System.Windows.Forms.Label()
        Me.txtDRowHeight = New System.Windows.Forms.TextBox()
        Me.lblTxtdleftwidth = New System.Windows.Forms.Label()
        Me.txtdleftwidth = New System.Windows.Forms.TextBox()
        Me.lblTxtdrightwidth = New System.Windows.Forms.Label()
        Me.txtdrightwidth = New System.Windows.Forms.TextBox()
        Me.chkOutLineOnly = New System.Windows.Forms.CheckBox()
        Me.lblCboLocation = New System.Windows.Forms.Label()
        Me.cboLocation = New System.Windows.Forms.ComboBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblTxtsHeading1
        Me.lblTxtsHeading1.AutoSize = True
        Me.lblTxtsHeading1.Location = New System.Drawing.Point(12, 15)
        Me.lblTxtsHeading1.Name = "lblTxtsHeading1"
        Me.lblTxtsHeading1.TabIndex = 0
        Me.lblTxtsHeading1.Text = "Heading line 1"
        'txtsHeading1
        Me.txtsHeading1.Location = New System.Drawing.Point(172, 12)
        Me.txtsHeading1.Name = "txtsHeading1"
        Me.txtsHeading1.Size = New System.Drawing.Size(190, 21)
        Me.txtsHeading1.TabIndex = 1
        'lblTxtsHeading2
        Me.lblTxtsHeading2.AutoSize = True
        Me.lblTxtsHeading2.Location = New System.Drawing.Point(12, 42)
        Me.lblTxtsHeading2.Name = "lblTxtsHeading2"
        Me.lblTxtsHeading2.TabIndex = 2
        Me.lblTxtsHeading2.Text = "Heading line 2"
        'txtsHeading2
        Me.txtsHeading2.Location = New System.Drawing.Point(172, 39)
        Me.txtsHeading2.Name = "txtsHeading2"
        Me.txtsHeading2.Size = New System.Drawing.Size(190, 21)
        Me.txtsHeading2.TabIndex = 3
        'lblCboHeadingLayer
        Me.lblCboHeadingLayer.AutoSize = True
        Me.lblCboHeadingLayer.Location = New System.Drawing.Point(12, 69)
        Me.lblCboHeadingLayer.Name = "lblCboHeadingLayer"
        Me.lblCboHeadingLayer.TabIndex = 4
        Me.lblCboHeadingLayer.Text = "Heading layer"
        'cboHeadingLayer
        Me.cboHeadingLayer.Location = New System.Drawing.Point(172, 66)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboHeadingLayer.TabIndex = 5
        Me.cboHeadingLayer.FormattingEnabled = True
        'lblCboHeadingStyle
        Me.lblCboHeadingStyle.AutoSize = True
        Me.lblCboHeadingStyle.Location = New System.Drawing.Point(12, 96)
        Me.lblCboHeadingStyle.Name = "lblCboHeadingStyle"
        Me.lblCboHeadingStyle.TabIndex = 6
        Me.lblCboHeadingStyle.Text = "Heading text style"
        'cboHeadingStyle
        Me.cboHeadingStyle.Location = New System.Drawing.Point(172, 93)
        Me.cboHeadingStyle.Name = "cboHeadingStyle"
        Me.cboHeadingStyle.Size = New System.Drawing.Size(190, 21)
        Me.cboHeadingStyle.TabIndex = 7
        Me.cboHeadingStyle.FormattingEnabled = True
        'lblTxtDHeadingHeight
        Me.lblTxtDHeadingHeight.AutoSize = True
        Me.lblTxtDHeadingHeight.Location = New System.Drawing.Point(12, 123)
        Me.lblTxtDHeadingHeight.Name = "lblTxtDHeadingHeight"
        Me.lblTxtDHeadingHeight.TabIndex = 8
        Me.lblTxtDHeadingHeight.Text = "Heading text height"
        'txtDHeadingHeight
        Me.txtDHeadingHeight.Location = New System.Drawing.Point(172, 120)
        Me.txtDHeadingHeight.Name = "txtDHeadingHeight"
        Me.txtDHeadingHeight.Size = New System.Drawing.Size(190, 21)
        Me.txtDHeadingHeight.TabIndex = 9
        'lblCboTextLayer
        Me.lblCboTextLayer.AutoSize = True
        Me.lblCboTextLayer.Location = New System.Drawing.Point(12, 150)
        Me.lblCboTextLayer.Name = "lblCboTextLayer"
        Me.lblCboTextLayer.TabIndex = 10
        Me.lblCboTextLayer.Text = "Text layer"
        'cboTextLayer
        Me.cboTextLayer.Location = New System.Drawing.Point(172, 147)
        Me.cboTextLayer.Name = "cboTextLayer"
        Me.cboTextLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboTextLayer.TabIndex = 11
        Me.cboTextLayer.FormattingEnabled = True
        'lblCboTextStyle
        Me.lblCboTextStyle.AutoSize = True
        Me.lblCboTextStyle.Location = New System.Drawing.Point(12, 177)
        Me.lblCboTextStyle.Name = "lblCboTextStyle"
        Me.lblCboTextStyle.TabIndex = 12
        Me.lblCboTextStyle.Text = "Text style"
        'cboTextStyle
        Me.cboTextStyle.Location = New System.Drawing.Point(172, 174)
        Me.cboTextStyle.Name = "cboTextStyle"
        Me.cboTextStyle.Size = New System.Drawing.Size(190, 21)
        Me.cboTextStyle.TabIndex = 13
        Me.cboTextStyle.FormattingEnabled = True
        'lblTxtDTextHeight
        Me.lblTxtDTextHeight.AutoSize = True
        Me.lblTxtDTextHeight.Location = New System.Drawing.Point(12, 204)
        Me.lblTxtDTextHeight.Name = "lblTxtDTextHeight"
        Me.lblTxtDTextHeight.TabIndex = 14
        Me.lblTxtDTextHeight.Text = "Text height"
        'txtDTextHeight
        Me.txtDTextHeight.Location = New System.Drawing.Point(172, 201)
        Me.txtDTextHeight.Name = "txtDTextHeight"
        Me.txtDTextHeight.Size = New System.Drawing.Size(190, 21)
        Me.txtDTextHeight.TabIndex = 15
        'lblTxtSTextPrefix
        Me.lblTxtSTextPrefix.AutoSize = True
        Me.lblTxtSTextPrefix.Location = New System.Drawing.Point(12, 231)
        Me.lblTxtSTextPrefix.Name = "lblTxtSTextPrefix"
        Me.lblTxtSTextPrefix.TabIndex = 16
        Me.lblTxtSTextPrefix.Text = "Text prefix"
        'txtSTextPrefix
        Me.txtSTextPrefix.Location = New System.Drawing.Point(172, 228)
        Me.txtSTextPrefix.Name = "txtSTextPrefix"
        Me.txtSTextPrefix.Size = New System.Drawing.Size(190, 21)
        Me.txtSTextPrefix.TabIndex = 17
        'lblTxtSTextSuffix
        Me.lblTxtSTextSuffix.AutoSize = True
        Me.lblTxtSTextSuffix.Location = New System.Drawing.Point(12, 258)
        Me.lblTxtSTextSuffix.Name = "lblTxtSTextSuffix"
        Me.lblTxtSTextSuffix.TabIndex = 18
        Me.lblTxtSTextSuffix.Text = "Text suffix"
        'txtSTextSuffix
        Me.txtSTextSuffix.Location = New System.Drawing.Point(172, 255)
        Me.txtSTextSuffix.Name = "txtSTextSuffix"
        Me.txtSTextSuffix.Size = New System.Drawing.Size(190, 21)
        Me.txtSTextSuffix.TabIndex = 19
        'lblCboDecimals
        Me.lblCboDecimals.AutoSize = True
        Me.lblCboDecimals.Location = New System.Drawing.Point(12, 285)
        Me.lblCboDecimals.Name = "lblCboDecimals"
        Me.lblCboDecimals.TabIndex = 20
        Me.lblCboDecimals.Text = "Decimals"
        'cboDecimals
        Me.cboDecimals.Location = New System.Drawing.Point(172, 282)
        Me.cboDecimals.Name = "cboDecimals"
        Me.cboDecimals.Size = New System.Drawing.Size(190, 21)
        Me.cboDecimals.TabIndex = 21
        Me.cboDecimals.FormattingEnabled = True
        Me.cboDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtDRowHeight
        Me.lblTxtDRowHeight.AutoSize = True
        Me.lblTxtDRowHeight.Location = New System.Drawing.Point(12, 312)
        Me.lblTxtDRowHeight.Name = "lblTxtDRowHeight"
        Me.lblTxtDRowHeight.TabIndex = 22
        Me.lblTxtDRowHeight.Text = "Row height"
        'txtDRowHeight
        Me.txtDRowHeight.Location = New System.Drawing.Point(172, 309)
        Me.txtDRowHeight.Name = "txtDRowHeight"
        Me.txtDRowHeight.Size = New System.Drawing.Size(190, 21)
        Me.txtDRowHeight.TabIndex = 23
        'lblTxtdleftwidth
        Me.lblTxtdleftwidth.AutoSize = True
        Me.lblTxtdleftwidth.Location = New System.Drawing.Point(12, 339)
        Me.lblTxtdleftwidth.Name = "lblTxtdleftwidth"
        Me.lblTxtdleftwidth.TabIndex = 24
        Me.lblTxtdleftwidth.Text = "Left width"
        'txtdleftwidth
        Me.txtdleftwidth.Location = New System.Drawing.Point(172, 336)
        Me.txtdleftwidth.Name = "txtdleftwidth"
        Me.txtdleftwidth.Size = New System.Drawing.Size(190, 21)
        Me.txtdleftwidth.TabIndex = 25
        'lblTxtdrightwidth
        Me.lblTxtdrightwidth.AutoSize = True
        Me.lblTxtdrightwidth.Location = New System.Drawing.Point(12, 366)
        Me.lblTxtdrightwidth.Name = "lblTxtdrightwidth"
        Me.lblTxtdrightwidth.TabIndex = 26
        Me.lblTxtdrightwidth.Text = "Right width"
        'txtdrightwidth
        Me.txtdrightwidth.Location = New System.Drawing.Point(172, 363)
        Me.txtdrightwidth.Name = "txtdrightwidth"
        Me.txtdrightwidth.Size = New System.Drawing.Size(190, 21)
        Me.txtdrightwidth.TabIndex = 27
        'chkOutLineOnly
        Me.chkOutLineOnly.AutoSize = True
        Me.chkOutLineOnly.Location = New System.Drawing.Point(12, 390)
        Me.chkOutLineOnly.Name = "chkOutLineOnly"
        Me.chkOutLineOnly.TabIndex = 28
        Me.chkOutLineOnly.Text = "Outline only"
        Me.chkOutLineOnly.UseVisualStyleBackColor = True
        'lblCboLocation
        Me.lblCboLocation.AutoSize = True
        Me.lblCboLocation.Location = New System.Drawing.Point(12, 419)
        Me.lblCboLocation.Name = "lblCboLocation"
        Me.lblCboLocation.TabIndex = 29
        Me.lblCboLocation.Text = "Location"
        'cboLocation
        Me.cboLocation.Location = New System.Drawing.Point(172, 416)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.Size = New System.Drawing.Size(190, 21)
        Me.cboLocation.TabIndex = 30
        Me.cboLocation.FormattingEnabled = True
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(12, 446)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 31
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(172, 443)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(190, 21)
        Me.txtIDrawingID.TabIndex = 32
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 476)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 33
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 476)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 34
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmProfPlanViewport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 511)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.cboLocation)
        Me.Controls.Add(Me.lblCboLocation)
        Me.Controls.Add(Me.chkOutLineOnly)
        Me.Controls.Add(Me.txtdrightwidth)
        Me.Controls.Add(Me.lblTxtdrightwidth)
        Me.Controls.Add(Me.txtdleftwidth)
        Me.Controls.Add(Me.lblTxtdleftwidth)
        Me.Controls.Add(Me.txtDRowHeight)
        Me.Controls.Add(Me.lblTxtDRowHeight)
        Me.Controls.Add(Me.cboDecimals)
        Me.Controls.Add(Me.lblCboDecimals)
        Me.Controls.Add(Me.txtSTextSuffix)
        Me.Controls.Add(Me.lblTxtSTextSuffix)
        Me.Controls.Add(Me.txtSTextPrefix)
        Me.Controls.Add(Me.lblTxtSTextPrefix)
        Me.Controls.Add(Me.txtDTextHeight)
        Me.Controls.Add(Me.lblTxtDTextHeight)
        Me.Controls.Add(Me.cboTextStyle)
        Me.Controls.Add(Me.lblCboTextStyle)
        Me.Controls.Add(Me.cboTextLayer)
        Me.Controls.Add(Me.lblCboTextLayer)
        Me.Controls.Add(Me.txtDHeadingHeight)
        Me.Controls.Add(Me.lblTxtDHeadingHeight)
        Me.Controls.Add(Me.cboHeadingStyle)
        Me.Controls.Add(Me.lblCboHeadingStyle)
        Me.Controls.Add(Me.cboHeadingLayer)
        Me.Controls.Add(Me.lblCboHeadingLayer)
        Me.Controls.Add(Me.txtsHeading2)
        Me.Controls.Add(Me.lblTxtsHeading2)
        Me.Controls.Add(Me.txtsHeading1)
        Me.Controls.Add(Me.lblTxtsHeading1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfPlanViewport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plan Viewport Band"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsHeading1 As System.Windows.Forms.Label
    Friend WithEvents txtsHeading1 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtsHeading2 As System.Windows.Forms.Label
    Friend WithEvents txtsHeading2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCboHeadingLayer As System.Windows.Forms.Label
    Friend WithEvents cboHeadingLayer As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboHeadingStyle As System.Windows.Forms.Label
    Friend WithEvents cboHeadingStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDHeadingHeight As System.Windows.Forms.Label
    Friend WithEvents txtDHeadingHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblCboTextLayer As System.Windows.Forms.Label
    Friend WithEvents cboTextLayer As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboTextStyle As System.Windows.Forms.Label
    Friend WithEvents cboTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDTextHeight As System.Windows.Forms.Label
    Friend WithEvents txtDTextHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtSTextPrefix As System.Windows.Forms.Label
    Friend WithEvents txtSTextPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtSTextSuffix As System.Windows.Forms.Label
    Friend WithEvents txtSTextSuffix As System.Windows.Forms.TextBox
    Friend WithEvents lblCboDecimals As System.Windows.Forms.Label
    Friend WithEvents cboDecimals As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDRowHeight As System.Windows.Forms.Label
    Friend WithEvents txtDRowHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdleftwidth As System.Windows.Forms.Label
    Friend WithEvents txtdleftwidth As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdrightwidth As System.Windows.Forms.Label
    Friend WithEvents txtdrightwidth As System.Windows.Forms.TextBox
    Friend WithEvents chkOutLineOnly As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboLocation As System.Windows.Forms.Label
    Friend WithEvents cboLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

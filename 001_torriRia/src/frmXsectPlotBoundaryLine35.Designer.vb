<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotBoundaryLine35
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
        Me.grpOptOffset = New System.Windows.Forms.GroupBox()
        Me.optOffset1 = New System.Windows.Forms.RadioButton()
        Me.optOffset2 = New System.Windows.Forms.RadioButton()
        Me.optOffset3 = New System.Windows.Forms.RadioButton()
        Me.lblCboAlignment = New System.Windows.Forms.Label()
        Me.cboAlignment = New System.Windows.Forms.ComboBox()
        Me.lblCboRoadLabel = New System.Windows.Forms.Label()
        Me.cboRoadLabel = New System.Windows.Forms.ComboBox()
        Me.lblTxtDFixed = New System.Windows.Forms.Label()
        Me.txtDFixed = New System.Windows.Forms.TextBox()
        Me.lblCboMainSurface = New System.Windows.Forms.Label()
        Me.cboMainSurface = New System.Windows.Forms.ComboBox()
        Me.lblCboAlternateSurface = New System.Windows.Forms.Label()
        Me.cboAlternateSurface = New System.Windows.Forms.ComboBox()
        Me.lblTxtDDistAbove = New System.Windows.Forms.Label()
        Me.txtDDistAbove = New System.Windows.Forms.TextBox()
        Me.lblTxtDDistBelow = New System.Windows.Forms.Label()
        Me.txtDDistBelow = New System.Windows.Forms.TextBox()
        Me.lblCboLineLayer = New System.Windows.Forms.Label()
        Me.cboLineLayer = New System.Windows.Forms.ComboBox()
        Me.chkAddText = New System.Windows.Forms.CheckBox()
        Me.lblTxtText = New System.Windows.Forms.Label()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.chkAddOffset = New System.Windows.Forms.CheckBox()
        Me.lblTxtSOffsetPrefix = New System.Windows.Forms.Label()
        Me.txtSOffsetPrefix = New System.Windows.Forms.TextBox()
        Me.lblCboDecimalsOffset = New System.Windows.Forms.Label()
        Me.cboDecimalsOffset = New System.Windows.Forms.ComboBox()
        Me.chkAddLevel = New System.Windows.Forms.CheckBox()
        Me.lblTxtSLevelPrefix = New System.Windows.Forms.Label()
        Me.txtSLevelPrefix = New System.Windows.Forms.TextBox()
        Me.lblCboDecimalsLevel = New System.Windows.Forms.Label()
        Me.cboDecimalsLevel = New System.Windows.Forms.ComboBox()
        Me.lblTxtDHeight = New System.Windows.Forms.Label()
        Me.txtDHeight = New System.Windows.Forms.TextBox()
        Me.lblCboTextFont = New System.Windows.Forms.Label()
        Me.cboTextFont = New System.Windows.Forms.ComboBox()
        Me.lblCboTextLayer = New System.Windows.Forms.Label()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.lblTxtDTextAngle = New System.Windows.Forms.Label()
        Me.txtDTextAngle = New System.Windows.Forms.TextBox()
        Me.lblTxtDXOffsetforText = New System.Windows.Forms.Label()
        Me.txtDXOffsetforText = New System.Windows.Forms.TextBox()
        Me.lblTxtDYOffsetForText = New System.Windows.Forms.Label()
        Me.txtDYOffsetForText = New System.Windows.Forms.TextBox()
        Me.lblCboTextHorizontal = New System.Windows.Forms.Label()
        Me.cboTextHorizontal = New System.Windows.Forms.ComboBox()
        Me.lblCboTextVertical = New System.Windows.Forms.Label()
        Me.cboTextVertical = New System.Windows.Forms.ComboBox()
        Me.chkAttachSymbol = New System.Windows.Forms.CheckBox()
        Me.lblCboSymbolName = New System.Windows.Forms.Label()
        Me.cboSymbolName = New System.Windows.Forms.ComboBox()
        Me.lblCboSymbolLayer = New System.Windows.Forms.Label()
        Me.cboSymbolLayer = New System.Windows.Forms.ComboBox()
        Me.lblTxtDSymbolXOffset = New System.Windows.Forms.Label()
        Me.txtDSymbolXOffset = New System.Windows.Forms.TextBox()
        Me.lblTxtDSymbolYOffset = New System.Windows.Forms.Label()
        Me.txtDSymbolYOffset = New System.Windows.Forms.TextBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.grpOptOffset.SuspendLayout()
        Me.SuspendLayout()
        'grpOptOffset
        Me.grpOptOffset.Location = New System.Drawing.Point(12, 12)
        Me.grpOptOffset.Name = "grpOptOffset"
        Me.grpOptOffset.Size = New System.Drawing.Size(350, 89)
        Me.grpOptOffset.TabIndex = 0
        Me.grpOptOffset.Text = "Offset from"
        Me.grpOptOffset.TabStop = False
        Me.grpOptOffset.Controls.Add(Me.optOffset1)
        Me.grpOptOffset.Controls.Add(Me.optOffset2)
        Me.grpOptOffset.Controls.Add(Me.optOffset3)
        'optOffset1
        Me.optOffset1.AutoSize = True
        Me.optOffset1.Location = New System.Drawing.Point(10, 18)
        Me.optOffset1.Name = "optOffset1"
        Me.optOffset1.TabIndex = 1
        Me.optOffset1.Text = "Alignment"
        Me.optOffset1.UseVisualStyleBackColor = True
        'optOffset2
        Me.optOffset2.AutoSize = True
        Me.optOffset2.Location = New System.Drawing.Point(10, 41)
        Me.optOffset2.Name = "optOffset2"
        Me.optOffset2.TabIndex = 2
        Me.optOffset2.Text = "Road label"
        Me.optOffset2.UseVisualStyleBackColor = True
        'optOffset3
        Me.optOffset3.AutoSize = True
        Me.optOffset3.Location = New System.Drawing.Point(10, 64)
        Me.optOffset3.Name = "optOffset3"
        Me.optOffset3.TabIndex = 3
        Me.optOffset3.Text = "Fixed offset"
        Me.optOffset3.UseVisualStyleBackColor = True
        'lblCboAlignment
        Me.lblCboAlignment.AutoSize = True
        Me.lblCboAlignment.Location = New System.Drawing.Point(12, 110)
        Me.lblCboAlignment.Name = "lblCboAlignment"
        Me.lblCboAlignment.TabIndex = 4
        Me.lblCboAlignment.Text = "Alignment"
        'cboAlignment
        Me.cboAlignment.Location = New System.Drawing.Point(172, 107)
        Me.cboAlignment.Name = "cboAlignment"
        Me.cboAlignment.Size = New System.Drawing.Size(190, 21)
        Me.cboAlignment.TabIndex = 5
        Me.cboAlignment.FormattingEnabled = True
        'lblCboRoadLabel
        Me.lblCboRoadLabel.AutoSize = True
        Me.lblCboRoadLabel.Location = New System.Drawing.Point(12, 137)
        Me.lblCboRoadLabel.Name = "lblCboRoadLabel"
        Me.lblCboRoadLabel.TabIndex = 6
        Me.lblCboRoadLabel.Text = "Road label"
        'cboRoadLabel
        Me.cboRoadLabel.Location = New System.Drawing.Point(172, 134)
        Me.cboRoadLabel.Name = "cboRoadLabel"
        Me.cboRoadLabel.Size = New System.Drawing.Size(190, 21)
        Me.cboRoadLabel.TabIndex = 7
        Me.cboRoadLabel.FormattingEnabled = True
        Me.cboRoadLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtDFixed
        Me.lblTxtDFixed.AutoSize = True
        Me.lblTxtDFixed.Location = New System.Drawing.Point(12, 164)
        Me.lblTxtDFixed.Name = "lblTxtDFixed"
        Me.lblTxtDFixed.TabIndex = 8
        Me.lblTxtDFixed.Text = "Fixed offset"
        'txtDFixed
        Me.txtDFixed.Location = New System.Drawing.Point(172, 161)
        Me.txtDFixed.Name = "txtDFixed"
        Me.txtDFixed.Size = New System.Drawing.Size(190, 21)
        Me.txtDFixed.TabIndex = 9
        'lblCboMainSurface
        Me.lblCboMainSurface.AutoSize = True
        Me.lblCboMainSurface.Location = New System.Drawing.Point(12, 191)
        Me.lblCboMainSurface.Name = "lblCboMainSurface"
        Me.lblCboMainSurface.TabIndex = 10
        Me.lblCboMainSurface.Text = "Main surface"
        'cboMainSurface
        Me.cboMainSurface.Location = New System.Drawing.Point(172, 188)
        Me.cboMainSurface.Name = "cboMainSurface"
        Me.cboMainSurface.Size = New System.Drawing.Size(190, 21)
        Me.cboMainSurface.TabIndex = 11
        Me.cboMainSurface.FormattingEnabled = True
        'lblCboAlternateSurface
        Me.lblCboAlternateSurface.AutoSize = True
        Me.lblCboAlternateSurface.Location = New System.Drawing.Point(12, 218)
        Me.lblCboAlternateSurface.Name = "lblCboAlternateSurface"
        Me.lblCboAlternateSurface.TabIndex = 12
        Me.lblCboAlternateSurface.Text = "Alternate surface"
        'cboAlternateSurface
        Me.cboAlternateSurface.Location = New System.Drawing.Point(172, 215)
        Me.cboAlternateSurface.Name = "cboAlternateSurface"
        Me.cboAlternateSurface.Size = New System.Drawing.Size(190, 21)
        Me.cboAlternateSurface.TabIndex = 13
        Me.cboAlternateSurface.FormattingEnabled = True
        'lblTxtDDistAbove
        Me.lblTxtDDistAbove.AutoSize = True
        Me.lblTxtDDistAbove.Location = New System.Drawing.Point(12, 245)
        Me.lblTxtDDistAbove.Name = "lblTxtDDistAbove"
        Me.lblTxtDDistAbove.TabIndex = 14
        Me.lblTxtDDistAbove.Text = "Distance above"
        'txtDDistAbove
        Me.txtDDistAbove.Location = New System.Drawing.Point(172, 242)
        Me.txtDDistAbove.Name = "txtDDistAbove"
        Me.txtDDistAbove.Size = New System.Drawing.Size(190, 21)
        Me.txtDDistAbove.TabIndex = 15
        'lblTxtDDistBelow
        Me.lblTxtDDistBelow.AutoSize = True
        Me.lblTxtDDistBelow.Location = New System.Drawing.Point(12, 272)
        Me.lblTxtDDistBelow.Name = "lblTxtDDistBelow"
        Me.lblTxtDDistBelow.TabIndex = 16
        Me.lblTxtDDistBelow.Text = "Distance below"
        'txtDDistBelow
        Me.txtDDistBelow.Location = New System.Drawing.Point(172, 269)
        Me.txtDDistBelow.Name = "txtDDistBelow"
        Me.txtDDistBelow.Size = New System.Drawing.Size(190, 21)
        Me.txtDDistBelow.TabIndex = 17
        'lblCboLineLayer
        Me.lblCboLineLayer.AutoSize = True
        Me.lblCboLineLayer.Location = New System.Drawing.Point(12, 299)
        Me.lblCboLineLayer.Name = "lblCboLineLayer"
        Me.lblCboLineLayer.TabIndex = 18
        Me.lblCboLineLayer.Text = "Line layer"
        'cboLineLayer
        Me.cboLineLayer.Location = New System.Drawing.Point(172, 296)
        Me.cboLineLayer.Name = "cboLineLayer"
        Me.cboLineLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboLineLayer.TabIndex = 19
        Me.cboLineLayer.FormattingEnabled = True
        'chkAddText
        Me.chkAddText.AutoSize = True
        Me.chkAddText.Location = New System.Drawing.Point(12, 323)
        Me.chkAddText.Name = "chkAddText"
        Me.chkAddText.TabIndex = 20
        Me.chkAddText.Text = "Add text"
        Me.chkAddText.UseVisualStyleBackColor = True
        'lblTxtText
        Me.lblTxtText.AutoSize = True
        Me.lblTxtText.Location = New System.Drawing.Point(12, 352)
        Me.lblTxtText.Name = "lblTxtText"
        Me.lblTxtText.TabIndex = 21
        Me.lblTxtText.Text = "Text"
        'txtText
        Me.txtText.Location = New System.Drawing.Point(172, 349)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(190, 21)
        Me.txtText.TabIndex = 22
        'chkAddOffset
        Me.chkAddOffset.AutoSize = True
        Me.chkAddOffset.Location = New System.Drawing.Point(12, 376)
        Me.chkAddOffset.Name = "chkAddOffset"
        Me.chkAddOffset.TabIndex = 23
        Me.chkAddOffset.Text = "Add offset"
        Me.chkAddOffset.UseVisualStyleBackColor = True
        'lblTxtSOffsetPrefix
        Me.lblTxtSOffsetPrefix.AutoSize = True
        Me.lblTxtSOffsetPrefix.Location = New System.Drawing.Point(12, 405)
        Me.lblTxtSOffsetPrefix.Name = "lblTxtSOffsetPrefix"
        Me.lblTxtSOffsetPrefix.TabIndex = 24
        Me.lblTxtSOffsetPrefix.Text = "Offset prefix"
        'txtSOffsetPrefix
        Me.txtSOffsetPrefix.Location = New System.Drawing.Point(172, 402)
        Me.txtSOffsetPrefix.Name = "txtSOffsetPrefix"
        Me.txtSOffsetPrefix.Size = New System.Drawing.Size(190, 21)
        Me.txtSOffsetPrefix.TabIndex = 25
        'lblCboDecimalsOffset
        Me.lblCboDecimalsOffset.AutoSize = True
        Me.lblCboDecimalsOffset.Location = New System.Drawing.Point(12, 432)
        Me.lblCboDecimalsOffset.Name = "lblCboDecimalsOffset"
        Me.lblCboDecimalsOffset.TabIndex = 26
        Me.lblCboDecimalsOffset.Text = "Offset decimals"
        'cboDecimalsOffset
        Me.cboDecimalsOffset.Location = New System.Drawing.Point(172, 429)
        Me.cboDecimalsOffset.Name = "cboDecimalsOffset"
        Me.cboDecimalsOffset.Size = New System.Drawing.Size(190, 21)
        Me.cboDecimalsOffset.TabIndex = 27
        Me.cboDecimalsOffset.FormattingEnabled = True
        Me.cboDecimalsOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'chkAddLevel
        Me.chkAddLevel.AutoSize = True
        Me.chkAddLevel.Location = New System.Drawing.Point(386, 12)
        Me.chkAddLevel.Name = "chkAddLevel"
        Me.chkAddLevel.TabIndex = 28
        Me.chkAddLevel.Text = "Add level"
        Me.chkAddLevel.UseVisualStyleBackColor = True
        'lblTxtSLevelPrefix
        Me.lblTxtSLevelPrefix.AutoSize = True
        Me.lblTxtSLevelPrefix.Location = New System.Drawing.Point(386, 41)
        Me.lblTxtSLevelPrefix.Name = "lblTxtSLevelPrefix"
        Me.lblTxtSLevelPrefix.TabIndex = 29
        Me.lblTxtSLevelPrefix.Text = "Level prefix"
        'txtSLevelPrefix
        Me.txtSLevelPrefix.Location = New System.Drawing.Point(546, 38)
        Me.txtSLevelPrefix.Name = "txtSLevelPrefix"
        Me.txtSLevelPrefix.Size = New System.Drawing.Size(190, 21)
        Me.txtSLevelPrefix.TabIndex = 30
        'lblCboDecimalsLevel
        Me.lblCboDecimalsLevel.AutoSize = True
        Me.lblCboDecimalsLevel.Location = New System.Drawing.Point(386, 68)
        Me.lblCboDecimalsLevel.Name = "lblCboDecimalsLevel"
        Me.lblCboDecimalsLevel.TabIndex = 31
        Me.lblCboDecimalsLevel.Text = "Level decimals"
        'cboDecimalsLevel
        Me.cboDecimalsLevel.Location = New System.Drawing.Point(546, 65)
        Me.cboDecimalsLevel.Name = "cboDecimalsLevel"
        Me.cboDecimalsLevel.Size = New System.Drawing.Size(190, 21)
        Me.cboDecimalsLevel.TabIndex = 32
        Me.cboDecimalsLevel.FormattingEnabled = True
        Me.cboDecimalsLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtDHeight
        Me.lblTxtDHeight.AutoSize = True
        Me.lblTxtDHeight.Location = New System.Drawing.Point(386, 95)
        Me.lblTxtDHeight.Name = "lblTxtDHeight"
        Me.lblTxtDHeight.TabIndex = 33
        Me.lblTxtDHeight.Text = "Text height"
        'txtDHeight
        Me.txtDHeight.Location = New System.Drawing.Point(546, 92)
        Me.txtDHeight.Name = "txtDHeight"
        Me.txtDHeight.Size = New System.Drawing.Size(190, 21)
        Me.txtDHeight.TabIndex = 34
        'lblCboTextFont
        Me.lblCboTextFont.AutoSize = True
        Me.lblCboTextFont.Location = New System.Drawing.Point(386, 122)
        Me.lblCboTextFont.Name = "lblCboTextFont"
        Me.lblCboTextFont.TabIndex = 35
        Me.lblCboTextFont.Text = "Text style"
        'cboTextFont
        Me.cboTextFont.Location = New System.Drawing.Point(546, 119)
        Me.cboTextFont.Name = "cboTextFont"
        Me.cboTextFont.Size = New System.Drawing.Size(190, 21)
        Me.cboTextFont.TabIndex = 36
        Me.cboTextFont.FormattingEnabled = True
        'lblCboTextLayer
        Me.lblCboTextLayer.AutoSize = True
        Me.lblCboTextLayer.Location = New System.Drawing.Point(386, 149)
        Me.lblCboTextLayer.Name = "lblCboTextLayer"
        Me.lblCboTextLayer.TabIndex = 37
        Me.lblCboTextLayer.Text = "Text layer"
        'cboTextLayer
        Me.cboTextLayer.Location = New System.Drawing.Point(546, 146)
        Me.cboTextLayer.Name = "cboTextLayer"
        Me.cboTextLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboTextLayer.TabIndex = 38
        Me.cboTextLayer.FormattingEnabled = True
        'lblTxtDTextAngle
        Me.lblTxtDTextAngle.AutoSize = True
        Me.lblTxtDTextAngle.Location = New System.Drawing.Point(386, 176)
        Me.lblTxtDTextAngle.Name = "lblTxtDTextAngle"
        Me.lblTxtDTextAngle.TabIndex = 39
        Me.lblTxtDTextAngle.Text = "Text angle"
        'txtDTextAngle
        Me.txtDTextAngle.Location = New System.Drawing.Point(546, 173)
        Me.txtDTextAngle.Name = "txtDTextAngle"
        Me.txtDTextAngle.Size = New System.Drawing.Size(190, 21)
        Me.txtDTextAngle.TabIndex = 40
        'lblTxtDXOffsetforText
        Me.lblTxtDXOffsetforText.AutoSize = True
        Me.lblTxtDXOffsetforText.Location = New System.Drawing.Point(386, 203)
        Me.lblTxtDXOffsetforText.Name = "lblTxtDXOffsetforText"
        Me.lblTxtDXOffsetforText.TabIndex = 41
        Me.lblTxtDXOffsetforText.Text = "Text X offset"
        'txtDXOffsetforText
        Me.txtDXOffsetforText.Location = New System.Drawing.Point(546, 200)
        Me.txtDXOffsetforText.Name = "txtDXOffsetforText"
        Me.txtDXOffsetforText.Size = New System.Drawing.Size(190, 21)
        Me.txtDXOffsetforText.TabIndex = 42
        'lblTxtDYOffsetForText
        Me.lblTxtDYOffsetForText.AutoSize = True
        Me.lblTxtDYOffsetForText.Location = New System.Drawing.Point(386, 230)
        Me.lblTxtDYOffsetForText.Name = "lblTxtDYOffsetForText"
        Me.lblTxtDYOffsetForText.TabIndex = 43
        Me.lblTxtDYOffsetForText.Text = "Text Y offset"
        'txtDYOffsetForText
        Me.txtDYOffsetForText.Location = New System.Drawing.Point(546, 227)
        Me.txtDYOffsetForText.Name = "txtDYOffsetForText"
        Me.txtDYOffsetForText.Size = New System.Drawing.Size(190, 21)
        Me.txtDYOffsetForText.TabIndex = 44
        'lblCboTextHorizontal
        Me.lblCboTextHorizontal.AutoSize = True
        Me.lblCboTextHorizontal.Location = New System.Drawing.Point(386, 257)
        Me.lblCboTextHorizontal.Name = "lblCboTextHorizontal"
        Me.lblCboTextHorizontal.TabIndex = 45
        Me.lblCboTextHorizontal.Text = "Text origin horizontal"
        'cboTextHorizontal
        Me.cboTextHorizontal.Location = New System.Drawing.Point(546, 254)
        Me.cboTextHorizontal.Name = "cboTextHorizontal"
        Me.cboTextHorizontal.Size = New System.Drawing.Size(190, 21)
        Me.cboTextHorizontal.TabIndex = 46
        Me.cboTextHorizontal.FormattingEnabled = True
        Me.cboTextHorizontal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboTextVertical
        Me.lblCboTextVertical.AutoSize = True
        Me.lblCboTextVertical.Location = New System.Drawing.Point(386, 284)
        Me.lblCboTextVertical.Name = "lblCboTextVertical"
        Me.lblCboTextVertical.TabIndex = 47
        Me.lblCboTextVertical.Text = "Text origin vertical"
        'cboTextVertical
        Me.cboTextVertical.Location = New System.Drawing.Point(546, 281)
        Me.cboTextVertical.Name = "cboTextVertical"
        Me.cboTextVertical.Size = New System.Drawing.Size(190, 21)
        Me.cboTextVertical.TabIndex = 48
        Me.cboTextVertical.FormattingEnabled = True
        Me.cboTextVertical.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'chkAttachSymbol
        Me.chkAttachSymbol.AutoSize = True
        Me.chkAttachSymbol.Location = New System.Drawing.Point(386, 308)
        Me.chkAttachSymbol.Name = "chkAttachSymbol"
        Me.chkAttachSymbol.TabIndex = 49
        Me.chkAttachSymbol.Text = "Attach symbol"
        Me.chkAttachSymbol.UseVisualStyleBackColor = True
        'lblCboSymbolName
        Me.lblCboSymbolName.AutoSize = True
        Me.lblCboSymbolName.Location = New System.Drawing.Point(386, 337)
        Me.lblCboSymbolName.Name = "lblCboSymbolName"
        Me.lblCboSymbolName.TabIndex = 50
        Me.lblCboSymbolName.Text = "Symbol"
        'cboSymbolName
        Me.cboSymbolName.Location = New System.Drawing.Point(546, 334)
        Me.cboSymbolName.Name = "cboSymbolName"
        Me.cboSymbolName.Size = New System.Drawing.Size(190, 21)
        Me.cboSymbolName.TabIndex = 51
        Me.cboSymbolName.FormattingEnabled = True
        'lblCboSymbolLayer
        Me.lblCboSymbolLayer.AutoSize = True
        Me.lblCboSymbolLayer.Location = New System.Drawing.Point(386, 364)
        Me.lblCboSymbolLayer.Name = "lblCboSymbolLayer"
        Me.lblCboSymbolLayer.TabIndex = 52
        Me.lblCboSymbolLayer.Text = "Symbol layer"
        'cboSymbolLayer
        Me.cboSymbolLayer.Location = New System.Drawing.Point(546, 361)
        Me.cboSymbolLayer.Name = "cboSymbolLayer"
        Me.cboSymbolLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboSymbolLayer.TabIndex = 53
        Me.cboSymbolLayer.FormattingEnabled = True
        'lblTxtDSymbolXOffset
        Me.lblTxtDSymbolXOffset.AutoSize = True
        Me.lblTxtDSymbolXOffset.Location = New System.Drawing.Point(386, 391)
        Me.lblTxtDSymbolXOffset.Name = "lblTxtDSymbolXOffset"
        Me.lblTxtDSymbolXOffset.TabIndex = 54
        Me.lblTxtDSymbolXOffset.Text = "Symbol X offset"
        'txtDSymbolXOffset
        Me.txtDSymbolXOffset.Location = New System.Drawing.Point(546, 388)
        Me.txtDSymbolXOffset.Name = "txtDSymbolXOffset"
        Me.txtDSymbolXOffset.Size = New System.Drawing.Size(190, 21)
        Me.txtDSymbolXOffset.TabIndex = 55
        'lblTxtDSymbolYOffset
        Me.lblTxtDSymbolYOffset.AutoSize = True
        Me.lblTxtDSymbolYOffset.Location = New System.Drawing.Point(386, 418)
        Me.lblTxtDSymbolYOffset.Name = "lblTxtDSymbolYOffset"
        Me.lblTxtDSymbolYOffset.TabIndex = 56
        Me.lblTxtDSymbolYOffset.Text = "Symbol Y offset"
        'txtDSymbolYOffset
        Me.txtDSymbolYOffset.Location = New System.Drawing.Point(546, 415)
        Me.txtDSymbolYOffset.Name = "txtDSymbolYOffset"
        Me.txtDSymbolYOffset.Size = New System.Drawing.Size(190, 21)
        Me.txtDSymbolYOffset.TabIndex = 57
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(386, 445)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 58
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(546, 442)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(190, 21)
        Me.txtIDrawingID.TabIndex = 59
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(661, 475)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 60
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(578, 475)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 61
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmXsectPlotBoundaryLine35
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(748, 510)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.txtDSymbolYOffset)
        Me.Controls.Add(Me.lblTxtDSymbolYOffset)
        Me.Controls.Add(Me.txtDSymbolXOffset)
        Me.Controls.Add(Me.lblTxtDSymbolXOffset)
        Me.Controls.Add(Me.cboSymbolLayer)
        Me.Controls.Add(Me.lblCboSymbolLayer)
        Me.Controls.Add(Me.cboSymbolName)
        Me.Controls.Add(Me.lblCboSymbolName)
        Me.Controls.Add(Me.chkAttachSymbol)
        Me.Controls.Add(Me.cboTextVertical)
        Me.Controls.Add(Me.lblCboTextVertical)
        Me.Controls.Add(Me.cboTextHorizontal)
        Me.Controls.Add(Me.lblCboTextHorizontal)
        Me.Controls.Add(Me.txtDYOffsetForText)
        Me.Controls.Add(Me.lblTxtDYOffsetForText)
        Me.Controls.Add(Me.txtDXOffsetforText)
        Me.Controls.Add(Me.lblTxtDXOffsetforText)
        Me.Controls.Add(Me.txtDTextAngle)
        Me.Controls.Add(Me.lblTxtDTextAngle)
        Me.Controls.Add(Me.cboTextLayer)
        Me.Controls.Add(Me.lblCboTextLayer)
        Me.Controls.Add(Me.cboTextFont)
        Me.Controls.Add(Me.lblCboTextFont)
        Me.Controls.Add(Me.txtDHeight)
        Me.Controls.Add(Me.lblTxtDHeight)
        Me.Controls.Add(Me.cboDecimalsLevel)
        Me.Controls.Add(Me.lblCboDecimalsLevel)
        Me.Controls.Add(Me.txtSLevelPrefix)
        Me.Controls.Add(Me.lblTxtSLevelPrefix)
        Me.Controls.Add(Me.chkAddLevel)
        Me.Controls.Add(Me.cboDecimalsOffset)
        Me.Controls.Add(Me.lblCboDecimalsOffset)
        Me.Controls.Add(Me.txtSOffsetPrefix)
        Me.Controls.Add(Me.lblTxtSOffsetPrefix)
        Me.Controls.Add(Me.chkAddOffset)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.lblTxtText)
        Me.Controls.Add(Me.chkAddText)
        Me.Controls.Add(Me.cboLineLayer)
        Me.Controls.Add(Me.lblCboLineLayer)
        Me.Controls.Add(Me.txtDDistBelow)
        Me.Controls.Add(Me.lblTxtDDistBelow)
        Me.Controls.Add(Me.txtDDistAbove)
        Me.Controls.Add(Me.lblTxtDDistAbove)
        Me.Controls.Add(Me.cboAlternateSurface)
        Me.Controls.Add(Me.lblCboAlternateSurface)
        Me.Controls.Add(Me.cboMainSurface)
        Me.Controls.Add(Me.lblCboMainSurface)
        Me.Controls.Add(Me.txtDFixed)
        Me.Controls.Add(Me.lblTxtDFixed)
        Me.Controls.Add(Me.cboRoadLabel)
        Me.Controls.Add(Me.lblCboRoadLabel)
        Me.Controls.Add(Me.cboAlignment)
        Me.Controls.Add(Me.lblCboAlignment)
        Me.Controls.Add(Me.grpOptOffset)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXsectPlotBoundaryLine35"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Boundary Line by Offset"
        Me.grpOptOffset.ResumeLayout(False)
        Me.grpOptOffset.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents grpOptOffset As System.Windows.Forms.GroupBox
    Friend WithEvents optOffset1 As System.Windows.Forms.RadioButton
    Friend WithEvents optOffset2 As System.Windows.Forms.RadioButton
    Friend WithEvents optOffset3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblCboAlignment As System.Windows.Forms.Label
    Friend WithEvents cboAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboRoadLabel As System.Windows.Forms.Label
    Friend WithEvents cboRoadLabel As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDFixed As System.Windows.Forms.Label
    Friend WithEvents txtDFixed As System.Windows.Forms.TextBox
    Friend WithEvents lblCboMainSurface As System.Windows.Forms.Label
    Friend WithEvents cboMainSurface As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboAlternateSurface As System.Windows.Forms.Label
    Friend WithEvents cboAlternateSurface As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDDistAbove As System.Windows.Forms.Label
    Friend WithEvents txtDDistAbove As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDDistBelow As System.Windows.Forms.Label
    Friend WithEvents txtDDistBelow As System.Windows.Forms.TextBox
    Friend WithEvents lblCboLineLayer As System.Windows.Forms.Label
    Friend WithEvents cboLineLayer As System.Windows.Forms.ComboBox
    Friend WithEvents chkAddText As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtText As System.Windows.Forms.Label
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents chkAddOffset As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtSOffsetPrefix As System.Windows.Forms.Label
    Friend WithEvents txtSOffsetPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblCboDecimalsOffset As System.Windows.Forms.Label
    Friend WithEvents cboDecimalsOffset As System.Windows.Forms.ComboBox
    Friend WithEvents chkAddLevel As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtSLevelPrefix As System.Windows.Forms.Label
    Friend WithEvents txtSLevelPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblCboDecimalsLevel As System.Windows.Forms.Label
    Friend WithEvents cboDecimalsLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDHeight As System.Windows.Forms.Label
    Friend WithEvents txtDHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblCboTextFont As System.Windows.Forms.Label
    Friend WithEvents cboTextFont As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboTextLayer As System.Windows.Forms.Label
    Friend WithEvents cboTextLayer As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDTextAngle As System.Windows.Forms.Label
    Friend WithEvents txtDTextAngle As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDXOffsetforText As System.Windows.Forms.Label
    Friend WithEvents txtDXOffsetforText As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDYOffsetForText As System.Windows.Forms.Label
    Friend WithEvents txtDYOffsetForText As System.Windows.Forms.TextBox
    Friend WithEvents lblCboTextHorizontal As System.Windows.Forms.Label
    Friend WithEvents cboTextHorizontal As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboTextVertical As System.Windows.Forms.Label
    Friend WithEvents cboTextVertical As System.Windows.Forms.ComboBox
    Friend WithEvents chkAttachSymbol As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboSymbolName As System.Windows.Forms.Label
    Friend WithEvents cboSymbolName As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboSymbolLayer As System.Windows.Forms.Label
    Friend WithEvents cboSymbolLayer As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDSymbolXOffset As System.Windows.Forms.Label
    Friend WithEvents txtDSymbolXOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDSymbolYOffset As System.Windows.Forms.Label
    Friend WithEvents txtDSymbolYOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

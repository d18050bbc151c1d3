<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmxsectplotXFallAdjustments12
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
        Me.lblTxtDFrom1 = New System.Windows.Forms.Label()
        Me.txtDFrom1 = New System.Windows.Forms.TextBox()
        Me.lblTxtDTo1 = New System.Windows.Forms.Label()
        Me.txtDTo1 = New System.Windows.Forms.TextBox()
        Me.chkMakeItFit1 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDOver1 = New System.Windows.Forms.Label()
        Me.txtDOver1 = New System.Windows.Forms.TextBox()
        Me.lblTxtDSize1 = New System.Windows.Forms.Label()
        Me.txtDSize1 = New System.Windows.Forms.TextBox()
        Me.lblCboLayer1 = New System.Windows.Forms.Label()
        Me.cboLayer1 = New System.Windows.Forms.ComboBox()
        Me.lblTxtDAngle1 = New System.Windows.Forms.Label()
        Me.txtDAngle1 = New System.Windows.Forms.TextBox()
        Me.chkAddAngle1 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDXOffset1 = New System.Windows.Forms.Label()
        Me.txtDXOffset1 = New System.Windows.Forms.TextBox()
        Me.lblTxtDYOffset1 = New System.Windows.Forms.Label()
        Me.txtDYOffset1 = New System.Windows.Forms.TextBox()
        Me.lblCboHoriz1 = New System.Windows.Forms.Label()
        Me.cboHoriz1 = New System.Windows.Forms.ComboBox()
        Me.lblCboVert1 = New System.Windows.Forms.Label()
        Me.cboVert1 = New System.Windows.Forms.ComboBox()
        Me.chkOmit1 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDFrom2 = New System.Windows.Forms.Label()
        Me.txtDFrom2 = New System.Windows.Forms.TextBox()
        Me.lblTxtDTo2 = New System.Windows.Forms.Label()
        Me.txtDTo2 = New System.Windows.Forms.TextBox()
        Me.chkMakeItFit2 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDOver2 = New System.Windows.Forms.Label()
        Me.txtDOver2 = New System.Windows.Forms.TextBox()
        Me.lblTxtDSize2 = New System.Windows.Forms.Label()
        Me.txtDSize2 = New System.Windows.Forms.TextBox()
        Me.lblCboLayer2 = New System.Windows.Forms.Label()
        Me.cboLayer2 = New System.Windows.Forms.ComboBox()
        Me.lblTxtDAngle2 = New System.Windows.Forms.Label()
        Me.txtDAngle2 = New System.Windows.Forms.TextBox()
        Me.chkAddAngle2 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDXOffset2 = New System.Windows.Forms.Label()
        Me.txtDXOffset2 = New System.Windows.Forms.TextBox()
        Me.lblTxtDYOffset2 = New System.Windows.Forms.Label()
        Me.txtDYOffset2 = New System.Windows.Forms.TextBox()
        Me.lblCboHoriz2 = New System.Windows.Forms.Label()
        Me.cboHoriz2 = New System.Windows.Forms.ComboBox()
        Me.lblCboVert2 = New System.Windows.Forms.Label()
        Me.cboVert2 = New System.Windows.Forms.ComboBox()
        Me.chkOmit2 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDFrom3 = New System.Windows.Forms.Label()
        Me.txtDFrom3 = New System.Windows.Forms.TextBox()
        Me.lblTxtDTo3 = New System.Windows.Forms.Label()
        Me.txtDTo3 = New System.Windows.Forms.TextBox()
        Me.chkMakeItFit3 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDOver3 = New System.Windows.Forms.Label()
        Me.txtDOver3 = New System.Windows.Forms.TextBox()
        Me.lblTxtDSize3 = New System.Windows.Forms.Label()
        Me.txtDSize3 = New System.Windows.Forms.TextBox()
        Me.lblCboLayer3 = New System.Windows.Forms.Label()
        Me.cboLayer3 = New System.Windows.Forms.ComboBox()
        Me.lblTxtDAngle3 = New System.Windows.Forms.Label()
        Me.txtDAngle3 = New System.Windows.Forms.TextBox()
        Me.chkAddAngle3 = New System.Windows.Forms.CheckBox()
        Me.lblTxtDXOffset3 = New System.Windows.Forms.Label()
        Me.txtDXOffset3 = New System.Windows.Forms.TextBox()
        Me.lblTxtDYoffset3 = New System.Windows.Forms.Label()
        Me.txtDYoffset3 = New System.Windows.Forms.TextBox()
        Me.lblCboHoriz3 = New System.Windows.Forms.Label()
        Me.cboHoriz3 = New System.Windows.Forms.ComboBox()
        Me.lblCboVert3 = New System.Windows.Forms.Label()
        Me.cboVert3 = New System.Windows.Forms.ComboBox()
        Me.ChkOmit3 = New System.Windows.Forms.CheckBox()
        Me.chkUseForCrossfalls = New System.Windows.Forms.CheckBox()
        Me.chkUseForDimensions = New System.Windows.Forms.CheckBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblTxtDFrom1
        Me.lblTxtDFrom1.AutoSize = True
        Me.lblTxtDFrom1.Location = New System.Drawing.Point(12, 15)
        Me.lblTxtDFrom1.Name = "lblTxtDFrom1"
        Me.lblTxtDFrom1.TabIndex = 0
        Me.lblTxtDFrom1.Text = "Range 1: from %"
        'txtDFrom1
        Me.txtDFrom1.Location = New System.Drawing.Point(172, 12)
        Me.txtDFrom1.Name = "txtDFrom1"
        Me.txtDFrom1.Size = New System.Drawing.Size(110, 21)
        Me.txtDFrom1.TabIndex = 1
        'lblTxtDTo1
        Me.lblTxtDTo1.AutoSize = True
        Me.lblTxtDTo1.Location = New System.Drawing.Point(12, 42)
        Me.lblTxtDTo1.Name = "lblTxtDTo1"
        Me.lblTxtDTo1.TabIndex = 2
        Me.lblTxtDTo1.Text = "Range 1: to %"
        'txtDTo1
        Me.txtDTo1.Location = New System.Drawing.Point(172, 39)
        Me.txtDTo1.Name = "txtDTo1"
        Me.txtDTo1.Size = New System.Drawing.Size(110, 21)
        Me.txtDTo1.TabIndex = 3
        'chkMakeItFit1
        Me.chkMakeItFit1.AutoSize = True
        Me.chkMakeItFit1.Location = New System.Drawing.Point(12, 66)
        Me.chkMakeItFit1.Name = "chkMakeItFit1"
        Me.chkMakeItFit1.TabIndex = 4
        Me.chkMakeItFit1.Text = "Range 1: make it fit"
        Me.chkMakeItFit1.UseVisualStyleBackColor = True
        'lblTxtDOver1
        Me.lblTxtDOver1.AutoSize = True
        Me.lblTxtDOver1.Location = New System.Drawing.Point(12, 95)
        Me.lblTxtDOver1.Name = "lblTxtDOver1"
        Me.lblTxtDOver1.TabIndex = 5
        Me.lblTxtDOver1.Text = "Range 1: over"
        'txtDOver1
        Me.txtDOver1.Location = New System.Drawing.Point(172, 92)
        Me.txtDOver1.Name = "txtDOver1"
        Me.txtDOver1.Size = New System.Drawing.Size(110, 21)
        Me.txtDOver1.TabIndex = 6
        'lblTxtDSize1
        Me.lblTxtDSize1.AutoSize = True
        Me.lblTxtDSize1.Location = New System.Drawing.Point(12, 122)
        Me.lblTxtDSize1.Name = "lblTxtDSize1"
        Me.lblTxtDSize1.TabIndex = 7
        Me.lblTxtDSize1.Text = "Range 1: text size"
        'txtDSize1
        Me.txtDSize1.Location = New System.Drawing.Point(172, 119)
        Me.txtDSize1.Name = "txtDSize1"
        Me.txtDSize1.Size = New System.Drawing.Size(110, 21)
        Me.txtDSize1.TabIndex = 8
        'lblCboLayer1
        Me.lblCboLayer1.AutoSize = True
        Me.lblCboLayer1.Location = New System.Drawing.Point(12, 149)
        Me.lblCboLayer1.Name = "lblCboLayer1"
        Me.lblCboLayer1.TabIndex = 9
        Me.lblCboLayer1.Text = "Range 1: layer"
        'cboLayer1
        Me.cboLayer1.Location = New System.Drawing.Point(172, 146)
        Me.cboLayer1.Name = "cboLayer1"
        Me.cboLayer1.Size = New System.Drawing.Size(110, 21)
        Me.cboLayer1.TabIndex = 10
        Me.cboLayer1.FormattingEnabled = True
        'lblTxtDAngle1
        Me.lblTxtDAngle1.AutoSize = True
        Me.lblTxtDAngle1.Location = New System.Drawing.Point(12, 176)
        Me.lblTxtDAngle1.Name = "lblTxtDAngle1"
        Me.lblTxtDAngle1.TabIndex = 11
        Me.lblTxtDAngle1.Text = "Range 1: angle"
        'txtDAngle1
        Me.txtDAngle1.Location = New System.Drawing.Point(172, 173)
        Me.txtDAngle1.Name = "txtDAngle1"
        Me.txtDAngle1.Size = New System.Drawing.Size(110, 21)
        Me.txtDAngle1.TabIndex = 12
        'chkAddAngle1
        Me.chkAddAngle1.AutoSize = True
        Me.chkAddAngle1.Location = New System.Drawing.Point(12, 200)
        Me.chkAddAngle1.Name = "chkAddAngle1"
        Me.chkAddAngle1.TabIndex = 13
        Me.chkAddAngle1.Text = "Range 1: add angle"
        Me.chkAddAngle1.UseVisualStyleBackColor = True
        'lblTxtDXOffset1
        Me.lblTxtDXOffset1.AutoSize = True
        Me.lblTxtDXOffset1.Location = New System.Drawing.Point(12, 229)
        Me.lblTxtDXOffset1.Name = "lblTxtDXOffset1"
        Me.lblTxtDXOffset1.TabIndex = 14
        Me.lblTxtDXOffset1.Text = "Range 1: X offset"
        'txtDXOffset1
        Me.txtDXOffset1.Location = New System.Drawing.Point(172, 226)
        Me.txtDXOffset1.Name = "txtDXOffset1"
        Me.txtDXOffset1.Size = New System.Drawing.Size(110, 21)
        Me.txtDXOffset1.TabIndex = 15
        'lblTxtDYOffset1
        Me.lblTxtDYOffset1.AutoSize = True
        Me.lblTxtDYOffset1.Location = New System.Drawing.Point(12, 256)
        Me.lblTxtDYOffset1.Name = "lblTxtDYOffset1"
        Me.lblTxtDYOffset1.TabIndex = 16
        Me.lblTxtDYOffset1.Text = "Range 1: Y offset"
        'txtDYOffset1
        Me.txtDYOffset1.Location = New System.Drawing.Point(172, 253)
        Me.txtDYOffset1.Name = "txtDYOffset1"
        Me.txtDYOffset1.Size = New System.Drawing.Size(110, 21)
        Me.txtDYOffset1.TabIndex = 17
        'lblCboHoriz1
        Me.lblCboHoriz1.AutoSize = True
        Me.lblCboHoriz1.Location = New System.Drawing.Point(12, 283)
        Me.lblCboHoriz1.Name = "lblCboHoriz1"
        Me.lblCboHoriz1.TabIndex = 18
        Me.lblCboHoriz1.Text = "Range 1: horizontal"
        'cboHoriz1
        Me.cboHoriz1.Location = New System.Drawing.Point(172, 280)
        Me.cboHoriz1.Name = "cboHoriz1"
        Me.cboHoriz1.Size = New System.Drawing.Size(110, 21)
        Me.cboHoriz1.TabIndex = 19
        Me.cboHoriz1.FormattingEnabled = True
        Me.cboHoriz1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboVert1
        Me.lblCboVert1.AutoSize = True
        Me.lblCboVert1.Location = New System.Drawing.Point(12, 310)
        Me.lblCboVert1.Name = "lblCboVert1"
        Me.lblCboVert1.TabIndex = 20
        Me.lblCboVert1.Text = "Range 1: vertical"
        'cboVert1
        Me.cboVert1.Location = New System.Drawing.Point(172, 307)
        Me.cboVert1.Name = "cboVert1"
        Me.cboVert1.Size = New System.Drawing.Size(110, 21)
        Me.cboVert1.TabIndex = 21
        Me.cboVert1.FormattingEnabled = True
        Me.cboVert1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'chkOmit1
        Me.chkOmit1.AutoSize = True
        Me.chkOmit1.Location = New System.Drawing.Point(12, 334)
        Me.chkOmit1.Name = "chkOmit1"
        Me.chkOmit1.TabIndex = 22
        Me.chkOmit1.Text = "Range 1: omit"
        Me.chkOmit1.UseVisualStyleBackColor = True
        'lblTxtDFrom2
        Me.lblTxtDFrom2.AutoSize = True
        Me.lblTxtDFrom2.Location = New System.Drawing.Point(12, 363)
        Me.lblTxtDFrom2.Name = "lblTxtDFrom2"
        Me.lblTxtDFrom2.TabIndex = 23
        Me.lblTxtDFrom2.Text = "Range 2: from %"
        'txtDFrom2
        Me.txtDFrom2.Location = New System.Drawing.Point(172, 360)
        Me.txtDFrom2.Name = "txtDFrom2"
        Me.txtDFrom2.Size = New System.Drawing.Size(110, 21)
        Me.txtDFrom2.TabIndex = 24
        'lblTxtDTo2
        Me.lblTxtDTo2.AutoSize = True
        Me.lblTxtDTo2.Location = New System.Drawing.Point(306, 15)
        Me.lblTxtDTo2.Name = "lblTxtDTo2"
        Me.lblTxtDTo2.TabIndex = 25
        Me.lblTxtDTo2.Text = "Range 2: to %"
        'txtDTo2
        Me.txtDTo2.Location = New System.Drawing.Point(466, 12)
        Me.txtDTo2.Name = "txtDTo2"
        Me.txtDTo2.Size = New System.Drawing.Size(110, 21)
        Me.txtDTo2.TabIndex = 26
        'chkMakeItFit2
        Me.chkMakeItFit2.AutoSize = True
        Me.chkMakeItFit2.Location = New System.Drawing.Point(306, 39)
        Me.chkMakeItFit2.Name = "chkMakeItFit2"
        Me.chkMakeItFit2.TabIndex = 27
        Me.chkMakeItFit2.Text = "Range 2: make it fit"
        Me.chkMakeItFit2.UseVisualStyleBackColor = True
        'lblTxtDOver2
        Me.lblTxtDOver2.AutoSize = True
        Me.lblTxtDOver2.Location = New System.Drawing.Point(306, 68)
        Me.lblTxtDOver2.Name = "lblTxtDOver2"
        Me.lblTxtDOver2.TabIndex = 28
        Me.lblTxtDOver2.Text = "Range 2: over"
        'txtDOver2
        Me.txtDOver2.Location = New System.Drawing.Point(466, 65)
        Me.txtDOver2.Name = "txtDOver2"
        Me.txtDOver2.Size = New System.Drawing.Size(110, 21)
        Me.txtDOver2.TabIndex = 29
        'lblTxtDSize2
        Me.lblTxtDSize2.AutoSize = True
        Me.lblTxtDSize2.Location = New System.Drawing.Point(306, 95)
        Me.lblTxtDSize2.Name = "lblTxtDSize2"
        Me.lblTxtDSize2.TabIndex = 30
        Me.lblTxtDSize2.Text = "Range 2: text size"
        'txtDSize2
        Me.txtDSize2.Location = New System.Drawing.Point(466, 92)
        Me.txtDSize2.Name = "txtDSize2"
        Me.txtDSize2.Size = New System.Drawing.Size(110, 21)
        Me.txtDSize2.TabIndex = 31
        'lblCboLayer2
        Me.lblCboLayer2.AutoSize = True
        Me.lblCboLayer2.Location = New System.Drawing.Point(306, 122)
        Me.lblCboLayer2.Name = "lblCboLayer2"
        Me.lblCboLayer2.TabIndex = 32
        Me.lblCboLayer2.Text = "Range 2: layer"
        'cboLayer2
        Me.cboLayer2.Location = New System.Drawing.Point(466, 119)
        Me.cboLayer2.Name = "cboLayer2"
        Me.cboLayer2.Size = New System.Drawing.Size(110, 21)
        Me.cboLayer2.TabIndex = 33
        Me.cboLayer2.FormattingEnabled = True
        'lblTxtDAngle2
        Me.lblTxtDAngle2.AutoSize = True
        Me.lblTxtDAngle2.Location = New System.Drawing.Point(306, 149)
        Me.lblTxtDAngle2.Name = "lblTxtDAngle2"
        Me.lblTxtDAngle2.TabIndex = 34
        Me.lblTxtDAngle2.Text = "Range 2: angle"
        'txtDAngle2
        Me.txtDAngle2.Location = New System.Drawing.Point(466, 146)
        Me.txtDAngle2.Name = "txtDAngle2"
        Me.txtDAngle2.Size = New System.Drawing.Size(110, 21)
        Me.txtDAngle2.TabIndex = 35
        'chkAddAngle2
        Me.chkAddAngle2.AutoSize = True
        Me.chkAddAngle2.Location = New System.Drawing.Point(306, 173)
        Me.chkAddAngle2.Name = "chkAddAngle2"
        Me.chkAddAngle2.TabIndex = 36
        Me.chkAddAngle2.Text = "Range 2: add angle"
        Me.chkAddAngle2.UseVisualStyleBackColor = True
        'lblTxtDXOffset2
        Me.lblTxtDXOffset2.AutoSize = True
        Me.lblTxtDXOffset2.Location = New System.Drawing.Point(306, 202)
        Me.lblTxtDXOffset2.Name = "lblTxtDXOffset2"
        Me.lblTxtDXOffset2.TabIndex = 37
        Me.lblTxtDXOffset2.Text = "Range 2: X offset"
        'txtDXOffset2
        Me.txtDXOffset2.Location = New System.Drawing.Point(466, 199)
        Me.txtDXOffset2.Name = "txtDXOffset2"
        Me.txtDXOffset2.Size = New System.Drawing.Size(110, 21)
        Me.txtDXOffset2.TabIndex = 38
        'lblTxtDYOffset2
        Me.lblTxtDYOffset2.AutoSize = True
        Me.lblTxtDYOffset2.Location = New System.Drawing.Point(306, 229)
        Me.lblTxtDYOffset2.Name = "lblTxtDYOffset2"
        Me.lblTxtDYOffset2.TabIndex = 39
        Me.lblTxtDYOffset2.Text = "Range 2: Y offset"
        'txtDYOffset2
        Me.txtDYOffset2.Location = New System.Drawing.Point(466, 226)
        Me.txtDYOffset2.Name = "txtDYOffset2"
        Me.txtDYOffset2.Size = New System.Drawing.Size(110, 21)
        Me.txtDYOffset2.TabIndex = 40
        'lblCboHoriz2
        Me.lblCboHoriz2.AutoSize = True
        Me.lblCboHoriz2.Location = New System.Drawing.Point(306, 256)
        Me.lblCboHoriz2.Name = "lblCboHoriz2"
        Me.lblCboHoriz2.TabIndex = 41
        Me.lblCboHoriz2.Text = "Range 2: horizontal"
        'cboHoriz2
        Me.cboHoriz2.Location = New System.Drawing.Point(466, 253)
        Me.cboHoriz2.Name = "cboHoriz2"
        Me.cboHoriz2.Size = New System.Drawing.Size(110, 21)
        Me.cboHoriz2.TabIndex = 42
        Me.cboHoriz2.FormattingEnabled = True
        Me.cboHoriz2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboVert2
        Me.lblCboVert2.AutoSize = True
        Me.lblCboVert2.Location = New System.Drawing.Point(306, 283)
        Me.lblCboVert2.Name = "lblCboVert2"
        Me.lblCboVert2.TabIndex = 43
        Me.lblCboVert2.Text = "Range 2: vertical"
        'cboVert2
        Me.cboVert2.Location = New System.Drawing.Point(466, 280)
        Me.cboVert2.Name = "cboVert2"
        Me.cboVert2.Size = New System.Drawing.Size(110, 21)
        Me.cboVert2.TabIndex = 44
        Me.cboVert2.FormattingEnabled = True
        Me.cboVert2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'chkOmit2
        Me.chkOmit2.AutoSize = True
        Me.chkOmit2.Location = New System.Drawing.Point(306, 307)
        Me.chkOmit2.Name = "chkOmit2"
        Me.chkOmit2.TabIndex = 45
        Me.chkOmit2.Text = "Range 2: omit"
        Me.chkOmit2.UseVisualStyleBackColor = True
        'lblTxtDFrom3
        Me.lblTxtDFrom3.AutoSize = True
        Me.lblTxtDFrom3.Location = New System.Drawing.Point(306, 336)
        Me.lblTxtDFrom3.Name = "lblTxtDFrom3"
        Me.lblTxtDFrom3.TabIndex = 46
        Me.lblTxtDFrom3.Text = "Range 3: from %"
        'txtDFrom3
        Me.txtDFrom3.Location = New System.Drawing.Point(466, 333)
        Me.txtDFrom3.Name = "txtDFrom3"
        Me.txtDFrom3.Size = New System.Drawing.Size(110, 21)
        Me.txtDFrom3.TabIndex = 47
        'lblTxtDTo3
        Me.lblTxtDTo3.AutoSize = True
        Me.lblTxtDTo3.Location = New System.Drawing.Point(306, 363)
        Me.lblTxtDTo3.Name = "lblTxtDTo3"
        Me.lblTxtDTo3.TabIndex = 48
        Me.lblTxtDTo3.Text = "Range 3: to %"
        'txtDTo3
        Me.txtDTo3.Location = New System.Drawing.Point(466, 360)
        Me.txtDTo3.Name = "txtDTo3"
        Me.txtDTo3.Size = New System.Drawing.Size(110, 21)
        Me.txtDTo3.TabIndex = 49
        'chkMakeItFit3
        Me.chkMakeItFit3.AutoSize = True
        Me.chkMakeItFit3.Location = New System.Drawing.Point(600, 12)
        Me.chkMakeItFit3.Name = "chkMakeItFit3"
        Me.chkMakeItFit3.TabIndex = 50
        Me.chkMakeItFit3.Text = "Range 3: make it fit"
        Me.chkMakeItFit3.UseVisualStyleBackColor = True
        'lblTxtDOver3
        Me.lblTxtDOver3.AutoSize = True
        Me.lblTxtDOver3.Location = New System.Drawing.Point(600, 41)
        Me.lblTxtDOver3.Name = "lblTxtDOver3"
        Me.lblTxtDOver3.TabIndex = 51
        Me.lblTxtDOver3.Text = "Range 3: over"
        'txtDOver3
        Me.txtDOver3.Location = New System.Drawing.Point(760, 38)
        Me.txtDOver3.Name = "txtDOver3"
        Me.txtDOver3.Size = New System.Drawing.Size(110, 21)
        Me.txtDOver3.TabIndex = 52
        'lblTxtDSize3
        Me.lblTxtDSize3.AutoSize = True
        Me.lblTxtDSize3.Location = New System.Drawing.Point(600, 68)
        Me.lblTxtDSize3.Name = "lblTxtDSize3"
        Me.lblTxtDSize3.TabIndex = 53
        Me.lblTxtDSize3.Text = "Range 3: text size"
        'txtDSize3
        Me.txtDSize3.Location = New System.Drawing.Point(760, 65)
        Me.txtDSize3.Name = "txtDSize3"
        Me.txtDSize3.Size = New System.Drawing.Size(110, 21)
        Me.txtDSize3.TabIndex = 54
        'lblCboLayer3
        Me.lblCboLayer3.AutoSize = True
        Me.lblCboLayer3.Location = New System.Drawing.Point(600, 95)
        Me.lblCboLayer3.Name = "lblCboLayer3"
        Me.lblCboLayer3.TabIndex = 55
        Me.lblCboLayer3.Text = "Range 3: layer"
        'cboLayer3
        Me.cboLayer3.Location = New System.Drawing.Point(760, 92)
        Me.cboLayer3.Name = "cboLayer3"
        Me.cboLayer3.Size = New System.Drawing.Size(110, 21)
        Me.cboLayer3.TabIndex = 56
        Me.cboLayer3.FormattingEnabled = True
        'lblTxtDAngle3
        Me.lblTxtDAngle3.AutoSize = True
        Me.lblTxtDAngle3.Location = New System.Drawing.Point(600, 122)
        Me.lblTxtDAngle3.Name = "lblTxtDAngle3"
        Me.lblTxtDAngle3.TabIndex = 57
        Me.lblTxtDAngle3.Text = "Range 3: angle"
        'txtDAngle3
        Me.txtDAngle3.Location = New System.Drawing.Point(760, 119)
        Me.txtDAngle3.Name = "txtDAngle3"
        Me.txtDAngle3.Size = New System.Drawing.Size(110, 21)
        Me.txtDAngle3.TabIndex = 58
        'chkAddAngle3
        Me.chkAddAngle3.AutoSize = True
        Me.chkAddAngle3.Location = New System.Drawing.Point(600, 146)
        Me.chkAddAngle3.Name = "chkAddAngle3"
        Me.chkAddAngle3.TabIndex = 59
        Me.chkAddAngle3.Text = "Range 3: add angle"
        Me.chkAddAngle3.UseVisualStyleBackColor = True
        'lblTxtDXOffset3
        Me.lblTxtDXOffset3.AutoSize = True
        Me.lblTxtDXOffset3.Location = New System.Drawing.Point(600, 175)
        Me.lblTxtDXOffset3.Name = "lblTxtDXOffset3"
        Me.lblTxtDXOffset3.TabIndex = 60
        Me.lblTxtDXOffset3.Text = "Range 3: X offset"
        'txtDXOffset3
        Me.txtDXOffset3.Location = New System.Drawing.Point(760, 172)
        Me.txtDXOffset3.Name = "txtDXOffset3"
        Me.txtDXOffset3.Size = New System.Drawing.Size(110, 21)
        Me.txtDXOffset3.TabIndex = 61
        'lblTxtDYoffset3
        Me.lblTxtDYoffset3.AutoSize = True
        Me.lblTxtDYoffset3.Location = New System.Drawing.Point(600, 202)
        Me.lblTxtDYoffset3.Name = "lblTxtDYoffset3"
        Me.lblTxtDYoffset3.TabIndex = 62
        Me.lblTxtDYoffset3.Text = "Range 3: Y offset"
        'txtDYoffset3
        Me.txtDYoffset3.Location = New System.Drawing.Point(760, 199)
        Me.txtDYoffset3.Name = "txtDYoffset3"
        Me.txtDYoffset3.Size = New System.Drawing.Size(110, 21)
        Me.txtDYoffset3.TabIndex = 63
        'lblCboHoriz3
        Me.lblCboHoriz3.AutoSize = True
        Me.lblCboHoriz3.Location = New System.Drawing.Point(600, 229)
        Me.lblCboHoriz3.Name = "lblCboHoriz3"
        Me.lblCboHoriz3.TabIndex = 64
        Me.lblCboHoriz3.Text = "Range 3: horizontal"
        'cboHoriz3
        Me.cboHoriz3.Location = New System.Drawing.Point(760, 226)
        Me.cboHoriz3.Name = "cboHoriz3"
        Me.cboHoriz3.Size = New System.Drawing.Size(110, 21)
        Me.cboHoriz3.TabIndex = 65
        Me.cboHoriz3.FormattingEnabled = True
        Me.cboHoriz3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboVert3
        Me.lblCboVert3.AutoSize = True
        Me.lblCboVert3.Location = New System.Drawing.Point(600, 256)
        Me.lblCboVert3.Name = "lblCboVert3"
        Me.lblCboVert3.TabIndex = 66
        Me.lblCboVert3.Text = "Range 3: vertical"
        'cboVert3
        Me.cboVert3.Location = New System.Drawing.Point(760, 253)
        Me.cboVert3.Name = "cboVert3"
        Me.cboVert3.Size = New System.Drawing.Size(110, 21)
        Me.cboVert3.TabIndex = 67
        Me.cboVert3.FormattingEnabled = True
        Me.cboVert3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'ChkOmit3
        Me.ChkOmit3.AutoSize = True
        Me.ChkOmit3.Location = New System.Drawing.Point(600, 280)
        Me.ChkOmit3.Name = "ChkOmit3"
        Me.ChkOmit3.TabIndex = 68
        Me.ChkOmit3.Text = "Range 3: omit"
        Me.ChkOmit3.UseVisualStyleBackColor = True
        'chkUseForCrossfalls
        Me.chkUseForCrossfalls.AutoSize = True
        Me.chkUseForCrossfalls.Location = New System.Drawing.Point(600, 306)
        Me.chkUseForCrossfalls.Name = "chkUseForCrossfalls"
        Me.chkUseForCrossfalls.TabIndex = 69
        Me.chkUseForCrossfalls.Text = "Use for crossfalls"
        Me.chkUseForCrossfalls.UseVisualStyleBackColor = True
        'chkUseForDimensions
        Me.chkUseForDimensions.AutoSize = True
        Me.chkUseForDimensions.Location = New System.Drawing.Point(600, 332)
        Me.chkUseForDimensions.Name = "chkUseForDimensions"
        Me.chkUseForDimensions.TabIndex = 70
        Me.chkUseForDimensions.Text = "Use for dimensions"
        Me.chkUseForDimensions.UseVisualStyleBackColor = True
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(600, 361)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 71
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(760, 358)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(110, 21)
        Me.txtIDrawingID.TabIndex = 72
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(795, 393)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 73
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(712, 393)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 74
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmxsectplotXFallAdjustments12
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(882, 428)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.chkUseForDimensions)
        Me.Controls.Add(Me.chkUseForCrossfalls)
        Me.Controls.Add(Me.ChkOmit3)
        Me.Controls.Add(Me.cboVert3)
        Me.Controls.Add(Me.lblCboVert3)
        Me.Controls.Add(Me.cboHoriz3)
        Me.Controls.Add(Me.lblCboHoriz3)
        Me.Controls.Add(Me.txtDYoffset3)
        Me.Controls.Add(Me.lblTxtDYoffset3)
        Me.Controls.Add(Me.txtDXOffset3)
        Me.Controls.Add(Me.lblTxtDXOffset3)
        Me.Controls.Add(Me.chkAddAngle3)
        Me.Controls.Add(Me.txtDAngle3)
        Me.Controls.Add(Me.lblTxtDAngle3)
        Me.Controls.Add(Me.cboLayer3)
        Me.Controls.Add(Me.lblCboLayer3)
        Me.Controls.Add(Me.txtDSize3)
        Me.Controls.Add(Me.lblTxtDSize3)
        Me.Controls.Add(Me.txtDOver3)
        Me.Controls.Add(Me.lblTxtDOver3)
        Me.Controls.Add(Me.chkMakeItFit3)
        Me.Controls.Add(Me.txtDTo3)
        Me.Controls.Add(Me.lblTxtDTo3)
        Me.Controls.Add(Me.txtDFrom3)
        Me.Controls.Add(Me.lblTxtDFrom3)
        Me.Controls.Add(Me.chkOmit2)
        Me.Controls.Add(Me.cboVert2)
        Me.Controls.Add(Me.lblCboVert2)
        Me.Controls.Add(Me.cboHoriz2)
        Me.Controls.Add(Me.lblCboHoriz2)
        Me.Controls.Add(Me.txtDYOffset2)
        Me.Controls.Add(Me.lblTxtDYOffset2)
        Me.Controls.Add(Me.txtDXOffset2)
        Me.Controls.Add(Me.lblTxtDXOffset2)
        Me.Controls.Add(Me.chkAddAngle2)
        Me.Controls.Add(Me.txtDAngle2)
        Me.Controls.Add(Me.lblTxtDAngle2)
        Me.Controls.Add(Me.cboLayer2)
        Me.Controls.Add(Me.lblCboLayer2)
        Me.Controls.Add(Me.txtDSize2)
        Me.Controls.Add(Me.lblTxtDSize2)
        Me.Controls.Add(Me.txtDOver2)
        Me.Controls.Add(Me.lblTxtDOver2)
        Me.Controls.Add(Me.chkMakeItFit2)
        Me.Controls.Add(Me.txtDTo2)
        Me.Controls.Add(Me.lblTxtDTo2)
        Me.Controls.Add(Me.txtDFrom2)
        Me.Controls.Add(Me.lblTxtDFrom2)
        Me.Controls.Add(Me.chkOmit1)
        Me.Controls.Add(Me.cboVert1)
        Me.Controls.Add(Me.lblCboVert1)
        Me.Controls.Add(Me.cboHoriz1)
        Me.Controls.Add(Me.lblCboHoriz1)
        Me.Controls.Add(Me.txtDYOffset1)
        Me.Controls.Add(Me.lblTxtDYOffset1)
        Me.Controls.Add(Me.txtDXOffset1)
        Me.Controls.Add(Me.lblTxtDXOffset1)
        Me.Controls.Add(Me.chkAddAngle1)
        Me.Controls.Add(Me.txtDAngle1)
        Me.Controls.Add(Me.lblTxtDAngle1)
        Me.Controls.Add(Me.cboLayer1)
        Me.Controls.Add(Me.lblCboLayer1)
        Me.Controls.Add(Me.txtDSize1)
        Me.Controls.Add(Me.lblTxtDSize1)
        Me.Controls.Add(Me.txtDOver1)
        Me.Controls.Add(Me.lblTxtDOver1)
        Me.Controls.Add(Me.chkMakeItFit1)
        Me.Controls.Add(Me.txtDTo1)
        Me.Controls.Add(Me.lblTxtDTo1)
        Me.Controls.Add(Me.txtDFrom1)
        Me.Controls.Add(Me.lblTxtDFrom1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmxsectplotXFallAdjustments12"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Crossfall Label Adjustments"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtDFrom1 As System.Windows.Forms.Label
    Friend WithEvents txtDFrom1 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDTo1 As System.Windows.Forms.Label
    Friend WithEvents txtDTo1 As System.Windows.Forms.TextBox
    Friend WithEvents chkMakeItFit1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDOver1 As System.Windows.Forms.Label
    Friend WithEvents txtDOver1 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDSize1 As System.Windows.Forms.Label
    Friend WithEvents txtDSize1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCboLayer1 As System.Windows.Forms.Label
    Friend WithEvents cboLayer1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDAngle1 As System.Windows.Forms.Label
    Friend WithEvents txtDAngle1 As System.Windows.Forms.TextBox
    Friend WithEvents chkAddAngle1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDXOffset1 As System.Windows.Forms.Label
    Friend WithEvents txtDXOffset1 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDYOffset1 As System.Windows.Forms.Label
    Friend WithEvents txtDYOffset1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCboHoriz1 As System.Windows.Forms.Label
    Friend WithEvents cboHoriz1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboVert1 As System.Windows.Forms.Label
    Friend WithEvents cboVert1 As System.Windows.Forms.ComboBox
    Friend WithEvents chkOmit1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDFrom2 As System.Windows.Forms.Label
    Friend WithEvents txtDFrom2 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDTo2 As System.Windows.Forms.Label
    Friend WithEvents txtDTo2 As System.Windows.Forms.TextBox
    Friend WithEvents chkMakeItFit2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDOver2 As System.Windows.Forms.Label
    Friend WithEvents txtDOver2 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDSize2 As System.Windows.Forms.Label
    Friend WithEvents txtDSize2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCboLayer2 As System.Windows.Forms.Label
    Friend WithEvents cboLayer2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDAngle2 As System.Windows.Forms.Label
    Friend WithEvents txtDAngle2 As System.Windows.Forms.TextBox
    Friend WithEvents chkAddAngle2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDXOffset2 As System.Windows.Forms.Label
    Friend WithEvents txtDXOffset2 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDYOffset2 As System.Windows.Forms.Label
    Friend WithEvents txtDYOffset2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCboHoriz2 As System.Windows.Forms.Label
    Friend WithEvents cboHoriz2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboVert2 As System.Windows.Forms.Label
    Friend WithEvents cboVert2 As System.Windows.Forms.ComboBox
    Friend WithEvents chkOmit2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDFrom3 As System.Windows.Forms.Label
    Friend WithEvents txtDFrom3 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDTo3 As System.Windows.Forms.Label
    Friend WithEvents txtDTo3 As System.Windows.Forms.TextBox
    Friend WithEvents chkMakeItFit3 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDOver3 As System.Windows.Forms.Label
    Friend WithEvents txtDOver3 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDSize3 As System.Windows.Forms.Label
    Friend WithEvents txtDSize3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCboLayer3 As System.Windows.Forms.Label
    Friend WithEvents cboLayer3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDAngle3 As System.Windows.Forms.Label
    Friend WithEvents txtDAngle3 As System.Windows.Forms.TextBox
    Friend WithEvents chkAddAngle3 As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDXOffset3 As System.Windows.Forms.Label
    Friend WithEvents txtDXOffset3 As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDYoffset3 As System.Windows.Forms.Label
    Friend WithEvents txtDYoffset3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCboHoriz3 As System.Windows.Forms.Label
    Friend WithEvents cboHoriz3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboVert3 As System.Windows.Forms.Label
    Friend WithEvents cboVert3 As System.Windows.Forms.ComboBox
    Friend WithEvents ChkOmit3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseForCrossfalls As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseForDimensions As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

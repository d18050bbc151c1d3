<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLineLotSide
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolyLineLotSide))
        Me.frameSideData = New System.Windows.Forms.GroupBox()
        Me.cmdPickSwale = New System.Windows.Forms.Button()
        Me.txtdisttoswale = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chkIgnoreSwale = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreBack = New System.Windows.Forms.CheckBox()
        Me.cmdPickBuild = New System.Windows.Forms.Button()
        Me.txtdisttobuild = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkIgnoreBuild = New System.Windows.Forms.CheckBox()
        Me.optSwale = New System.Windows.Forms.RadioButton()
        Me.chkIgnoreFront = New System.Windows.Forms.CheckBox()
        Me.optBack = New System.Windows.Forms.RadioButton()
        Me.optBuild = New System.Windows.Forms.RadioButton()
        Me.optFront = New System.Windows.Forms.RadioButton()
        Me.frameMethod = New System.Windows.Forms.GroupBox()
        Me.lblMarker = New System.Windows.Forms.Label()
        Me.cboMethod = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtDWindowSize = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.cboLineType = New System.Windows.Forms.ComboBox()
        Me.frameZoomStuff = New System.Windows.Forms.GroupBox()
        Me.lblEditType = New System.Windows.Forms.Label()
        Me.cmdZoomPan = New System.Windows.Forms.Button()
        Me.cmdZoomPt = New System.Windows.Forms.Button()
        Me.picHoverHelp = New System.Windows.Forms.PictureBox()
        Me.frameSideData.SuspendLayout()
        Me.frameMethod.SuspendLayout()
        Me.frameZoomStuff.SuspendLayout()
        CType(Me.picHoverHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frameSideData
        '
        Me.frameSideData.Controls.Add(Me.cmdPickSwale)
        Me.frameSideData.Controls.Add(Me.txtdisttoswale)
        Me.frameSideData.Controls.Add(Me.Label23)
        Me.frameSideData.Controls.Add(Me.chkIgnoreSwale)
        Me.frameSideData.Controls.Add(Me.chkIgnoreBack)
        Me.frameSideData.Controls.Add(Me.cmdPickBuild)
        Me.frameSideData.Controls.Add(Me.txtdisttobuild)
        Me.frameSideData.Controls.Add(Me.Label21)
        Me.frameSideData.Controls.Add(Me.chkIgnoreBuild)
        Me.frameSideData.Controls.Add(Me.optSwale)
        Me.frameSideData.Controls.Add(Me.chkIgnoreFront)
        Me.frameSideData.Controls.Add(Me.optBack)
        Me.frameSideData.Controls.Add(Me.optBuild)
        Me.frameSideData.Controls.Add(Me.optFront)
        Me.frameSideData.Location = New System.Drawing.Point(22, 12)
        Me.frameSideData.Name = "frameSideData"
        Me.frameSideData.Size = New System.Drawing.Size(333, 293)
        Me.frameSideData.TabIndex = 0
        Me.frameSideData.TabStop = False
        Me.frameSideData.Text = "Item"
        '
        'cmdPickSwale
        '
        Me.cmdPickSwale.Location = New System.Drawing.Point(243, 247)
        Me.cmdPickSwale.Name = "cmdPickSwale"
        Me.cmdPickSwale.Size = New System.Drawing.Size(38, 21)
        Me.cmdPickSwale.TabIndex = 64
        Me.cmdPickSwale.Text = "Pick"
        Me.cmdPickSwale.UseVisualStyleBackColor = True
        '
        'txtdisttoswale
        '
        Me.txtdisttoswale.Location = New System.Drawing.Point(125, 247)
        Me.txtdisttoswale.Name = "txtdisttoswale"
        Me.txtdisttoswale.Size = New System.Drawing.Size(112, 20)
        Me.txtdisttoswale.TabIndex = 63
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(35, 250)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(75, 13)
        Me.Label23.TabIndex = 62
        Me.Label23.Text = "Dist from back"
        '
        'chkIgnoreSwale
        '
        Me.chkIgnoreSwale.AutoSize = True
        Me.chkIgnoreSwale.Location = New System.Drawing.Point(125, 205)
        Me.chkIgnoreSwale.Name = "chkIgnoreSwale"
        Me.chkIgnoreSwale.Size = New System.Drawing.Size(88, 17)
        Me.chkIgnoreSwale.TabIndex = 61
        Me.chkIgnoreSwale.Text = "Ignore Swale"
        Me.chkIgnoreSwale.UseVisualStyleBackColor = True
        '
        'chkIgnoreBack
        '
        Me.chkIgnoreBack.AutoSize = True
        Me.chkIgnoreBack.Location = New System.Drawing.Point(125, 165)
        Me.chkIgnoreBack.Name = "chkIgnoreBack"
        Me.chkIgnoreBack.Size = New System.Drawing.Size(131, 17)
        Me.chkIgnoreBack.TabIndex = 60
        Me.chkIgnoreBack.Text = "Ignore Back Elevation"
        Me.chkIgnoreBack.UseVisualStyleBackColor = True
        '
        'cmdPickBuild
        '
        Me.cmdPickBuild.Location = New System.Drawing.Point(243, 116)
        Me.cmdPickBuild.Name = "cmdPickBuild"
        Me.cmdPickBuild.Size = New System.Drawing.Size(38, 21)
        Me.cmdPickBuild.TabIndex = 59
        Me.cmdPickBuild.Text = "Pick"
        Me.cmdPickBuild.UseVisualStyleBackColor = True
        '
        'txtdisttobuild
        '
        Me.txtdisttobuild.Location = New System.Drawing.Point(125, 116)
        Me.txtdisttobuild.Name = "txtdisttobuild"
        Me.txtdisttobuild.Size = New System.Drawing.Size(112, 20)
        Me.txtdisttobuild.TabIndex = 50
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(35, 119)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 13)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Dist from front"
        '
        'chkIgnoreBuild
        '
        Me.chkIgnoreBuild.AutoSize = True
        Me.chkIgnoreBuild.Location = New System.Drawing.Point(134, 82)
        Me.chkIgnoreBuild.Name = "chkIgnoreBuild"
        Me.chkIgnoreBuild.Size = New System.Drawing.Size(119, 17)
        Me.chkIgnoreBuild.TabIndex = 48
        Me.chkIgnoreBuild.Text = "Ignore Building Line"
        Me.chkIgnoreBuild.UseVisualStyleBackColor = True
        '
        'optSwale
        '
        Me.optSwale.AutoSize = True
        Me.optSwale.Location = New System.Drawing.Point(31, 204)
        Me.optSwale.Name = "optSwale"
        Me.optSwale.Size = New System.Drawing.Size(54, 17)
        Me.optSwale.TabIndex = 4
        Me.optSwale.Text = "Swale"
        Me.optSwale.UseVisualStyleBackColor = True
        '
        'chkIgnoreFront
        '
        Me.chkIgnoreFront.AutoSize = True
        Me.chkIgnoreFront.Location = New System.Drawing.Point(101, 41)
        Me.chkIgnoreFront.Name = "chkIgnoreFront"
        Me.chkIgnoreFront.Size = New System.Drawing.Size(130, 17)
        Me.chkIgnoreFront.TabIndex = 47
        Me.chkIgnoreFront.Text = "Ignore Front Elevation"
        Me.chkIgnoreFront.UseVisualStyleBackColor = True
        '
        'optBack
        '
        Me.optBack.AutoSize = True
        Me.optBack.Location = New System.Drawing.Point(35, 165)
        Me.optBack.Name = "optBack"
        Me.optBack.Size = New System.Drawing.Size(50, 17)
        Me.optBack.TabIndex = 3
        Me.optBack.Text = "Back"
        Me.optBack.UseVisualStyleBackColor = True
        '
        'optBuild
        '
        Me.optBuild.AutoSize = True
        Me.optBuild.Location = New System.Drawing.Point(31, 81)
        Me.optBuild.Name = "optBuild"
        Me.optBuild.Size = New System.Drawing.Size(85, 17)
        Me.optBuild.TabIndex = 2
        Me.optBuild.Text = "Building Line"
        Me.optBuild.UseVisualStyleBackColor = True
        '
        'optFront
        '
        Me.optFront.AutoSize = True
        Me.optFront.Checked = True
        Me.optFront.Location = New System.Drawing.Point(31, 40)
        Me.optFront.Name = "optFront"
        Me.optFront.Size = New System.Drawing.Size(49, 17)
        Me.optFront.TabIndex = 1
        Me.optFront.TabStop = True
        Me.optFront.Text = "Front"
        Me.optFront.UseVisualStyleBackColor = True
        '
        'frameMethod
        '
        Me.frameMethod.Controls.Add(Me.lblMarker)
        Me.frameMethod.Controls.Add(Me.picHoverHelp)
        Me.frameMethod.Controls.Add(Me.cboMethod)
        Me.frameMethod.Controls.Add(Me.Label22)
        Me.frameMethod.Location = New System.Drawing.Point(375, 12)
        Me.frameMethod.Name = "frameMethod"
        Me.frameMethod.Size = New System.Drawing.Size(587, 586)
        Me.frameMethod.TabIndex = 10
        Me.frameMethod.TabStop = False
        '
        'lblMarker
        '
        Me.lblMarker.AutoSize = True
        Me.lblMarker.Location = New System.Drawing.Point(24, 81)
        Me.lblMarker.Name = "lblMarker"
        Me.lblMarker.Size = New System.Drawing.Size(45, 13)
        Me.lblMarker.TabIndex = 7
        Me.lblMarker.Text = "Label24"
        Me.lblMarker.Visible = False
        '
        'cboMethod
        '
        Me.cboMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMethod.FormattingEnabled = True
        Me.cboMethod.Location = New System.Drawing.Point(148, 39)
        Me.cboMethod.Name = "cboMethod"
        Me.cboMethod.Size = New System.Drawing.Size(232, 21)
        Me.cboMethod.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(24, 43)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Elevation Method"
        '
        'txtDWindowSize
        '
        Me.txtDWindowSize.Location = New System.Drawing.Point(200, 46)
        Me.txtDWindowSize.Name = "txtDWindowSize"
        Me.txtDWindowSize.Size = New System.Drawing.Size(52, 20)
        Me.txtDWindowSize.TabIndex = 22
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(147, 50)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(46, 13)
        Me.Label24.TabIndex = 21
        Me.Label24.Text = "Window"
        '
        'chkAutoZoom
        '
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(61, 48)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.Size = New System.Drawing.Size(78, 17)
        Me.chkAutoZoom.TabIndex = 20
        Me.chkAutoZoom.Text = "Auto Zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        '
        'cboLineType
        '
        Me.cboLineType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineType.FormattingEnabled = True
        Me.cboLineType.Location = New System.Drawing.Point(63, 80)
        Me.cboLineType.Name = "cboLineType"
        Me.cboLineType.Size = New System.Drawing.Size(193, 21)
        Me.cboLineType.TabIndex = 23
        '
        'frameZoomStuff
        '
        Me.frameZoomStuff.Controls.Add(Me.lblEditType)
        Me.frameZoomStuff.Controls.Add(Me.cboLineType)
        Me.frameZoomStuff.Controls.Add(Me.cmdZoomPan)
        Me.frameZoomStuff.Controls.Add(Me.txtDWindowSize)
        Me.frameZoomStuff.Controls.Add(Me.cmdZoomPt)
        Me.frameZoomStuff.Controls.Add(Me.Label24)
        Me.frameZoomStuff.Controls.Add(Me.chkAutoZoom)
        Me.frameZoomStuff.Location = New System.Drawing.Point(22, 305)
        Me.frameZoomStuff.Name = "frameZoomStuff"
        Me.frameZoomStuff.Size = New System.Drawing.Size(333, 142)
        Me.frameZoomStuff.TabIndex = 24
        Me.frameZoomStuff.TabStop = False
        '
        'lblEditType
        '
        Me.lblEditType.AutoSize = True
        Me.lblEditType.Location = New System.Drawing.Point(32, 20)
        Me.lblEditType.Name = "lblEditType"
        Me.lblEditType.Size = New System.Drawing.Size(42, 13)
        Me.lblEditType.TabIndex = 26
        Me.lblEditType.Text = "AAAAA"
        Me.lblEditType.Visible = False
        '
        'cmdZoomPan
        '
        Me.cmdZoomPan.BackColor = System.Drawing.SystemColors.Control
        Me.cmdZoomPan.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdZoomPan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdZoomPan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZoomPan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdZoomPan.Image = CType(resources.GetObject("cmdZoomPan.Image"), System.Drawing.Image)
        Me.cmdZoomPan.Location = New System.Drawing.Point(28, 76)
        Me.cmdZoomPan.Name = "cmdZoomPan"
        Me.cmdZoomPan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdZoomPan.Size = New System.Drawing.Size(27, 27)
        Me.cmdZoomPan.TabIndex = 18
        Me.cmdZoomPan.UseVisualStyleBackColor = False
        '
        'cmdZoomPt
        '
        Me.cmdZoomPt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdZoomPt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdZoomPt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdZoomPt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZoomPt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdZoomPt.Image = CType(resources.GetObject("cmdZoomPt.Image"), System.Drawing.Image)
        Me.cmdZoomPt.Location = New System.Drawing.Point(28, 43)
        Me.cmdZoomPt.Name = "cmdZoomPt"
        Me.cmdZoomPt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdZoomPt.Size = New System.Drawing.Size(27, 27)
        Me.cmdZoomPt.TabIndex = 19
        Me.cmdZoomPt.UseVisualStyleBackColor = False
        '
        'picHoverHelp
        '
        Me.picHoverHelp.BackColor = System.Drawing.SystemColors.Control
        Me.picHoverHelp.BackgroundImage = CType(resources.GetObject("picHoverHelp.BackgroundImage"), System.Drawing.Image)
        Me.picHoverHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picHoverHelp.Location = New System.Drawing.Point(28, 235)
        Me.picHoverHelp.Name = "picHoverHelp"
        Me.picHoverHelp.Size = New System.Drawing.Size(540, 329)
        Me.picHoverHelp.TabIndex = 6
        Me.picHoverHelp.TabStop = False
        '
        'frmPolyLineLotSide
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(973, 629)
        Me.Controls.Add(Me.frameZoomStuff)
        Me.Controls.Add(Me.frameMethod)
        Me.Controls.Add(Me.frameSideData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmPolyLineLotSide"
        Me.Text = "Side Boundary Definition"
        Me.TopMost = True
        Me.frameSideData.ResumeLayout(False)
        Me.frameSideData.PerformLayout()
        Me.frameMethod.ResumeLayout(False)
        Me.frameMethod.PerformLayout()
        Me.frameZoomStuff.ResumeLayout(False)
        Me.frameZoomStuff.PerformLayout()
        CType(Me.picHoverHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents chkIgnoreSwale As CheckBox
    Public WithEvents chkIgnoreBack As CheckBox
    Public WithEvents cmdPickBuild As Button
    Public WithEvents txtdisttobuild As TextBox
    Public WithEvents Label21 As Label
    Public WithEvents chkIgnoreBuild As CheckBox
    Public WithEvents cboMethod As ComboBox
    Public WithEvents Label22 As Label
    Public WithEvents cmdPickSwale As Button
    Public WithEvents txtdisttoswale As TextBox
    Public WithEvents Label23 As Label
    Public WithEvents picHoverHelp As PictureBox
    Public WithEvents frameMethod As GroupBox
    Public WithEvents frameSideData As GroupBox
    Public WithEvents optSwale As RadioButton
    Public WithEvents optBack As RadioButton
    Public WithEvents optBuild As RadioButton
    Public WithEvents optFront As RadioButton
    Public WithEvents chkIgnoreFront As CheckBox
    Friend WithEvents lblMarker As Label
    Public WithEvents txtDWindowSize As TextBox
    Friend WithEvents Label24 As Label
    Public WithEvents chkAutoZoom As CheckBox
    Public WithEvents cmdZoomPt As Button
    Public WithEvents cmdZoomPan As Button
    Public WithEvents cboLineType As ComboBox
    Friend WithEvents lblEditType As Label
    Public WithEvents frameZoomStuff As GroupBox
End Class

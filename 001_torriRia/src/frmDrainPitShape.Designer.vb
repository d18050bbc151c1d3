<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDrainPitShape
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
        Me.lblCboCurrentItem = New System.Windows.Forms.Label()
        Me.cboCurrentItem = New System.Windows.Forms.ComboBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDeleteStyle = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpPart = New System.Windows.Forms.GroupBox()
        Me.optBottom = New System.Windows.Forms.RadioButton()
        Me.optTop = New System.Windows.Forms.RadioButton()
        Me.lblTxtDTaperAngle = New System.Windows.Forms.Label()
        Me.txtDTaperAngle = New System.Windows.Forms.TextBox()
        Me.lblTxtdWallThickness = New System.Windows.Forms.Label()
        Me.txtdWallThickness = New System.Windows.Forms.TextBox()
        Me.lblTxtdBaseThickness = New System.Windows.Forms.Label()
        Me.txtdBaseThickness = New System.Windows.Forms.TextBox()
        Me.lblTxtdTopThickness = New System.Windows.Forms.Label()
        Me.txtdTopThickness = New System.Windows.Forms.TextBox()
        Me.grpBottomShape = New System.Windows.Forms.GroupBox()
        Me.optBottomRectangle = New System.Windows.Forms.RadioButton()
        Me.optBottomDiameter = New System.Windows.Forms.RadioButton()
        Me.lblTxtdBottomHeight = New System.Windows.Forms.Label()
        Me.txtdBottomHeight = New System.Windows.Forms.TextBox()
        Me.lblTxtdBottomLength = New System.Windows.Forms.Label()
        Me.txtdBottomLength = New System.Windows.Forms.TextBox()
        Me.lblTxtdBottomWidth = New System.Windows.Forms.Label()
        Me.txtdBottomWidth = New System.Windows.Forms.TextBox()
        Me.lblTxtdBottomDiameter = New System.Windows.Forms.Label()
        Me.txtdBottomDiameter = New System.Windows.Forms.TextBox()
        Me.grpTopShape = New System.Windows.Forms.GroupBox()
        Me.optTopRectangle = New System.Windows.Forms.RadioButton()
        Me.optTopDiameter = New System.Windows.Forms.RadioButton()
        Me.lblTxtdTopHeight = New System.Windows.Forms.Label()
        Me.txtdTopHeight = New System.Windows.Forms.TextBox()
        Me.lblTxtdTopLength = New System.Windows.Forms.Label()
        Me.txtdTopLength = New System.Windows.Forms.TextBox()
        Me.lblTxtdTopWidth = New System.Windows.Forms.Label()
        Me.txtdTopWidth = New System.Windows.Forms.TextBox()
        Me.lblTxtdTopDiameter = New System.Windows.Forms.Label()
        Me.txtdTopDiameter = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.grpPart.SuspendLayout()
        Me.grpBottomShape.SuspendLayout()
        Me.grpTopShape.SuspendLayout()
        Me.SuspendLayout()
        'lblCboCurrentItem
        Me.lblCboCurrentItem.AutoSize = True
        Me.lblCboCurrentItem.Location = New System.Drawing.Point(12, 15)
        Me.lblCboCurrentItem.Name = "lblCboCurrentItem"
        Me.lblCboCurrentItem.TabIndex = 0
        Me.lblCboCurrentItem.Text = "Shape"
        'cboCurrentItem
        Me.cboCurrentItem.Location = New System.Drawing.Point(172, 12)
        Me.cboCurrentItem.Name = "cboCurrentItem"
        Me.cboCurrentItem.Size = New System.Drawing.Size(230, 21)
        Me.cboCurrentItem.TabIndex = 1
        Me.cboCurrentItem.FormattingEnabled = True
        Me.cboCurrentItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'cmdAdd
        Me.cmdAdd.Location = New System.Drawing.Point(12, 39)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(110, 23)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        'cmdDeleteStyle
        Me.cmdDeleteStyle.Location = New System.Drawing.Point(12, 68)
        Me.cmdDeleteStyle.Name = "cmdDeleteStyle"
        Me.cmdDeleteStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteStyle.TabIndex = 3
        Me.cmdDeleteStyle.Text = "Delete"
        Me.cmdDeleteStyle.UseVisualStyleBackColor = True
        'GroupBox1
        Me.GroupBox1.Location = New System.Drawing.Point(12, 97)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(390, 602)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.Text = "Shape"
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Controls.Add(Me.grpPart)
        Me.GroupBox1.Controls.Add(Me.lblTxtDTaperAngle)
        Me.GroupBox1.Controls.Add(Me.txtDTaperAngle)
        Me.GroupBox1.Controls.Add(Me.lblTxtdWallThickness)
        Me.GroupBox1.Controls.Add(Me.txtdWallThickness)
        Me.GroupBox1.Controls.Add(Me.lblTxtdBaseThickness)
        Me.GroupBox1.Controls.Add(Me.txtdBaseThickness)
        Me.GroupBox1.Controls.Add(Me.lblTxtdTopThickness)
        Me.GroupBox1.Controls.Add(Me.txtdTopThickness)
        Me.GroupBox1.Controls.Add(Me.grpBottomShape)
        Me.GroupBox1.Controls.Add(Me.grpTopShape)
        'grpPart
        Me.grpPart.Location = New System.Drawing.Point(10, 20)
        Me.grpPart.Name = "grpPart"
        Me.grpPart.Size = New System.Drawing.Size(370, 78)
        Me.grpPart.TabIndex = 5
        Me.grpPart.Text = "Part"
        Me.grpPart.TabStop = False
        Me.grpPart.Controls.Add(Me.optBottom)
        Me.grpPart.Controls.Add(Me.optTop)
        'optBottom
        Me.optBottom.AutoSize = True
        Me.optBottom.Location = New System.Drawing.Point(10, 20)
        Me.optBottom.Name = "optBottom"
        Me.optBottom.TabIndex = 6
        Me.optBottom.Text = "Bottom"
        Me.optBottom.UseVisualStyleBackColor = True
        'optTop
        Me.optTop.AutoSize = True
        Me.optTop.Location = New System.Drawing.Point(10, 46)
        Me.optTop.Name = "optTop"
        Me.optTop.TabIndex = 7
        Me.optTop.Text = "Top"
        Me.optTop.UseVisualStyleBackColor = True
        'lblTxtDTaperAngle
        Me.lblTxtDTaperAngle.AutoSize = True
        Me.lblTxtDTaperAngle.Location = New System.Drawing.Point(10, 107)
        Me.lblTxtDTaperAngle.Name = "lblTxtDTaperAngle"
        Me.lblTxtDTaperAngle.TabIndex = 8
        Me.lblTxtDTaperAngle.Text = "Taper angle"
        'txtDTaperAngle
        Me.txtDTaperAngle.Location = New System.Drawing.Point(170, 104)
        Me.txtDTaperAngle.Name = "txtDTaperAngle"
        Me.txtDTaperAngle.Size = New System.Drawing.Size(210, 21)
        Me.txtDTaperAngle.TabIndex = 9
        'lblTxtdWallThickness
        Me.lblTxtdWallThickness.AutoSize = True
        Me.lblTxtdWallThickness.Location = New System.Drawing.Point(10, 134)
        Me.lblTxtdWallThickness.Name = "lblTxtdWallThickness"
        Me.lblTxtdWallThickness.TabIndex = 10
        Me.lblTxtdWallThickness.Text = "Wall thickness"
        'txtdWallThickness
        Me.txtdWallThickness.Location = New System.Drawing.Point(170, 131)
        Me.txtdWallThickness.Name = "txtdWallThickness"
        Me.txtdWallThickness.Size = New System.Drawing.Size(210, 21)
        Me.txtdWallThickness.TabIndex = 11
        'lblTxtdBaseThickness
        Me.lblTxtdBaseThickness.AutoSize = True
        Me.lblTxtdBaseThickness.Location = New System.Drawing.Point(10, 161)
        Me.lblTxtdBaseThickness.Name = "lblTxtdBaseThickness"
        Me.lblTxtdBaseThickness.TabIndex = 12
        Me.lblTxtdBaseThickness.Text = "Base thickness"
        'txtdBaseThickness
        Me.txtdBaseThickness.Location = New System.Drawing.Point(170, 158)
        Me.txtdBaseThickness.Name = "txtdBaseThickness"
        Me.txtdBaseThickness.Size = New System.Drawing.Size(210, 21)
        Me.txtdBaseThickness.TabIndex = 13
        'lblTxtdTopThickness
        Me.lblTxtdTopThickness.AutoSize = True
        Me.lblTxtdTopThickness.Location = New System.Drawing.Point(10, 188)
        Me.lblTxtdTopThickness.Name = "lblTxtdTopThickness"
        Me.lblTxtdTopThickness.TabIndex = 14
        Me.lblTxtdTopThickness.Text = "Top thickness"
        'txtdTopThickness
        Me.txtdTopThickness.Location = New System.Drawing.Point(170, 185)
        Me.txtdTopThickness.Name = "txtdTopThickness"
        Me.txtdTopThickness.Size = New System.Drawing.Size(210, 21)
        Me.txtdTopThickness.TabIndex = 15
        'grpBottomShape
        Me.grpBottomShape.Location = New System.Drawing.Point(10, 212)
        Me.grpBottomShape.Name = "grpBottomShape"
        Me.grpBottomShape.Size = New System.Drawing.Size(370, 186)
        Me.grpBottomShape.TabIndex = 16
        Me.grpBottomShape.Text = "Bottom"
        Me.grpBottomShape.TabStop = False
        Me.grpBottomShape.Controls.Add(Me.optBottomRectangle)
        Me.grpBottomShape.Controls.Add(Me.optBottomDiameter)
        Me.grpBottomShape.Controls.Add(Me.lblTxtdBottomHeight)
        Me.grpBottomShape.Controls.Add(Me.txtdBottomHeight)
        Me.grpBottomShape.Controls.Add(Me.lblTxtdBottomLength)
        Me.grpBottomShape.Controls.Add(Me.txtdBottomLength)
        Me.grpBottomShape.Controls.Add(Me.lblTxtdBottomWidth)
        Me.grpBottomShape.Controls.Add(Me.txtdBottomWidth)
        Me.grpBottomShape.Controls.Add(Me.lblTxtdBottomDiameter)
        Me.grpBottomShape.Controls.Add(Me.txtdBottomDiameter)
        'optBottomRectangle
        Me.optBottomRectangle.AutoSize = True
        Me.optBottomRectangle.Location = New System.Drawing.Point(10, 20)
        Me.optBottomRectangle.Name = "optBottomRectangle"
        Me.optBottomRectangle.TabIndex = 17
        Me.optBottomRectangle.Text = "Rectangular"
        Me.optBottomRectangle.UseVisualStyleBackColor = True
        'optBottomDiameter
        Me.optBottomDiameter.AutoSize = True
        Me.optBottomDiameter.Location = New System.Drawing.Point(10, 46)
        Me.optBottomDiameter.Name = "optBottomDiameter"
        Me.optBottomDiameter.TabIndex = 18
        Me.optBottomDiameter.Text = "Circular"
        Me.optBottomDiameter.UseVisualStyleBackColor = True
        'lblTxtdBottomHeight
        Me.lblTxtdBottomHeight.AutoSize = True
        Me.lblTxtdBottomHeight.Location = New System.Drawing.Point(10, 75)
        Me.lblTxtdBottomHeight.Name = "lblTxtdBottomHeight"
        Me.lblTxtdBottomHeight.TabIndex = 19
        Me.lblTxtdBottomHeight.Text = "Height"
        'txtdBottomHeight
        Me.txtdBottomHeight.Location = New System.Drawing.Point(170, 72)
        Me.txtdBottomHeight.Name = "txtdBottomHeight"
        Me.txtdBottomHeight.Size = New System.Drawing.Size(190, 21)
        Me.txtdBottomHeight.TabIndex = 20
        'lblTxtdBottomLength
        Me.lblTxtdBottomLength.AutoSize = True
        Me.lblTxtdBottomLength.Location = New System.Drawing.Point(10, 102)
        Me.lblTxtdBottomLength.Name = "lblTxtdBottomLength"
        Me.lblTxtdBottomLength.TabIndex = 21
        Me.lblTxtdBottomLength.Text = "Length"
        'txtdBottomLength
        Me.txtdBottomLength.Location = New System.Drawing.Point(170, 99)
        Me.txtdBottomLength.Name = "txtdBottomLength"
        Me.txtdBottomLength.Size = New System.Drawing.Size(190, 21)
        Me.txtdBottomLength.TabIndex = 22
        'lblTxtdBottomWidth
        Me.lblTxtdBottomWidth.AutoSize = True
        Me.lblTxtdBottomWidth.Location = New System.Drawing.Point(10, 129)
        Me.lblTxtdBottomWidth.Name = "lblTxtdBottomWidth"
        Me.lblTxtdBottomWidth.TabIndex = 23
        Me.lblTxtdBottomWidth.Text = "Width"
        'txtdBottomWidth
        Me.txtdBottomWidth.Location = New System.Drawing.Point(170, 126)
        Me.txtdBottomWidth.Name = "txtdBottomWidth"
        Me.txtdBottomWidth.Size = New System.Drawing.Size(190, 21)
        Me.txtdBottomWidth.TabIndex = 24
        'lblTxtdBottomDiameter
        Me.lblTxtdBottomDiameter.AutoSize = True
        Me.lblTxtdBottomDiameter.Location = New System.Drawing.Point(10, 156)
        Me.lblTxtdBottomDiameter.Name = "lblTxtdBottomDiameter"
        Me.lblTxtdBottomDiameter.TabIndex = 25
        Me.lblTxtdBottomDiameter.Text = "Diameter"
        'txtdBottomDiameter
        Me.txtdBottomDiameter.Location = New System.Drawing.Point(170, 153)
        Me.txtdBottomDiameter.Name = "txtdBottomDiameter"
        Me.txtdBottomDiameter.Size = New System.Drawing.Size(190, 21)
        Me.txtdBottomDiameter.TabIndex = 26
        'grpTopShape
        Me.grpTopShape.Location = New System.Drawing.Point(10, 404)
        Me.grpTopShape.Name = "grpTopShape"
        Me.grpTopShape.Size = New System.Drawing.Size(370, 186)
        Me.grpTopShape.TabIndex = 27
        Me.grpTopShape.Text = "Top"
        Me.grpTopShape.TabStop = False
        Me.grpTopShape.Controls.Add(Me.optTopRectangle)
        Me.grpTopShape.Controls.Add(Me.optTopDiameter)
        Me.grpTopShape.Controls.Add(Me.lblTxtdTopHeight)
        Me.grpTopShape.Controls.Add(Me.txtdTopHeight)
        Me.grpTopShape.Controls.Add(Me.lblTxtdTopLength)
        Me.grpTopShape.Controls.Add(Me.txtdTopLength)
        Me.grpTopShape.Controls.Add(Me.lblTxtdTopWidth)
        Me.grpTopShape.Controls.Add(Me.txtdTopWidth)
        Me.grpTopShape.Controls.Add(Me.lblTxtdTopDiameter)
        Me.grpTopShape.Controls.Add(Me.txtdTopDiameter)
        'optTopRectangle
        Me.optTopRectangle.AutoSize = True
        Me.optTopRectangle.Location = New System.Drawing.Point(10, 20)
        Me.optTopRectangle.Name = "optTopRectangle"
        Me.optTopRectangle.TabIndex = 28
        Me.optTopRectangle.Text = "Rectangular"
        Me.optTopRectangle.UseVisualStyleBackColor = True
        'optTopDiameter
        Me.optTopDiameter.AutoSize = True
        Me.optTopDiameter.Location = New System.Drawing.Point(10, 46)
        Me.optTopDiameter.Name = "optTopDiameter"
        Me.optTopDiameter.TabIndex = 29
        Me.optTopDiameter.Text = "Circular"
        Me.optTopDiameter.UseVisualStyleBackColor = True
        'lblTxtdTopHeight
        Me.lblTxtdTopHeight.AutoSize = True
        Me.lblTxtdTopHeight.Location = New System.Drawing.Point(10, 75)
        Me.lblTxtdTopHeight.Name = "lblTxtdTopHeight"
        Me.lblTxtdTopHeight.TabIndex = 30
        Me.lblTxtdTopHeight.Text = "Height"
        'txtdTopHeight
        Me.txtdTopHeight.Location = New System.Drawing.Point(170, 72)
        Me.txtdTopHeight.Name = "txtdTopHeight"
        Me.txtdTopHeight.Size = New System.Drawing.Size(190, 21)
        Me.txtdTopHeight.TabIndex = 31
        'lblTxtdTopLength
        Me.lblTxtdTopLength.AutoSize = True
        Me.lblTxtdTopLength.Location = New System.Drawing.Point(10, 102)
        Me.lblTxtdTopLength.Name = "lblTxtdTopLength"
        Me.lblTxtdTopLength.TabIndex = 32
        Me.lblTxtdTopLength.Text = "Length"
        'txtdTopLength
        Me.txtdTopLength.Location = New System.Drawing.Point(170, 99)
        Me.txtdTopLength.Name = "txtdTopLength"
        Me.txtdTopLength.Size = New System.Drawing.Size(190, 21)
        Me.txtdTopLength.TabIndex = 33
        'lblTxtdTopWidth
        Me.lblTxtdTopWidth.AutoSize = True
        Me.lblTxtdTopWidth.Location = New System.Drawing.Point(10, 129)
        Me.lblTxtdTopWidth.Name = "lblTxtdTopWidth"
        Me.lblTxtdTopWidth.TabIndex = 34
        Me.lblTxtdTopWidth.Text = "Width"
        'txtdTopWidth
        Me.txtdTopWidth.Location = New System.Drawing.Point(170, 126)
        Me.txtdTopWidth.Name = "txtdTopWidth"
        Me.txtdTopWidth.Size = New System.Drawing.Size(190, 21)
        Me.txtdTopWidth.TabIndex = 35
        'lblTxtdTopDiameter
        Me.lblTxtdTopDiameter.AutoSize = True
        Me.lblTxtdTopDiameter.Location = New System.Drawing.Point(10, 156)
        Me.lblTxtdTopDiameter.Name = "lblTxtdTopDiameter"
        Me.lblTxtdTopDiameter.TabIndex = 36
        Me.lblTxtdTopDiameter.Text = "Diameter"
        'txtdTopDiameter
        Me.txtdTopDiameter.Location = New System.Drawing.Point(170, 153)
        Me.txtdTopDiameter.Name = "txtdTopDiameter"
        Me.txtdTopDiameter.Size = New System.Drawing.Size(190, 21)
        Me.txtdTopDiameter.TabIndex = 37
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(327, 711)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 38
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(244, 711)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 39
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(161, 711)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 40
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmDrainPitShape
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(414, 746)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdDeleteStyle)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cboCurrentItem)
        Me.Controls.Add(Me.lblCboCurrentItem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDrainPitShape"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Structure Shape Definition"
        Me.grpTopShape.ResumeLayout(False)
        Me.grpTopShape.PerformLayout()
        Me.grpBottomShape.ResumeLayout(False)
        Me.grpBottomShape.PerformLayout()
        Me.grpPart.ResumeLayout(False)
        Me.grpPart.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboCurrentItem As System.Windows.Forms.Label
    Friend WithEvents cboCurrentItem As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteStyle As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpPart As System.Windows.Forms.GroupBox
    Friend WithEvents optBottom As System.Windows.Forms.RadioButton
    Friend WithEvents optTop As System.Windows.Forms.RadioButton
    Friend WithEvents lblTxtDTaperAngle As System.Windows.Forms.Label
    Friend WithEvents txtDTaperAngle As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdWallThickness As System.Windows.Forms.Label
    Friend WithEvents txtdWallThickness As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdBaseThickness As System.Windows.Forms.Label
    Friend WithEvents txtdBaseThickness As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdTopThickness As System.Windows.Forms.Label
    Friend WithEvents txtdTopThickness As System.Windows.Forms.TextBox
    Friend WithEvents grpBottomShape As System.Windows.Forms.GroupBox
    Friend WithEvents optBottomRectangle As System.Windows.Forms.RadioButton
    Friend WithEvents optBottomDiameter As System.Windows.Forms.RadioButton
    Friend WithEvents lblTxtdBottomHeight As System.Windows.Forms.Label
    Friend WithEvents txtdBottomHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdBottomLength As System.Windows.Forms.Label
    Friend WithEvents txtdBottomLength As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdBottomWidth As System.Windows.Forms.Label
    Friend WithEvents txtdBottomWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdBottomDiameter As System.Windows.Forms.Label
    Friend WithEvents txtdBottomDiameter As System.Windows.Forms.TextBox
    Friend WithEvents grpTopShape As System.Windows.Forms.GroupBox
    Friend WithEvents optTopRectangle As System.Windows.Forms.RadioButton
    Friend WithEvents optTopDiameter As System.Windows.Forms.RadioButton
    Friend WithEvents lblTxtdTopHeight As System.Windows.Forms.Label
    Friend WithEvents txtdTopHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdTopLength As System.Windows.Forms.Label
    Friend WithEvents txtdTopLength As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdTopWidth As System.Windows.Forms.Label
    Friend WithEvents txtdTopWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdTopDiameter As System.Windows.Forms.Label
    Friend WithEvents txtdTopDiameter As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

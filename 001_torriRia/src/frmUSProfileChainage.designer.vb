<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSProfileChainage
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdEditChainageLists = New System.Windows.Forms.Button()
        Me.cboHorizontalJustification = New System.Windows.Forms.ComboBox()
        Me.txtDHeadingWidth = New System.Windows.Forms.TextBox()
        Me.txtsHeading2 = New System.Windows.Forms.TextBox()
        Me.txtsHeading1 = New System.Windows.Forms.TextBox()
        Me.cboLabelStyleHeading = New System.Windows.Forms.ComboBox()
        Me.cmdEditHeadingLabelStyle = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboTextLayerHeading = New System.Windows.Forms.ComboBox()
        Me.cboTextStyleHeading = New System.Windows.Forms.ComboBox()
        Me.txtDHeadingHeight = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboLabelStyle = New System.Windows.Forms.ComboBox()
        Me.cmdEditLabelStyle = New System.Windows.Forms.Button()
        Me.txtdBandHeight = New System.Windows.Forms.TextBox()
        Me.cboChainageList = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtDGap = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkLineControl = New System.Windows.Forms.CheckBox()
        Me.frameLineControls15 = New System.Windows.Forms.GroupBox()
        Me.chkheadbottom = New System.Windows.Forms.CheckBox()
        Me.chkBandBottom = New System.Windows.Forms.CheckBox()
        Me.chkBandRight = New System.Windows.Forms.CheckBox()
        Me.chkheadleft = New System.Windows.Forms.CheckBox()
        Me.chkBandLeft = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkBandTop = New System.Windows.Forms.CheckBox()
        Me.chkheadright = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.chkheadtop = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.frameLineControls15.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdEditChainageLists)
        Me.GroupBox1.Controls.Add(Me.cboHorizontalJustification)
        Me.GroupBox1.Controls.Add(Me.txtDHeadingWidth)
        Me.GroupBox1.Controls.Add(Me.txtsHeading2)
        Me.GroupBox1.Controls.Add(Me.txtsHeading1)
        Me.GroupBox1.Controls.Add(Me.cboLabelStyleHeading)
        Me.GroupBox1.Controls.Add(Me.cmdEditHeadingLabelStyle)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.cboTextLayerHeading)
        Me.GroupBox1.Controls.Add(Me.cboTextStyleHeading)
        Me.GroupBox1.Controls.Add(Me.txtDHeadingHeight)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cboLabelStyle)
        Me.GroupBox1.Controls.Add(Me.cmdEditLabelStyle)
        Me.GroupBox1.Controls.Add(Me.txtdBandHeight)
        Me.GroupBox1.Controls.Add(Me.cboChainageList)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.chkActive)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(390, 568)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cmdEditChainageLists
        '
        Me.cmdEditChainageLists.BackgroundImage = My.Resources.Resources.edit_gen
        Me.cmdEditChainageLists.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdEditChainageLists.Location = New System.Drawing.Point(351, 25)
        Me.cmdEditChainageLists.Name = "cmdEditChainageLists"
        Me.cmdEditChainageLists.Size = New System.Drawing.Size(32, 32)
        Me.cmdEditChainageLists.TabIndex = 33
        Me.cmdEditChainageLists.UseVisualStyleBackColor = True
        '
        'cboHorizontalJustification
        '
        Me.cboHorizontalJustification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHorizontalJustification.FormattingEnabled = True
        Me.cboHorizontalJustification.Location = New System.Drawing.Point(121, 217)
        Me.cboHorizontalJustification.Name = "cboHorizontalJustification"
        Me.cboHorizontalJustification.Size = New System.Drawing.Size(230, 21)
        Me.cboHorizontalJustification.TabIndex = 32
        '
        'txtDHeadingWidth
        '
        Me.txtDHeadingWidth.Location = New System.Drawing.Point(121, 250)
        Me.txtDHeadingWidth.Name = "txtDHeadingWidth"
        Me.txtDHeadingWidth.Size = New System.Drawing.Size(120, 20)
        Me.txtDHeadingWidth.TabIndex = 31
        '
        'txtsHeading2
        '
        Me.txtsHeading2.Location = New System.Drawing.Point(121, 184)
        Me.txtsHeading2.Name = "txtsHeading2"
        Me.txtsHeading2.Size = New System.Drawing.Size(120, 20)
        Me.txtsHeading2.TabIndex = 30
        '
        'txtsHeading1
        '
        Me.txtsHeading1.Location = New System.Drawing.Point(121, 151)
        Me.txtsHeading1.Name = "txtsHeading1"
        Me.txtsHeading1.Size = New System.Drawing.Size(120, 20)
        Me.txtsHeading1.TabIndex = 29
        '
        'cboLabelStyleHeading
        '
        Me.cboLabelStyleHeading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabelStyleHeading.FormattingEnabled = True
        Me.cboLabelStyleHeading.Location = New System.Drawing.Point(121, 382)
        Me.cboLabelStyleHeading.Name = "cboLabelStyleHeading"
        Me.cboLabelStyleHeading.Size = New System.Drawing.Size(230, 21)
        Me.cboLabelStyleHeading.TabIndex = 28
        '
        'cmdEditHeadingLabelStyle
        '
        Me.cmdEditHeadingLabelStyle.BackgroundImage = My.Resources.Resources.edit_gen
        Me.cmdEditHeadingLabelStyle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdEditHeadingLabelStyle.Location = New System.Drawing.Point(351, 376)
        Me.cmdEditHeadingLabelStyle.Name = "cmdEditHeadingLabelStyle"
        Me.cmdEditHeadingLabelStyle.Size = New System.Drawing.Size(32, 32)
        Me.cmdEditHeadingLabelStyle.TabIndex = 27
        Me.cmdEditHeadingLabelStyle.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(18, 386)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Label Style"
        '
        'cboTextLayerHeading
        '
        Me.cboTextLayerHeading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayerHeading.FormattingEnabled = True
        Me.cboTextLayerHeading.Location = New System.Drawing.Point(121, 349)
        Me.cboTextLayerHeading.Name = "cboTextLayerHeading"
        Me.cboTextLayerHeading.Size = New System.Drawing.Size(230, 21)
        Me.cboTextLayerHeading.TabIndex = 25
        '
        'cboTextStyleHeading
        '
        Me.cboTextStyleHeading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyleHeading.FormattingEnabled = True
        Me.cboTextStyleHeading.Location = New System.Drawing.Point(121, 283)
        Me.cboTextStyleHeading.Name = "cboTextStyleHeading"
        Me.cboTextStyleHeading.Size = New System.Drawing.Size(230, 21)
        Me.cboTextStyleHeading.TabIndex = 24
        '
        'txtDHeadingHeight
        '
        Me.txtDHeadingHeight.Location = New System.Drawing.Point(121, 316)
        Me.txtDHeadingHeight.Name = "txtDHeadingHeight"
        Me.txtDHeadingHeight.Size = New System.Drawing.Size(120, 20)
        Me.txtDHeadingHeight.TabIndex = 23
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(18, 353)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(57, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Text Layer"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 320)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(62, 13)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "Text Height"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(18, 287)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Text Style"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(18, 254)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Width"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 221)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Justification"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 188)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Heading Line2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 155)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Heading Line1"
        '
        'cboLabelStyle
        '
        Me.cboLabelStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabelStyle.FormattingEnabled = True
        Me.cboLabelStyle.Location = New System.Drawing.Point(121, 85)
        Me.cboLabelStyle.Name = "cboLabelStyle"
        Me.cboLabelStyle.Size = New System.Drawing.Size(230, 21)
        Me.cboLabelStyle.TabIndex = 14
        '
        'cmdEditLabelStyle
        '
        Me.cmdEditLabelStyle.BackgroundImage = My.Resources.Resources.edit_gen
        Me.cmdEditLabelStyle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdEditLabelStyle.Location = New System.Drawing.Point(351, 81)
        Me.cmdEditLabelStyle.Name = "cmdEditLabelStyle"
        Me.cmdEditLabelStyle.Size = New System.Drawing.Size(32, 32)
        Me.cmdEditLabelStyle.TabIndex = 11
        Me.cmdEditLabelStyle.UseVisualStyleBackColor = True
        '
        'txtdBandHeight
        '
        Me.txtdBandHeight.Location = New System.Drawing.Point(121, 118)
        Me.txtdBandHeight.Name = "txtdBandHeight"
        Me.txtdBandHeight.Size = New System.Drawing.Size(120, 20)
        Me.txtdBandHeight.TabIndex = 10
        '
        'cboChainageList
        '
        Me.cboChainageList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainageList.FormattingEnabled = True
        Me.cboChainageList.Location = New System.Drawing.Point(121, 31)
        Me.cboChainageList.Name = "cboChainageList"
        Me.cboChainageList.Size = New System.Drawing.Size(230, 21)
        Me.cboChainageList.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 122)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Band Height"
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(18, 419)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 6
        Me.chkActive.Text = "Active"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Label Style"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Station List"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(179, 504)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(89, 33)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(268, 504)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(89, 33)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(90, 504)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(89, 33)
        Me.cmdApply.TabIndex = 3
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        Me.cmdApply.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(5, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(434, 486)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(426, 460)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Main Settings"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtDGap)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.chkLineControl)
        Me.TabPage1.Controls.Add(Me.frameLineControls15)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(426, 460)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Band Display Control"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtDGap
        '
        Me.txtDGap.Location = New System.Drawing.Point(55, 56)
        Me.txtDGap.Name = "txtDGap"
        Me.txtDGap.Size = New System.Drawing.Size(120, 20)
        Me.txtDGap.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(19, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Gap"
        '
        'chkLineControl
        '
        Me.chkLineControl.AutoSize = True
        Me.chkLineControl.Location = New System.Drawing.Point(19, 31)
        Me.chkLineControl.Name = "chkLineControl"
        Me.chkLineControl.Size = New System.Drawing.Size(180, 17)
        Me.chkLineControl.TabIndex = 8
        Me.chkLineControl.Text = "Override band border line display"
        Me.chkLineControl.UseVisualStyleBackColor = True
        '
        'frameLineControls15
        '
        Me.frameLineControls15.Controls.Add(Me.chkheadbottom)
        Me.frameLineControls15.Controls.Add(Me.chkBandBottom)
        Me.frameLineControls15.Controls.Add(Me.chkBandRight)
        Me.frameLineControls15.Controls.Add(Me.chkheadleft)
        Me.frameLineControls15.Controls.Add(Me.chkBandLeft)
        Me.frameLineControls15.Controls.Add(Me.GroupBox11)
        Me.frameLineControls15.Controls.Add(Me.chkheadright)
        Me.frameLineControls15.Controls.Add(Me.GroupBox10)
        Me.frameLineControls15.Location = New System.Drawing.Point(19, 85)
        Me.frameLineControls15.Name = "frameLineControls15"
        Me.frameLineControls15.Size = New System.Drawing.Size(299, 85)
        Me.frameLineControls15.TabIndex = 7
        Me.frameLineControls15.TabStop = False
        Me.frameLineControls15.Text = "Band Line Display"
        '
        'chkheadbottom
        '
        Me.chkheadbottom.AutoSize = True
        Me.chkheadbottom.Location = New System.Drawing.Point(63, 59)
        Me.chkheadbottom.Name = "chkheadbottom"
        Me.chkheadbottom.Size = New System.Drawing.Size(15, 14)
        Me.chkheadbottom.TabIndex = 2
        Me.chkheadbottom.UseVisualStyleBackColor = True
        '
        'chkBandBottom
        '
        Me.chkBandBottom.AutoSize = True
        Me.chkBandBottom.Location = New System.Drawing.Point(201, 59)
        Me.chkBandBottom.Name = "chkBandBottom"
        Me.chkBandBottom.Size = New System.Drawing.Size(15, 14)
        Me.chkBandBottom.TabIndex = 5
        Me.chkBandBottom.UseVisualStyleBackColor = True
        '
        'chkBandRight
        '
        Me.chkBandRight.AutoSize = True
        Me.chkBandRight.Location = New System.Drawing.Point(278, 38)
        Me.chkBandRight.Name = "chkBandRight"
        Me.chkBandRight.Size = New System.Drawing.Size(15, 14)
        Me.chkBandRight.TabIndex = 4
        Me.chkBandRight.UseVisualStyleBackColor = True
        '
        'chkheadleft
        '
        Me.chkheadleft.AutoSize = True
        Me.chkheadleft.Location = New System.Drawing.Point(6, 40)
        Me.chkheadleft.Name = "chkheadleft"
        Me.chkheadleft.Size = New System.Drawing.Size(15, 14)
        Me.chkheadleft.TabIndex = 0
        Me.chkheadleft.UseVisualStyleBackColor = True
        '
        'chkBandLeft
        '
        Me.chkBandLeft.AutoSize = True
        Me.chkBandLeft.Location = New System.Drawing.Point(128, 41)
        Me.chkBandLeft.Name = "chkBandLeft"
        Me.chkBandLeft.Size = New System.Drawing.Size(15, 14)
        Me.chkBandLeft.TabIndex = 3
        Me.chkBandLeft.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label31)
        Me.GroupBox11.Controls.Add(Me.chkBandTop)
        Me.GroupBox11.Location = New System.Drawing.Point(131, 21)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(153, 45)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label31.Location = New System.Drawing.Point(49, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(62, 13)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "Data Frame"
        '
        'chkBandTop
        '
        Me.chkBandTop.AutoSize = True
        Me.chkBandTop.Location = New System.Drawing.Point(70, 0)
        Me.chkBandTop.Name = "chkBandTop"
        Me.chkBandTop.Size = New System.Drawing.Size(15, 14)
        Me.chkBandTop.TabIndex = 0
        Me.chkBandTop.UseVisualStyleBackColor = True
        '
        'chkheadright
        '
        Me.chkheadright.AutoSize = True
        Me.chkheadright.Location = New System.Drawing.Point(112, 41)
        Me.chkheadright.Name = "chkheadright"
        Me.chkheadright.Size = New System.Drawing.Size(15, 14)
        Me.chkheadright.TabIndex = 1
        Me.chkheadright.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label30)
        Me.GroupBox10.Controls.Add(Me.chkheadtop)
        Me.GroupBox10.Location = New System.Drawing.Point(10, 21)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(110, 45)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label30.Location = New System.Drawing.Point(17, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Heading Frame"
        '
        'chkheadtop
        '
        Me.chkheadtop.AutoSize = True
        Me.chkheadtop.Location = New System.Drawing.Point(53, 0)
        Me.chkheadtop.Name = "chkheadtop"
        Me.chkheadtop.Size = New System.Drawing.Size(15, 14)
        Me.chkheadtop.TabIndex = 0
        Me.chkheadtop.UseVisualStyleBackColor = True
        '
        'frmUSProfileChainage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(443, 548)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmUSProfileChainage"
        Me.Text = "Add Stations"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.frameLineControls15.ResumeLayout(False)
        Me.frameLineControls15.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboChainageList As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboLabelStyle As System.Windows.Forms.ComboBox
    Friend WithEvents txtdBandHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboHorizontalJustification As System.Windows.Forms.ComboBox
    Friend WithEvents txtDHeadingWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtsHeading2 As System.Windows.Forms.TextBox
    Friend WithEvents txtsHeading1 As System.Windows.Forms.TextBox
    Friend WithEvents cboLabelStyleHeading As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboTextLayerHeading As System.Windows.Forms.ComboBox
    Friend WithEvents cboTextStyleHeading As System.Windows.Forms.ComboBox
    Friend WithEvents txtDHeadingHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtDGap As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkLineControl As System.Windows.Forms.CheckBox
    Friend WithEvents frameLineControls15 As System.Windows.Forms.GroupBox
    Friend WithEvents chkheadbottom As System.Windows.Forms.CheckBox
    Friend WithEvents chkBandBottom As System.Windows.Forms.CheckBox
    Friend WithEvents chkBandRight As System.Windows.Forms.CheckBox
    Friend WithEvents chkheadleft As System.Windows.Forms.CheckBox
    Friend WithEvents chkBandLeft As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents chkBandTop As System.Windows.Forms.CheckBox
    Friend WithEvents chkheadright As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents chkheadtop As System.Windows.Forms.CheckBox
    Public WithEvents cmdEditLabelStyle As System.Windows.Forms.Button
    Public WithEvents cmdEditHeadingLabelStyle As System.Windows.Forms.Button
    Public WithEvents cmdEditChainageLists As System.Windows.Forms.Button
End Class

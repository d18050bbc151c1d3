<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObjProfileScales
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkOffsetsAbsolute = New System.Windows.Forms.CheckBox()
        Me.chkOmitBands = New System.Windows.Forms.CheckBox()
        Me.chkEnableGrid = New System.Windows.Forms.CheckBox()
        Me.chkExplodeTitle = New System.Windows.Forms.CheckBox()
        Me.chkFixedRowSpacing = New System.Windows.Forms.CheckBox()
        Me.cboVertScale = New System.Windows.Forms.ComboBox()
        Me.cboHorScale = New System.Windows.Forms.ComboBox()
        Me.cboTitleBlockLayer = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboSingleRows = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkSingleLayout = New System.Windows.Forms.CheckBox()
        Me.txtDFinalGap = New System.Windows.Forms.TextBox()
        Me.txtDDatumToGrade = New System.Windows.Forms.TextBox()
        Me.txtDGradeToLength = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtDDefaultHeight = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtDDefaultWidth = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDDefaultBandHeight = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDLeftMargin = New System.Windows.Forms.TextBox()
        Me.cboTitleBlock = New System.Windows.Forms.ComboBox()
        Me.txtDTopMargin = New System.Windows.Forms.TextBox()
        Me.txtDBottomMargin = New System.Windows.Forms.TextBox()
        Me.txtDRightMargin = New System.Windows.Forms.TextBox()
        Me.txtDColumnSpacing = New System.Windows.Forms.TextBox()
        Me.txtDRowClearance = New System.Windows.Forms.TextBox()
        Me.txtIVerticalScale = New System.Windows.Forms.TextBox()
        Me.txtIHorScale = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(529, 284)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(521, 258)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Scales and Layout"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.chkOffsetsAbsolute)
        Me.GroupBox1.Controls.Add(Me.chkOmitBands)
        Me.GroupBox1.Controls.Add(Me.chkEnableGrid)
        Me.GroupBox1.Controls.Add(Me.chkExplodeTitle)
        Me.GroupBox1.Controls.Add(Me.chkFixedRowSpacing)
        Me.GroupBox1.Controls.Add(Me.cboVertScale)
        Me.GroupBox1.Controls.Add(Me.cboHorScale)
        Me.GroupBox1.Controls.Add(Me.cboTitleBlockLayer)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.cboSingleRows)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.chkSingleLayout)
        Me.GroupBox1.Controls.Add(Me.txtDFinalGap)
        Me.GroupBox1.Controls.Add(Me.txtDDatumToGrade)
        Me.GroupBox1.Controls.Add(Me.txtDGradeToLength)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtDDefaultHeight)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtDDefaultWidth)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtDDefaultBandHeight)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtDLeftMargin)
        Me.GroupBox1.Controls.Add(Me.cboTitleBlock)
        Me.GroupBox1.Controls.Add(Me.txtDTopMargin)
        Me.GroupBox1.Controls.Add(Me.txtDBottomMargin)
        Me.GroupBox1.Controls.Add(Me.txtDRightMargin)
        Me.GroupBox1.Controls.Add(Me.txtDColumnSpacing)
        Me.GroupBox1.Controls.Add(Me.txtDRowClearance)
        Me.GroupBox1.Controls.Add(Me.txtIVerticalScale)
        Me.GroupBox1.Controls.Add(Me.txtIHorScale)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(515, 252)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkOffsetsAbsolute
        '
        Me.chkOffsetsAbsolute.AutoSize = True
        Me.chkOffsetsAbsolute.Location = New System.Drawing.Point(23, 324)
        Me.chkOffsetsAbsolute.Name = "chkOffsetsAbsolute"
        Me.chkOffsetsAbsolute.Size = New System.Drawing.Size(181, 17)
        Me.chkOffsetsAbsolute.TabIndex = 40
        Me.chkOffsetsAbsolute.Text = "Show offsets with absolute value"
        Me.chkOffsetsAbsolute.UseVisualStyleBackColor = True
        Me.chkOffsetsAbsolute.Visible = False
        '
        'chkOmitBands
        '
        Me.chkOmitBands.AutoSize = True
        Me.chkOmitBands.Location = New System.Drawing.Point(23, 300)
        Me.chkOmitBands.Name = "chkOmitBands"
        Me.chkOmitBands.Size = New System.Drawing.Size(80, 17)
        Me.chkOmitBands.TabIndex = 39
        Me.chkOmitBands.Text = "Omit Bands"
        Me.chkOmitBands.UseVisualStyleBackColor = True
        Me.chkOmitBands.Visible = False
        '
        'chkEnableGrid
        '
        Me.chkEnableGrid.AutoSize = True
        Me.chkEnableGrid.Location = New System.Drawing.Point(23, 276)
        Me.chkEnableGrid.Name = "chkEnableGrid"
        Me.chkEnableGrid.Size = New System.Drawing.Size(74, 17)
        Me.chkEnableGrid.TabIndex = 38
        Me.chkEnableGrid.Text = "Apply Grid"
        Me.chkEnableGrid.UseVisualStyleBackColor = True
        Me.chkEnableGrid.Visible = False
        '
        'chkExplodeTitle
        '
        Me.chkExplodeTitle.AutoSize = True
        Me.chkExplodeTitle.Location = New System.Drawing.Point(382, 74)
        Me.chkExplodeTitle.Name = "chkExplodeTitle"
        Me.chkExplodeTitle.Size = New System.Drawing.Size(64, 17)
        Me.chkExplodeTitle.TabIndex = 37
        Me.chkExplodeTitle.Text = "Explode"
        Me.chkExplodeTitle.UseVisualStyleBackColor = True
        '
        'chkFixedRowSpacing
        '
        Me.chkFixedRowSpacing.AutoSize = True
        Me.chkFixedRowSpacing.Location = New System.Drawing.Point(23, 252)
        Me.chkFixedRowSpacing.Name = "chkFixedRowSpacing"
        Me.chkFixedRowSpacing.Size = New System.Drawing.Size(118, 17)
        Me.chkFixedRowSpacing.TabIndex = 36
        Me.chkFixedRowSpacing.Text = "Fixed Row Spacing"
        Me.chkFixedRowSpacing.UseVisualStyleBackColor = True
        Me.chkFixedRowSpacing.Visible = False
        '
        'cboVertScale
        '
        Me.cboVertScale.FormattingEnabled = True
        Me.cboVertScale.Location = New System.Drawing.Point(271, 47)
        Me.cboVertScale.Name = "cboVertScale"
        Me.cboVertScale.Size = New System.Drawing.Size(97, 21)
        Me.cboVertScale.TabIndex = 35
        '
        'cboHorScale
        '
        Me.cboHorScale.FormattingEnabled = True
        Me.cboHorScale.Location = New System.Drawing.Point(271, 22)
        Me.cboHorScale.Name = "cboHorScale"
        Me.cboHorScale.Size = New System.Drawing.Size(97, 21)
        Me.cboHorScale.TabIndex = 34
        '
        'cboTitleBlockLayer
        '
        Me.cboTitleBlockLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTitleBlockLayer.FormattingEnabled = True
        Me.cboTitleBlockLayer.Location = New System.Drawing.Point(168, 96)
        Me.cboTitleBlockLayer.Name = "cboTitleBlockLayer"
        Me.cboTitleBlockLayer.Size = New System.Drawing.Size(210, 21)
        Me.cboTitleBlockLayer.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(23, 100)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(86, 13)
        Me.Label22.TabIndex = 33
        Me.Label22.Text = "Title Block Layer"
        '
        'cboSingleRows
        '
        Me.cboSingleRows.FormattingEnabled = True
        Me.cboSingleRows.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cboSingleRows.Location = New System.Drawing.Point(167, 456)
        Me.cboSingleRows.Name = "cboSingleRows"
        Me.cboSingleRows.Size = New System.Drawing.Size(98, 21)
        Me.cboSingleRows.TabIndex = 16
        Me.cboSingleRows.Visible = False
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(23, 459)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(132, 31)
        Me.Label21.TabIndex = 31
        Me.Label21.Text = "Number of Rows"
        Me.Label21.Visible = False
        '
        'chkSingleLayout
        '
        Me.chkSingleLayout.AutoSize = True
        Me.chkSingleLayout.Location = New System.Drawing.Point(23, 431)
        Me.chkSingleLayout.Name = "chkSingleLayout"
        Me.chkSingleLayout.Size = New System.Drawing.Size(132, 17)
        Me.chkSingleLayout.TabIndex = 4
        Me.chkSingleLayout.Text = "Plot to a Single Layout"
        Me.chkSingleLayout.UseVisualStyleBackColor = True
        Me.chkSingleLayout.Visible = False
        '
        'txtDFinalGap
        '
        Me.txtDFinalGap.Location = New System.Drawing.Point(168, 403)
        Me.txtDFinalGap.Name = "txtDFinalGap"
        Me.txtDFinalGap.Size = New System.Drawing.Size(98, 20)
        Me.txtDFinalGap.TabIndex = 15
        Me.txtDFinalGap.Text = "15"
        Me.txtDFinalGap.Visible = False
        '
        'txtDDatumToGrade
        '
        Me.txtDDatumToGrade.Location = New System.Drawing.Point(168, 378)
        Me.txtDDatumToGrade.Name = "txtDDatumToGrade"
        Me.txtDDatumToGrade.Size = New System.Drawing.Size(97, 20)
        Me.txtDDatumToGrade.TabIndex = 13
        Me.txtDDatumToGrade.Text = "15"
        Me.txtDDatumToGrade.Visible = False
        '
        'txtDGradeToLength
        '
        Me.txtDGradeToLength.Location = New System.Drawing.Point(382, 378)
        Me.txtDGradeToLength.Name = "txtDGradeToLength"
        Me.txtDGradeToLength.Size = New System.Drawing.Size(97, 20)
        Me.txtDGradeToLength.TabIndex = 14
        Me.txtDGradeToLength.Text = "15"
        Me.txtDGradeToLength.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(23, 407)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(52, 13)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "Final Gap"
        Me.Label20.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(282, 382)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "Grades to Lengths"
        Me.Label19.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(23, 382)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 13)
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "Datum to Grades"
        Me.Label18.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(23, 357)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(170, 13)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "Spacings for VC Grade Lines"
        Me.Label17.Visible = False
        '
        'txtDDefaultHeight
        '
        Me.txtDDefaultHeight.Location = New System.Drawing.Point(382, 122)
        Me.txtDDefaultHeight.Name = "txtDDefaultHeight"
        Me.txtDDefaultHeight.Size = New System.Drawing.Size(97, 20)
        Me.txtDDefaultHeight.TabIndex = 5
        Me.txtDDefaultHeight.Text = "600"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(282, 126)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(38, 13)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "Height"
        '
        'txtDDefaultWidth
        '
        Me.txtDDefaultWidth.Location = New System.Drawing.Point(168, 122)
        Me.txtDDefaultWidth.Name = "txtDDefaultWidth"
        Me.txtDDefaultWidth.Size = New System.Drawing.Size(97, 20)
        Me.txtDDefaultWidth.TabIndex = 4
        Me.txtDDefaultWidth.Text = "800"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 126)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(104, 13)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Default Profile Width"
        '
        'txtDDefaultBandHeight
        '
        Me.txtDDefaultBandHeight.Location = New System.Drawing.Point(168, 222)
        Me.txtDDefaultBandHeight.Name = "txtDDefaultBandHeight"
        Me.txtDDefaultBandHeight.Size = New System.Drawing.Size(97, 20)
        Me.txtDDefaultBandHeight.TabIndex = 12
        Me.txtDDefaultBandHeight.Text = "15"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(23, 226)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Default Band Height"
        '
        'txtDLeftMargin
        '
        Me.txtDLeftMargin.Location = New System.Drawing.Point(168, 172)
        Me.txtDLeftMargin.Name = "txtDLeftMargin"
        Me.txtDLeftMargin.Size = New System.Drawing.Size(97, 20)
        Me.txtDLeftMargin.TabIndex = 8
        '
        'cboTitleBlock
        '
        Me.cboTitleBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTitleBlock.FormattingEnabled = True
        Me.cboTitleBlock.Location = New System.Drawing.Point(168, 72)
        Me.cboTitleBlock.Name = "cboTitleBlock"
        Me.cboTitleBlock.Size = New System.Drawing.Size(210, 21)
        Me.cboTitleBlock.TabIndex = 2
        '
        'txtDTopMargin
        '
        Me.txtDTopMargin.Location = New System.Drawing.Point(382, 197)
        Me.txtDTopMargin.Name = "txtDTopMargin"
        Me.txtDTopMargin.Size = New System.Drawing.Size(97, 20)
        Me.txtDTopMargin.TabIndex = 11
        '
        'txtDBottomMargin
        '
        Me.txtDBottomMargin.Location = New System.Drawing.Point(168, 197)
        Me.txtDBottomMargin.Name = "txtDBottomMargin"
        Me.txtDBottomMargin.Size = New System.Drawing.Size(97, 20)
        Me.txtDBottomMargin.TabIndex = 10
        '
        'txtDRightMargin
        '
        Me.txtDRightMargin.Location = New System.Drawing.Point(382, 172)
        Me.txtDRightMargin.Name = "txtDRightMargin"
        Me.txtDRightMargin.Size = New System.Drawing.Size(97, 20)
        Me.txtDRightMargin.TabIndex = 9
        '
        'txtDColumnSpacing
        '
        Me.txtDColumnSpacing.Location = New System.Drawing.Point(382, 147)
        Me.txtDColumnSpacing.Name = "txtDColumnSpacing"
        Me.txtDColumnSpacing.Size = New System.Drawing.Size(97, 20)
        Me.txtDColumnSpacing.TabIndex = 7
        '
        'txtDRowClearance
        '
        Me.txtDRowClearance.Location = New System.Drawing.Point(168, 147)
        Me.txtDRowClearance.Name = "txtDRowClearance"
        Me.txtDRowClearance.Size = New System.Drawing.Size(97, 20)
        Me.txtDRowClearance.TabIndex = 6
        '
        'txtIVerticalScale
        '
        Me.txtIVerticalScale.Location = New System.Drawing.Point(168, 47)
        Me.txtIVerticalScale.Name = "txtIVerticalScale"
        Me.txtIVerticalScale.Size = New System.Drawing.Size(97, 20)
        Me.txtIVerticalScale.TabIndex = 1
        '
        'txtIHorScale
        '
        Me.txtIHorScale.Location = New System.Drawing.Point(168, 22)
        Me.txtIHorScale.Name = "txtIHorScale"
        Me.txtIHorScale.Size = New System.Drawing.Size(97, 20)
        Me.txtIHorScale.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(282, 201)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Top Margin"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 201)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Bottom Margin"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(282, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Right Margin"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Left Margin"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(282, 151)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Column Spacing"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Row Clearance"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Title Block"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Vertical Scale 1:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Horiz Scale 1:"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(186, 304)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 33)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(280, 305)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 33)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmObjProfileScales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(550, 344)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmObjProfileScales"
        Me.Text = "Profile"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkOffsetsAbsolute As CheckBox
    Friend WithEvents chkOmitBands As CheckBox
    Friend WithEvents chkEnableGrid As CheckBox
    Friend WithEvents chkExplodeTitle As CheckBox
    Friend WithEvents chkFixedRowSpacing As CheckBox
    Friend WithEvents cboVertScale As ComboBox
    Friend WithEvents cboHorScale As ComboBox
    Friend WithEvents cboTitleBlockLayer As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents cboSingleRows As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents chkSingleLayout As CheckBox
    Friend WithEvents txtDFinalGap As TextBox
    Friend WithEvents txtDDatumToGrade As TextBox
    Friend WithEvents txtDGradeToLength As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtDDefaultHeight As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtDDefaultWidth As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtDDefaultBandHeight As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtDLeftMargin As TextBox
    Friend WithEvents cboTitleBlock As ComboBox
    Friend WithEvents txtDTopMargin As TextBox
    Friend WithEvents txtDBottomMargin As TextBox
    Friend WithEvents txtDRightMargin As TextBox
    Friend WithEvents txtDColumnSpacing As TextBox
    Friend WithEvents txtDRowClearance As TextBox
    Friend WithEvents txtIVerticalScale As TextBox
    Friend WithEvents txtIHorScale As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

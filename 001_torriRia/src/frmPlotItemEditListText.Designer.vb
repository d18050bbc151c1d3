<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlotItemEditListText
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlotItemEditListText))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.flexSomeData = New System.Windows.Forms.DataGridView()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUP = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cboLinePosition = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboLineAlignment = New System.Windows.Forms.ComboBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboANgle = New System.Windows.Forms.ComboBox()
        Me.chkUseSymbolAngle = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.cboHorizontal = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboVertical = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.cboLayoutYControl = New System.Windows.Forms.ComboBox()
        Me.txtDXPosition = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDYposition = New System.Windows.Forms.TextBox()
        Me.txtDHeight = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboTextLayer = New System.Windows.Forms.ComboBox()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkIncludeInBorder = New System.Windows.Forms.CheckBox()
        Me.chkPlanReadable = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkIgnoreBlanks = New System.Windows.Forms.CheckBox()
        Me.chkAutoY = New System.Windows.Forms.CheckBox()
        Me.chkAnchor = New System.Windows.Forms.CheckBox()
        Me.chkCannotMove = New System.Windows.Forms.CheckBox()
        Me.chkInsertMarker = New System.Windows.Forms.CheckBox()
        Me.txtSDDescription = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cboBorderLayer = New System.Windows.Forms.ComboBox()
        Me.txtdborderoffset = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkApplyBorder = New System.Windows.Forms.CheckBox()
        Me.cboOptionalSymbol = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtdleaderlandinglength = New System.Windows.Forms.TextBox()
        Me.cboEndArrow = New System.Windows.Forms.ComboBox()
        Me.cboStartArrow = New System.Windows.Forms.ComboBox()
        Me.txtDMinLeaderDistance = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboLeaderLayer = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkDrawLeader = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Column8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flexSomeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.flexSomeData)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 295)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(710, 153)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Text Contents"
        '
        'flexSomeData
        '
        Me.flexSomeData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexSomeData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column8, Me.Column9, Me.Column2, Me.Column1, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column10})
        Me.flexSomeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexSomeData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexSomeData.Location = New System.Drawing.Point(3, 16)
        Me.flexSomeData.Name = "flexSomeData"
        Me.flexSomeData.RowHeadersVisible = False
        Me.flexSomeData.Size = New System.Drawing.Size(704, 134)
        Me.flexSomeData.TabIndex = 0
        '
        'cmdDown
        '
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(108, 454)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(42, 42)
        Me.cmdDown.TabIndex = 2
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdUP
        '
        Me.cmdUP.Image = CType(resources.GetObject("cmdUP.Image"), System.Drawing.Image)
        Me.cmdUP.Location = New System.Drawing.Point(60, 454)
        Me.cmdUP.Name = "cmdUP"
        Me.cmdUP.Size = New System.Drawing.Size(42, 42)
        Me.cmdUP.TabIndex = 1
        Me.cmdUP.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(12, 453)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(42, 42)
        Me.cmdDelete.TabIndex = 0
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(554, 672)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(78, 29)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(638, 672)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(78, 29)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cboLinePosition)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.cboLineAlignment)
        Me.GroupBox3.Controls.Add(Me.GroupBox9)
        Me.GroupBox3.Controls.Add(Me.GroupBox8)
        Me.GroupBox3.Controls.Add(Me.GroupBox7)
        Me.GroupBox3.Controls.Add(Me.txtDHeight)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.cboTextLayer)
        Me.GroupBox3.Controls.Add(Me.cboTextStyle)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 101)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(710, 188)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Text Details"
        '
        'cboLinePosition
        '
        Me.cboLinePosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLinePosition.FormattingEnabled = True
        Me.cboLinePosition.Items.AddRange(New Object() {"Bottom", "Middle", "Top"})
        Me.cboLinePosition.Location = New System.Drawing.Point(535, 45)
        Me.cboLinePosition.Name = "cboLinePosition"
        Me.cboLinePosition.Size = New System.Drawing.Size(150, 21)
        Me.cboLinePosition.TabIndex = 25
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(472, 49)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(44, 13)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "Position"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(472, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Use Line"
        '
        'cboLineAlignment
        '
        Me.cboLineAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineAlignment.FormattingEnabled = True
        Me.cboLineAlignment.Items.AddRange(New Object() {"Bottom", "Middle", "Top"})
        Me.cboLineAlignment.Location = New System.Drawing.Point(535, 19)
        Me.cboLineAlignment.Name = "cboLineAlignment"
        Me.cboLineAlignment.Size = New System.Drawing.Size(150, 21)
        Me.cboLineAlignment.TabIndex = 22
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Controls.Add(Me.cboANgle)
        Me.GroupBox9.Controls.Add(Me.chkUseSymbolAngle)
        Me.GroupBox9.Location = New System.Drawing.Point(171, 74)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(153, 102)
        Me.GroupBox9.TabIndex = 23
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Rotation"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Angle"
        '
        'cboANgle
        '
        Me.cboANgle.FormattingEnabled = True
        Me.cboANgle.Items.AddRange(New Object() {"0", "30", "45", "60", "90"})
        Me.cboANgle.Location = New System.Drawing.Point(78, 18)
        Me.cboANgle.Name = "cboANgle"
        Me.cboANgle.Size = New System.Drawing.Size(69, 21)
        Me.cboANgle.TabIndex = 16
        '
        'chkUseSymbolAngle
        '
        Me.chkUseSymbolAngle.AutoSize = True
        Me.chkUseSymbolAngle.Location = New System.Drawing.Point(6, 46)
        Me.chkUseSymbolAngle.Name = "chkUseSymbolAngle"
        Me.chkUseSymbolAngle.Size = New System.Drawing.Size(135, 17)
        Me.chkUseSymbolAngle.TabIndex = 20
        Me.chkUseSymbolAngle.Text = "Match to Symbol Angle"
        Me.chkUseSymbolAngle.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cboHorizontal)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.cboVertical)
        Me.GroupBox8.Controls.Add(Me.Label3)
        Me.GroupBox8.Location = New System.Drawing.Point(330, 74)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(239, 102)
        Me.GroupBox8.TabIndex = 22
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Text Justification"
        '
        'cboHorizontal
        '
        Me.cboHorizontal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHorizontal.FormattingEnabled = True
        Me.cboHorizontal.Items.AddRange(New Object() {"Left", "Middle", "Right"})
        Me.cboHorizontal.Location = New System.Drawing.Point(83, 18)
        Me.cboHorizontal.Name = "cboHorizontal"
        Me.cboHorizontal.Size = New System.Drawing.Size(150, 21)
        Me.cboHorizontal.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Horizontal"
        '
        'cboVertical
        '
        Me.cboVertical.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVertical.FormattingEnabled = True
        Me.cboVertical.Items.AddRange(New Object() {"Bottom", "Middle", "Top"})
        Me.cboVertical.Location = New System.Drawing.Point(83, 43)
        Me.cboVertical.Name = "cboVertical"
        Me.cboVertical.Size = New System.Drawing.Size(150, 21)
        Me.cboVertical.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Vertical"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cboLayoutYControl)
        Me.GroupBox7.Controls.Add(Me.txtDXPosition)
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.txtDYposition)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 74)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(153, 102)
        Me.GroupBox7.TabIndex = 21
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Insertion Position"
        '
        'cboLayoutYControl
        '
        Me.cboLayoutYControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayoutYControl.FormattingEnabled = True
        Me.cboLayoutYControl.Location = New System.Drawing.Point(11, 73)
        Me.cboLayoutYControl.Name = "cboLayoutYControl"
        Me.cboLayoutYControl.Size = New System.Drawing.Size(135, 21)
        Me.cboLayoutYControl.TabIndex = 29
        Me.cboLayoutYControl.Visible = False
        '
        'txtDXPosition
        '
        Me.txtDXPosition.Location = New System.Drawing.Point(77, 22)
        Me.txtDXPosition.Name = "txtDXPosition"
        Me.txtDXPosition.Size = New System.Drawing.Size(69, 20)
        Me.txtDXPosition.TabIndex = 8
        Me.txtDXPosition.Text = "0.0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "X:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Y:"
        '
        'txtDYposition
        '
        Me.txtDYposition.Location = New System.Drawing.Point(77, 47)
        Me.txtDYposition.Name = "txtDYposition"
        Me.txtDYposition.Size = New System.Drawing.Size(69, 20)
        Me.txtDYposition.TabIndex = 9
        Me.txtDYposition.Text = "0.0"
        '
        'txtDHeight
        '
        Me.txtDHeight.Location = New System.Drawing.Point(89, 19)
        Me.txtDHeight.Name = "txtDHeight"
        Me.txtDHeight.Size = New System.Drawing.Size(69, 20)
        Me.txtDHeight.TabIndex = 10
        Me.txtDHeight.Text = "1.0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Height"
        '
        'cboTextLayer
        '
        Me.cboTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextLayer.FormattingEnabled = True
        Me.cboTextLayer.Location = New System.Drawing.Point(273, 45)
        Me.cboTextLayer.Name = "cboTextLayer"
        Me.cboTextLayer.Size = New System.Drawing.Size(150, 21)
        Me.cboTextLayer.TabIndex = 15
        '
        'cboTextStyle
        '
        Me.cboTextStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTextStyle.FormattingEnabled = True
        Me.cboTextStyle.Location = New System.Drawing.Point(273, 18)
        Me.cboTextStyle.Name = "cboTextStyle"
        Me.cboTextStyle.Size = New System.Drawing.Size(150, 21)
        Me.cboTextStyle.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(210, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Style"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(210, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Layer"
        '
        'chkIncludeInBorder
        '
        Me.chkIncludeInBorder.AutoSize = True
        Me.chkIncludeInBorder.Location = New System.Drawing.Point(6, 40)
        Me.chkIncludeInBorder.Name = "chkIncludeInBorder"
        Me.chkIncludeInBorder.Size = New System.Drawing.Size(142, 17)
        Me.chkIncludeInBorder.TabIndex = 18
        Me.chkIncludeInBorder.Text = "Include in Overall Border"
        Me.chkIncludeInBorder.UseVisualStyleBackColor = True
        '
        'chkPlanReadable
        '
        Me.chkPlanReadable.AutoSize = True
        Me.chkPlanReadable.Location = New System.Drawing.Point(254, 40)
        Me.chkPlanReadable.Name = "chkPlanReadable"
        Me.chkPlanReadable.Size = New System.Drawing.Size(120, 17)
        Me.chkPlanReadable.TabIndex = 17
        Me.chkPlanReadable.Text = "Plan Readable Text"
        Me.chkPlanReadable.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkIgnoreBlanks)
        Me.GroupBox4.Controls.Add(Me.chkAutoY)
        Me.GroupBox4.Controls.Add(Me.chkAnchor)
        Me.GroupBox4.Controls.Add(Me.chkCannotMove)
        Me.GroupBox4.Controls.Add(Me.chkInsertMarker)
        Me.GroupBox4.Controls.Add(Me.chkPlanReadable)
        Me.GroupBox4.Controls.Add(Me.chkIncludeInBorder)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 32)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(710, 63)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Behaviour"
        '
        'chkIgnoreBlanks
        '
        Me.chkIgnoreBlanks.AutoSize = True
        Me.chkIgnoreBlanks.Location = New System.Drawing.Point(539, 40)
        Me.chkIgnoreBlanks.Name = "chkIgnoreBlanks"
        Me.chkIgnoreBlanks.Size = New System.Drawing.Size(148, 17)
        Me.chkIgnoreBlanks.TabIndex = 23
        Me.chkIgnoreBlanks.Text = "Ignore if Text Fields Blank"
        Me.chkIgnoreBlanks.UseVisualStyleBackColor = True
        '
        'chkAutoY
        '
        Me.chkAutoY.AutoSize = True
        Me.chkAutoY.Location = New System.Drawing.Point(539, 19)
        Me.chkAutoY.Name = "chkAutoY"
        Me.chkAutoY.Size = New System.Drawing.Size(102, 17)
        Me.chkAutoY.TabIndex = 22
        Me.chkAutoY.Text = "Auto Y Location"
        Me.chkAutoY.UseVisualStyleBackColor = True
        '
        'chkAnchor
        '
        Me.chkAnchor.AutoSize = True
        Me.chkAnchor.Location = New System.Drawing.Point(413, 19)
        Me.chkAnchor.Name = "chkAnchor"
        Me.chkAnchor.Size = New System.Drawing.Size(119, 17)
        Me.chkAnchor.TabIndex = 21
        Me.chkAnchor.Text = "Use Symbol Anchor"
        Me.chkAnchor.UseVisualStyleBackColor = True
        '
        'chkCannotMove
        '
        Me.chkCannotMove.AutoSize = True
        Me.chkCannotMove.Location = New System.Drawing.Point(254, 19)
        Me.chkCannotMove.Name = "chkCannotMove"
        Me.chkCannotMove.Size = New System.Drawing.Size(90, 17)
        Me.chkCannotMove.TabIndex = 20
        Me.chkCannotMove.Text = "Cannot Move"
        Me.chkCannotMove.UseVisualStyleBackColor = True
        '
        'chkInsertMarker
        '
        Me.chkInsertMarker.AutoSize = True
        Me.chkInsertMarker.Location = New System.Drawing.Point(6, 19)
        Me.chkInsertMarker.Name = "chkInsertMarker"
        Me.chkInsertMarker.Size = New System.Drawing.Size(171, 17)
        Me.chkInsertMarker.TabIndex = 19
        Me.chkInsertMarker.Text = "Use for Label Position (Marker)"
        Me.chkInsertMarker.UseVisualStyleBackColor = True
        '
        'txtSDDescription
        '
        Me.txtSDDescription.Location = New System.Drawing.Point(87, 6)
        Me.txtSDDescription.Name = "txtSDDescription"
        Me.txtSDDescription.Size = New System.Drawing.Size(388, 20)
        Me.txtSDDescription.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(481, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(229, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "(Optional - Use for identification of logical items)"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboBorderLayer)
        Me.GroupBox5.Controls.Add(Me.txtdborderoffset)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Location = New System.Drawing.Point(138, 608)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(578, 58)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Border"
        '
        'cboBorderLayer
        '
        Me.cboBorderLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBorderLayer.FormattingEnabled = True
        Me.cboBorderLayer.Location = New System.Drawing.Point(142, 17)
        Me.cboBorderLayer.Name = "cboBorderLayer"
        Me.cboBorderLayer.Size = New System.Drawing.Size(149, 21)
        Me.cboBorderLayer.TabIndex = 19
        '
        'txtdborderoffset
        '
        Me.txtdborderoffset.Location = New System.Drawing.Point(500, 17)
        Me.txtdborderoffset.Name = "txtdborderoffset"
        Me.txtdborderoffset.Size = New System.Drawing.Size(69, 20)
        Me.txtdborderoffset.TabIndex = 19
        Me.txtdborderoffset.Text = "1.0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Layer"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(351, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Offset"
        '
        'chkApplyBorder
        '
        Me.chkApplyBorder.AutoSize = True
        Me.chkApplyBorder.Location = New System.Drawing.Point(9, 613)
        Me.chkApplyBorder.Name = "chkApplyBorder"
        Me.chkApplyBorder.Size = New System.Drawing.Size(85, 17)
        Me.chkApplyBorder.TabIndex = 18
        Me.chkApplyBorder.Text = "Draw Border"
        Me.chkApplyBorder.UseVisualStyleBackColor = True
        '
        'cboOptionalSymbol
        '
        Me.cboOptionalSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOptionalSymbol.FormattingEnabled = True
        Me.cboOptionalSymbol.Location = New System.Drawing.Point(15, 756)
        Me.cboOptionalSymbol.Name = "cboOptionalSymbol"
        Me.cboOptionalSymbol.Size = New System.Drawing.Size(53, 21)
        Me.cboOptionalSymbol.TabIndex = 27
        Me.cboOptionalSymbol.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtdleaderlandinglength)
        Me.GroupBox6.Controls.Add(Me.cboEndArrow)
        Me.GroupBox6.Controls.Add(Me.cboStartArrow)
        Me.GroupBox6.Controls.Add(Me.txtDMinLeaderDistance)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.cboLeaderLayer)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Location = New System.Drawing.Point(138, 502)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(578, 100)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Leader Behaviour"
        '
        'txtdleaderlandinglength
        '
        Me.txtdleaderlandinglength.Location = New System.Drawing.Point(500, 44)
        Me.txtdleaderlandinglength.Name = "txtdleaderlandinglength"
        Me.txtdleaderlandinglength.Size = New System.Drawing.Size(69, 20)
        Me.txtdleaderlandinglength.TabIndex = 37
        Me.txtdleaderlandinglength.Text = "0.0"
        '
        'cboEndArrow
        '
        Me.cboEndArrow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEndArrow.FormattingEnabled = True
        Me.cboEndArrow.Location = New System.Drawing.Point(141, 69)
        Me.cboEndArrow.Name = "cboEndArrow"
        Me.cboEndArrow.Size = New System.Drawing.Size(150, 21)
        Me.cboEndArrow.TabIndex = 34
        '
        'cboStartArrow
        '
        Me.cboStartArrow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStartArrow.FormattingEnabled = True
        Me.cboStartArrow.Location = New System.Drawing.Point(141, 44)
        Me.cboStartArrow.Name = "cboStartArrow"
        Me.cboStartArrow.Size = New System.Drawing.Size(150, 21)
        Me.cboStartArrow.TabIndex = 33
        '
        'txtDMinLeaderDistance
        '
        Me.txtDMinLeaderDistance.Location = New System.Drawing.Point(500, 20)
        Me.txtDMinLeaderDistance.Name = "txtDMinLeaderDistance"
        Me.txtDMinLeaderDistance.Size = New System.Drawing.Size(69, 20)
        Me.txtDMinLeaderDistance.TabIndex = 36
        Me.txtDMinLeaderDistance.Text = "0.0"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(17, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 13)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "End Arrow"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(351, 23)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(93, 13)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "Minimum Distance"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Start Arrow"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(351, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "Landing Length"
        '
        'cboLeaderLayer
        '
        Me.cboLeaderLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLeaderLayer.FormattingEnabled = True
        Me.cboLeaderLayer.Location = New System.Drawing.Point(141, 19)
        Me.cboLeaderLayer.Name = "cboLeaderLayer"
        Me.cboLeaderLayer.Size = New System.Drawing.Size(150, 21)
        Me.cboLeaderLayer.TabIndex = 20
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Layer"
        '
        'chkDrawLeader
        '
        Me.chkDrawLeader.AutoSize = True
        Me.chkDrawLeader.Location = New System.Drawing.Point(9, 502)
        Me.chkDrawLeader.Name = "chkDrawLeader"
        Me.chkDrawLeader.Size = New System.Drawing.Size(87, 17)
        Me.chkDrawLeader.TabIndex = 28
        Me.chkDrawLeader.Text = "Draw Leader"
        Me.chkDrawLeader.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 13)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Description"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(18, 672)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(78, 29)
        Me.cmdUpdate.TabIndex = 29
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        Me.cmdUpdate.Visible = False
        '
        'Column8
        '
        Me.Column8.HeaderText = "New Line"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 50
        '
        'Column9
        '
        Me.Column9.HeaderText = "Above/Below"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 75
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Prefix"
        Me.Column2.Name = "Column2"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Item"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 210
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = "Suffix"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Decimals"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 65
        '
        'Column5
        '
        Me.Column5.HeaderText = "Remove Trailing 0"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 55
        '
        'Column6
        '
        Me.Column6.HeaderText = "Remove Trailing Decimal"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 55
        '
        'Column7
        '
        Me.Column7.HeaderText = "GUID"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column10
        '
        Me.Column10.HeaderText = "UniqueID"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Visible = False
        Me.Column10.Width = 50
        '
        'frmPlotItemEditListText
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(729, 713)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.chkApplyBorder)
        Me.Controls.Add(Me.cmdUP)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cboOptionalSymbol)
        Me.Controls.Add(Me.chkDrawLeader)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.txtSDDescription)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlotItemEditListText"
        Me.Text = "Create Text Item"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.flexSomeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents flexSomeData As System.Windows.Forms.DataGridView
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUP As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPlanReadable As System.Windows.Forms.CheckBox
    Friend WithEvents cboANgle As System.Windows.Forms.ComboBox
    Friend WithEvents cboTextLayer As System.Windows.Forms.ComboBox
    Friend WithEvents cboTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cboVertical As System.Windows.Forms.ComboBox
    Friend WithEvents cboHorizontal As System.Windows.Forms.ComboBox
    Friend WithEvents txtDHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtDYposition As System.Windows.Forms.TextBox
    Friend WithEvents txtDXPosition As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSDDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkApplyBorder As System.Windows.Forms.CheckBox
    Friend WithEvents cboBorderLayer As System.Windows.Forms.ComboBox
    Friend WithEvents txtdborderoffset As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkIncludeInBorder As System.Windows.Forms.CheckBox
    Friend WithEvents chkInsertMarker As System.Windows.Forms.CheckBox
    Friend WithEvents cboOptionalSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboLeaderLayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtdleaderlandinglength As System.Windows.Forms.TextBox
    Friend WithEvents txtDMinLeaderDistance As System.Windows.Forms.TextBox
    Friend WithEvents chkDrawLeader As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboEndArrow As System.Windows.Forms.ComboBox
    Friend WithEvents cboStartArrow As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkCannotMove As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseSymbolAngle As System.Windows.Forms.CheckBox
    Friend WithEvents cboLineAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAnchor As System.Windows.Forms.CheckBox
    Friend WithEvents cboLayoutYControl As System.Windows.Forms.ComboBox
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cboLinePosition As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkIgnoreBlanks As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoY As System.Windows.Forms.CheckBox
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

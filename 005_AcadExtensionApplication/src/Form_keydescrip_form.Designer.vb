<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_keydescrip_form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_keydescrip_form))
        Me.LB_KEYCODES = New System.Windows.Forms.ListBox()
        Me.tb_newcode = New System.Windows.Forms.TextBox()
        Me.tb_descr = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CMD_ADDNEW = New System.Windows.Forms.Button()
        Me.cb_delete = New System.Windows.Forms.Button()
        Me.lb_stringerver = New System.Windows.Forms.Label()
        Me.cb_curscale = New System.Windows.Forms.CheckBox()
        Me.cb_param = New System.Windows.Forms.CheckBox()
        Me.cb_fixscale = New System.Windows.Forms.CheckBox()
        Me.CB_ROTPARAM = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.OptionButton_2D = New System.Windows.Forms.RadioButton()
        Me.OptionButton_3D = New System.Windows.Forms.RadioButton()
        Me.OptionButton_0D = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cb_newfile = New System.Windows.Forms.Button()
        Me.cb_save = New System.Windows.Forms.Button()
        Me.cb_saveexit = New System.Windows.Forms.Button()
        Me.cb_exit = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cb_dwgfiles = New System.Windows.Forms.ComboBox()
        Me.cb_contour = New System.Windows.Forms.CheckBox()
        Me.CB_TEM = New System.Windows.Forms.ComboBox()
        Me.Tb_fixscale = New System.Windows.Forms.TextBox()
        Me.Tb_fixrotation = New System.Windows.Forms.TextBox()
        Me.cd_SELECTSDBOpen = New System.Windows.Forms.OpenFileDialog()
        Me.tb_SymbolLayer = New System.Windows.Forms.ComboBox()
        Me.tb_2dlayer = New System.Windows.Forms.ComboBox()
        Me.tb_3dlayer = New System.Windows.Forms.ComboBox()
        Me.tb_pointlayer = New System.Windows.Forms.ComboBox()
        Me.point_styles = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button_convert = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ComboBox_offset_layer = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LB_KEYCODES
        '
        Me.LB_KEYCODES.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LB_KEYCODES.FormattingEnabled = True
        Me.LB_KEYCODES.Location = New System.Drawing.Point(5, 5)
        Me.LB_KEYCODES.Name = "LB_KEYCODES"
        Me.LB_KEYCODES.Size = New System.Drawing.Size(204, 355)
        Me.LB_KEYCODES.TabIndex = 0
        '
        'tb_newcode
        '
        Me.tb_newcode.Location = New System.Drawing.Point(227, 6)
        Me.tb_newcode.Name = "tb_newcode"
        Me.tb_newcode.Size = New System.Drawing.Size(167, 20)
        Me.tb_newcode.TabIndex = 1
        '
        'tb_descr
        '
        Me.tb_descr.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_descr.Location = New System.Drawing.Point(313, 41)
        Me.tb_descr.Name = "tb_descr"
        Me.tb_descr.Size = New System.Drawing.Size(193, 20)
        Me.tb_descr.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(235, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Description"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(235, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Point Layer"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(225, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Symbol Layer"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMD_ADDNEW
        '
        Me.CMD_ADDNEW.Location = New System.Drawing.Point(409, 6)
        Me.CMD_ADDNEW.Name = "CMD_ADDNEW"
        Me.CMD_ADDNEW.Size = New System.Drawing.Size(47, 22)
        Me.CMD_ADDNEW.TabIndex = 8
        Me.CMD_ADDNEW.Text = "New"
        Me.CMD_ADDNEW.UseVisualStyleBackColor = True
        '
        'cb_delete
        '
        Me.cb_delete.Location = New System.Drawing.Point(462, 6)
        Me.cb_delete.Name = "cb_delete"
        Me.cb_delete.Size = New System.Drawing.Size(47, 22)
        Me.cb_delete.TabIndex = 9
        Me.cb_delete.Text = "Delete"
        Me.cb_delete.UseVisualStyleBackColor = True
        '
        'lb_stringerver
        '
        Me.lb_stringerver.AutoSize = True
        Me.lb_stringerver.Font = New System.Drawing.Font("Papyrus", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_stringerver.ForeColor = System.Drawing.Color.Teal
        Me.lb_stringerver.Location = New System.Drawing.Point(826, 11)
        Me.lb_stringerver.Name = "lb_stringerver"
        Me.lb_stringerver.Size = New System.Drawing.Size(116, 25)
        Me.lb_stringerver.TabIndex = 10
        Me.lb_stringerver.Text = "Stringer SA"
        '
        'cb_curscale
        '
        Me.cb_curscale.AutoSize = True
        Me.cb_curscale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_curscale.Location = New System.Drawing.Point(315, 129)
        Me.cb_curscale.Name = "cb_curscale"
        Me.cb_curscale.Size = New System.Drawing.Size(97, 17)
        Me.cb_curscale.TabIndex = 11
        Me.cb_curscale.Text = "Use Curr Scale"
        Me.cb_curscale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_curscale.UseVisualStyleBackColor = True
        '
        'cb_param
        '
        Me.cb_param.AutoSize = True
        Me.cb_param.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_param.Location = New System.Drawing.Point(443, 129)
        Me.cb_param.Name = "cb_param"
        Me.cb_param.Size = New System.Drawing.Size(96, 17)
        Me.cb_param.TabIndex = 12
        Me.cb_param.Text = "Use Parameter"
        Me.cb_param.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_param.UseVisualStyleBackColor = True
        '
        'cb_fixscale
        '
        Me.cb_fixscale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_fixscale.AutoSize = True
        Me.cb_fixscale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_fixscale.Location = New System.Drawing.Point(617, 128)
        Me.cb_fixscale.Name = "cb_fixscale"
        Me.cb_fixscale.Size = New System.Drawing.Size(82, 17)
        Me.cb_fixscale.TabIndex = 13
        Me.cb_fixscale.Text = "Apply Scale"
        Me.cb_fixscale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_fixscale.UseVisualStyleBackColor = True
        '
        'CB_ROTPARAM
        '
        Me.CB_ROTPARAM.AutoSize = True
        Me.CB_ROTPARAM.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ROTPARAM.Location = New System.Drawing.Point(443, 164)
        Me.CB_ROTPARAM.Name = "CB_ROTPARAM"
        Me.CB_ROTPARAM.Size = New System.Drawing.Size(96, 17)
        Me.CB_ROTPARAM.TabIndex = 14
        Me.CB_ROTPARAM.Text = "Use Parameter"
        Me.CB_ROTPARAM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ROTPARAM.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(227, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 15)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Rotations"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(240, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 15)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Scaling"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(224, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 15)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Line Work"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OptionButton_2D
        '
        Me.OptionButton_2D.AutoSize = True
        Me.OptionButton_2D.Location = New System.Drawing.Point(316, 203)
        Me.OptionButton_2D.Name = "OptionButton_2D"
        Me.OptionButton_2D.Size = New System.Drawing.Size(39, 17)
        Me.OptionButton_2D.TabIndex = 19
        Me.OptionButton_2D.TabStop = True
        Me.OptionButton_2D.Text = "2D"
        Me.OptionButton_2D.UseVisualStyleBackColor = True
        '
        'OptionButton_3D
        '
        Me.OptionButton_3D.AutoSize = True
        Me.OptionButton_3D.Checked = True
        Me.OptionButton_3D.Location = New System.Drawing.Point(372, 203)
        Me.OptionButton_3D.Name = "OptionButton_3D"
        Me.OptionButton_3D.Size = New System.Drawing.Size(39, 17)
        Me.OptionButton_3D.TabIndex = 20
        Me.OptionButton_3D.TabStop = True
        Me.OptionButton_3D.Text = "3D"
        Me.OptionButton_3D.UseVisualStyleBackColor = True
        '
        'OptionButton_0D
        '
        Me.OptionButton_0D.AutoSize = True
        Me.OptionButton_0D.Location = New System.Drawing.Point(442, 203)
        Me.OptionButton_0D.Name = "OptionButton_0D"
        Me.OptionButton_0D.Size = New System.Drawing.Size(89, 17)
        Me.OptionButton_0D.TabIndex = 21
        Me.OptionButton_0D.Text = "Do Not String"
        Me.OptionButton_0D.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(233, 289)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "3D Line Layer"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(233, 235)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "2D Line Layer"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(599, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 15)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Template"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cb_newfile
        '
        Me.cb_newfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_newfile.Location = New System.Drawing.Point(230, 338)
        Me.cb_newfile.Name = "cb_newfile"
        Me.cb_newfile.Size = New System.Drawing.Size(183, 22)
        Me.cb_newfile.TabIndex = 27
        Me.cb_newfile.Text = "Select Different Correlation File"
        Me.cb_newfile.UseVisualStyleBackColor = True
        '
        'cb_save
        '
        Me.cb_save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_save.Location = New System.Drawing.Point(524, 338)
        Me.cb_save.Name = "cb_save"
        Me.cb_save.Size = New System.Drawing.Size(74, 22)
        Me.cb_save.TabIndex = 28
        Me.cb_save.Text = "Save File"
        Me.cb_save.UseVisualStyleBackColor = True
        '
        'cb_saveexit
        '
        Me.cb_saveexit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_saveexit.Location = New System.Drawing.Point(604, 338)
        Me.cb_saveexit.Name = "cb_saveexit"
        Me.cb_saveexit.Size = New System.Drawing.Size(95, 22)
        Me.cb_saveexit.TabIndex = 29
        Me.cb_saveexit.Text = "Save and Exit"
        Me.cb_saveexit.UseVisualStyleBackColor = True
        '
        'cb_exit
        '
        Me.cb_exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_exit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cb_exit.Location = New System.Drawing.Point(705, 338)
        Me.cb_exit.Name = "cb_exit"
        Me.cb_exit.Size = New System.Drawing.Size(95, 22)
        Me.cb_exit.TabIndex = 30
        Me.cb_exit.Text = "Quit"
        Me.cb_exit.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(521, 68)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 15)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Symbol Files"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cb_dwgfiles
        '
        Me.cb_dwgfiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_dwgfiles.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_dwgfiles.FormattingEnabled = True
        Me.cb_dwgfiles.Location = New System.Drawing.Point(604, 68)
        Me.cb_dwgfiles.Name = "cb_dwgfiles"
        Me.cb_dwgfiles.Size = New System.Drawing.Size(192, 23)
        Me.cb_dwgfiles.Sorted = True
        Me.cb_dwgfiles.TabIndex = 32
        '
        'cb_contour
        '
        Me.cb_contour.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_contour.AutoSize = True
        Me.cb_contour.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_contour.Location = New System.Drawing.Point(721, 201)
        Me.cb_contour.Name = "cb_contour"
        Me.cb_contour.Size = New System.Drawing.Size(77, 17)
        Me.cb_contour.TabIndex = 33
        Me.cb_contour.Text = "DTM Point"
        Me.cb_contour.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cb_contour.UseVisualStyleBackColor = True
        '
        'CB_TEM
        '
        Me.CB_TEM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_TEM.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_TEM.FormattingEnabled = True
        Me.CB_TEM.Location = New System.Drawing.Point(602, 285)
        Me.CB_TEM.Name = "CB_TEM"
        Me.CB_TEM.Size = New System.Drawing.Size(155, 23)
        Me.CB_TEM.Sorted = True
        Me.CB_TEM.TabIndex = 34
        '
        'Tb_fixscale
        '
        Me.Tb_fixscale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tb_fixscale.Location = New System.Drawing.Point(712, 129)
        Me.Tb_fixscale.Name = "Tb_fixscale"
        Me.Tb_fixscale.Size = New System.Drawing.Size(85, 20)
        Me.Tb_fixscale.TabIndex = 35
        '
        'Tb_fixrotation
        '
        Me.Tb_fixrotation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tb_fixrotation.Location = New System.Drawing.Point(712, 162)
        Me.Tb_fixrotation.Name = "Tb_fixrotation"
        Me.Tb_fixrotation.Size = New System.Drawing.Size(84, 20)
        Me.Tb_fixrotation.TabIndex = 36
        '
        'cd_SELECTSDBOpen
        '
        Me.cd_SELECTSDBOpen.FileName = "OpenFileDialog1"
        '
        'tb_SymbolLayer
        '
        Me.tb_SymbolLayer.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_SymbolLayer.FormattingEnabled = True
        Me.tb_SymbolLayer.Location = New System.Drawing.Point(312, 93)
        Me.tb_SymbolLayer.Name = "tb_SymbolLayer"
        Me.tb_SymbolLayer.Size = New System.Drawing.Size(194, 23)
        Me.tb_SymbolLayer.Sorted = True
        Me.tb_SymbolLayer.TabIndex = 37
        '
        'tb_2dlayer
        '
        Me.tb_2dlayer.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_2dlayer.FormattingEnabled = True
        Me.tb_2dlayer.Location = New System.Drawing.Point(312, 231)
        Me.tb_2dlayer.Name = "tb_2dlayer"
        Me.tb_2dlayer.Size = New System.Drawing.Size(253, 23)
        Me.tb_2dlayer.Sorted = True
        Me.tb_2dlayer.TabIndex = 38
        '
        'tb_3dlayer
        '
        Me.tb_3dlayer.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_3dlayer.FormattingEnabled = True
        Me.tb_3dlayer.Location = New System.Drawing.Point(312, 285)
        Me.tb_3dlayer.Name = "tb_3dlayer"
        Me.tb_3dlayer.Size = New System.Drawing.Size(253, 23)
        Me.tb_3dlayer.Sorted = True
        Me.tb_3dlayer.TabIndex = 39
        '
        'tb_pointlayer
        '
        Me.tb_pointlayer.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_pointlayer.FormattingEnabled = True
        Me.tb_pointlayer.Location = New System.Drawing.Point(312, 67)
        Me.tb_pointlayer.Name = "tb_pointlayer"
        Me.tb_pointlayer.Size = New System.Drawing.Size(194, 23)
        Me.tb_pointlayer.Sorted = True
        Me.tb_pointlayer.TabIndex = 40
        '
        'point_styles
        '
        Me.point_styles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.point_styles.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.point_styles.FormattingEnabled = True
        Me.point_styles.Location = New System.Drawing.Point(603, 11)
        Me.point_styles.Name = "point_styles"
        Me.point_styles.Size = New System.Drawing.Size(192, 23)
        Me.point_styles.Sorted = True
        Me.point_styles.TabIndex = 42
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(534, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 15)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "Point Style"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button_convert
        '
        Me.Button_convert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_convert.Location = New System.Drawing.Point(539, 41)
        Me.Button_convert.Name = "Button_convert"
        Me.Button_convert.Size = New System.Drawing.Size(256, 23)
        Me.Button_convert.TabIndex = 43
        Me.Button_convert.Text = "Convert Current Symbol to a Point Style"
        Me.Button_convert.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(227, 319)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Label12"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.ErrorImage = CType(resources.GetObject("PictureBox1.ErrorImage"), System.Drawing.Image)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(831, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(123, 108)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 45
        Me.PictureBox1.TabStop = False
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown1.Location = New System.Drawing.Point(738, 96)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(57, 20)
        Me.NumericUpDown1.TabIndex = 46
        Me.NumericUpDown1.Visible = False
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(602, 101)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 15)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "Number of Decimals"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label13.Visible = False
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(623, 166)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "Forced Rotation"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(763, 284)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(35, 25)
        Me.Button1.TabIndex = 49
        Me.Button1.Text = "Edit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(419, 338)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(99, 22)
        Me.Button2.TabIndex = 50
        Me.Button2.Text = "Save Local"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboBox_offset_layer
        '
        Me.ComboBox_offset_layer.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_offset_layer.FormattingEnabled = True
        Me.ComboBox_offset_layer.Location = New System.Drawing.Point(312, 256)
        Me.ComboBox_offset_layer.Name = "ComboBox_offset_layer"
        Me.ComboBox_offset_layer.Size = New System.Drawing.Size(253, 23)
        Me.ComboBox_offset_layer.Sorted = True
        Me.ComboBox_offset_layer.TabIndex = 52
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(227, 260)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(81, 13)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "2D Offset Layer"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Form_keydescrip_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cb_exit
        Me.ClientSize = New System.Drawing.Size(811, 367)
        Me.Controls.Add(Me.ComboBox_offset_layer)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Button_convert)
        Me.Controls.Add(Me.point_styles)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tb_pointlayer)
        Me.Controls.Add(Me.tb_3dlayer)
        Me.Controls.Add(Me.tb_2dlayer)
        Me.Controls.Add(Me.tb_SymbolLayer)
        Me.Controls.Add(Me.Tb_fixrotation)
        Me.Controls.Add(Me.Tb_fixscale)
        Me.Controls.Add(Me.CB_TEM)
        Me.Controls.Add(Me.cb_contour)
        Me.Controls.Add(Me.cb_dwgfiles)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cb_exit)
        Me.Controls.Add(Me.cb_saveexit)
        Me.Controls.Add(Me.cb_save)
        Me.Controls.Add(Me.cb_newfile)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.OptionButton_0D)
        Me.Controls.Add(Me.OptionButton_3D)
        Me.Controls.Add(Me.OptionButton_2D)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CB_ROTPARAM)
        Me.Controls.Add(Me.cb_fixscale)
        Me.Controls.Add(Me.cb_param)
        Me.Controls.Add(Me.cb_curscale)
        Me.Controls.Add(Me.lb_stringerver)
        Me.Controls.Add(Me.cb_delete)
        Me.Controls.Add(Me.CMD_ADDNEW)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tb_descr)
        Me.Controls.Add(Me.tb_newcode)
        Me.Controls.Add(Me.LB_KEYCODES)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(827, 379)
        Me.Name = "Form_keydescrip_form"
        Me.Text = "Key Description Associations"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LB_KEYCODES As System.Windows.Forms.ListBox
    Friend WithEvents tb_newcode As System.Windows.Forms.TextBox
    Friend WithEvents tb_descr As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CMD_ADDNEW As System.Windows.Forms.Button
    Friend WithEvents cb_delete As System.Windows.Forms.Button
    Friend WithEvents lb_stringerver As System.Windows.Forms.Label
    Friend WithEvents cb_curscale As System.Windows.Forms.CheckBox
    Friend WithEvents cb_param As System.Windows.Forms.CheckBox
    Friend WithEvents cb_fixscale As System.Windows.Forms.CheckBox
    Friend WithEvents CB_ROTPARAM As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OptionButton_2D As System.Windows.Forms.RadioButton
    Friend WithEvents OptionButton_3D As System.Windows.Forms.RadioButton
    Friend WithEvents OptionButton_0D As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cb_newfile As System.Windows.Forms.Button
    Friend WithEvents cb_save As System.Windows.Forms.Button
    Friend WithEvents cb_saveexit As System.Windows.Forms.Button
    Friend WithEvents cb_exit As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cb_dwgfiles As System.Windows.Forms.ComboBox
    Friend WithEvents cb_contour As System.Windows.Forms.CheckBox
    Friend WithEvents CB_TEM As System.Windows.Forms.ComboBox
    Friend WithEvents Tb_fixscale As System.Windows.Forms.TextBox
    Friend WithEvents Tb_fixrotation As System.Windows.Forms.TextBox
    Friend WithEvents cd_SELECTSDBOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tb_SymbolLayer As System.Windows.Forms.ComboBox
    Friend WithEvents tb_2dlayer As System.Windows.Forms.ComboBox
    Friend WithEvents tb_3dlayer As System.Windows.Forms.ComboBox
    Friend WithEvents tb_pointlayer As System.Windows.Forms.ComboBox
    Friend WithEvents point_styles As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Button_convert As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents ComboBox_offset_layer As ComboBox
    Friend WithEvents Label15 As Label
End Class

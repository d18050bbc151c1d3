Partial Class FORM_COORDINATES
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.resectionbox = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Lab_sf = New System.Windows.Forms.Label()
        Me.Lab_z = New System.Windows.Forms.Label()
        Me.Lab_n = New System.Windows.Forms.Label()
        Me.Lab_e = New System.Windows.Forms.Label()
        Me.lab_stationnum = New System.Windows.Forms.Label()
        Me.cmd_acceptresection = New System.Windows.Forms.Button()
        Me.cb_resectioncancel = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cell_text = New System.Windows.Forms.TextBox()
        Me.listrecords = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Combo_angle = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.tb_scalefactor = New System.Windows.Forms.TextBox()
        Me.chk_curvaturecorrection = New System.Windows.Forms.CheckBox()
        Me.chk_storextra = New System.Windows.Forms.CheckBox()
        Me.moveactive = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.list_error = New System.Windows.Forms.DataGridView()
        Me.CMD_save_COORDS = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Coords_findsame = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.list_coords = New System.Windows.Forms.DataGridView()
        Me.Tickbox = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMD_PRINT_COORDS = New System.Windows.Forms.Button()
        Me.com_points = New System.Windows.Forms.Button()
        Me.cmd_closecoords = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label_pointdata = New System.Windows.Forms.Label()
        Me.Label_coords = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Frame_note = New System.Windows.Forms.GroupBox()
        Me.note_accept = New System.Windows.Forms.Button()
        Me.note_cancel = New System.Windows.Forms.Button()
        Me.note_note = New System.Windows.Forms.TextBox()
        Me.frm_checkreplacement = New System.Windows.Forms.GroupBox()
        Me.TXT_EXISTINGSHOTINFO = New System.Windows.Forms.TextBox()
        Me.cmd_automatic = New System.Windows.Forms.Button()
        Me.cmd_replacecancel = New System.Windows.Forms.Button()
        Me.cmd_noreplace = New System.Windows.Forms.Button()
        Me.cmd_yesreplace = New System.Windows.Forms.Button()
        Me.lbl_replacementtext = New System.Windows.Forms.Label()
        Me.Frame_bs = New System.Windows.Forms.GroupBox()
        Me.bs_calc = New System.Windows.Forms.TextBox()
        Me.bs_set = New System.Windows.Forms.TextBox()
        Me.bs_cancel = New System.Windows.Forms.Button()
        Me.bs_accept = New System.Windows.Forms.Button()
        Me.bs_bs = New System.Windows.Forms.TextBox()
        Me.bs_op = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.fr_prismcorr = New System.Windows.Forms.GroupBox()
        Me.cb_pc_cancel = New System.Windows.Forms.Button()
        Me.cb_pc_accept = New System.Windows.Forms.Button()
        Me.tb_prismcorrection = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ADDSURVEY = New System.Windows.Forms.GroupBox()
        Me.cb_prismcont = New System.Windows.Forms.Button()
        Me.addpoint = New System.Windows.Forms.Button()
        Me.addshot = New System.Windows.Forms.Button()
        Me.canceladd = New System.Windows.Forms.Button()
        Me.addnote = New System.Windows.Forms.Button()
        Me.addazimuth = New System.Windows.Forms.Button()
        Me.addheights = New System.Windows.Forms.Button()
        Me.Frame_th = New System.Windows.Forms.GroupBox()
        Me.th_accept = New System.Windows.Forms.Button()
        Me.th_cancel = New System.Windows.Forms.Button()
        Me.IH_height = New System.Windows.Forms.TextBox()
        Me.TH_HEIGHT = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Options = New System.Windows.Forms.GroupBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.cmd_replace = New System.Windows.Forms.Button()
        Me.CMD_SAVEFILEAS = New System.Windows.Forms.Button()
        Me.delete = New System.Windows.Forms.Button()
        Me.CMD_REDUCE = New System.Windows.Forms.Button()
        Me.CommandButton2 = New System.Windows.Forms.Button()
        Me.CMD_fieldbook = New System.Windows.Forms.Button()
        Me.CMD_INSERT = New System.Windows.Forms.Button()
        Me.Frame_ss = New System.Windows.Forms.GroupBox()
        Me.txb_att7 = New System.Windows.Forms.TextBox()
        Me.txb_att6 = New System.Windows.Forms.TextBox()
        Me.txb_att5 = New System.Windows.Forms.TextBox()
        Me.txb_att4 = New System.Windows.Forms.TextBox()
        Me.ss_dist = New System.Windows.Forms.TextBox()
        Me.ss_cancel = New System.Windows.Forms.Button()
        Me.ss_ok = New System.Windows.Forms.Button()
        Me.ss_code = New System.Windows.Forms.TextBox()
        Me.ss_ptnum = New System.Windows.Forms.TextBox()
        Me.ss_brg = New System.Windows.Forms.TextBox()
        Me.ss_vert = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ss_occpt = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.FRM_SEARCHREP = New System.Windows.Forms.GroupBox()
        Me.CMD_UNDO_PREV = New System.Windows.Forms.Button()
        Me.cmd_txt_rep_cancel = New System.Windows.Forms.Button()
        Me.cmd_txtrep_proceed = New System.Windows.Forms.Button()
        Me.txt_replace = New System.Windows.Forms.TextBox()
        Me.txt_searchfor = New System.Windows.Forms.TextBox()
        Me.lbl_replacewith = New System.Windows.Forms.Label()
        Me.lbl_searchfor = New System.Windows.Forms.Label()
        Me.Frame_occpt = New System.Windows.Forms.GroupBox()
        Me.txb_att3 = New System.Windows.Forms.TextBox()
        Me.txb_att2 = New System.Windows.Forms.TextBox()
        Me.txb_att1 = New System.Windows.Forms.TextBox()
        Me.txb_att0 = New System.Windows.Forms.TextBox()
        Me.TextBox_op_ptnum = New System.Windows.Forms.TextBox()
        Me.TextBox_op_east = New System.Windows.Forms.TextBox()
        Me.TextBox_op_north = New System.Windows.Forms.TextBox()
        Me.TextBox_op_rl = New System.Windows.Forms.TextBox()
        Me.TextBox_op_code = New System.Windows.Forms.TextBox()
        Me.cb_op_ok = New System.Windows.Forms.Button()
        Me.oc_pt_cancel = New System.Windows.Forms.Button()
        Me.lab_attributes = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cd_savecoordsSave = New System.Windows.Forms.SaveFileDialog()
        Me.CMD_DIFFERENT_FILE = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_selectcontrol = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_appendrw5file = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_collate = New System.Windows.Forms.ToolStripMenuItem()
        Me.collateshots = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_acadcontrol = New System.Windows.Forms.ToolStripMenuItem()
        Me.cb_replacenumcodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.space_Renamed = New System.Windows.Forms.ToolStripMenuItem()
        Me.resection = New System.Windows.Forms.ToolStripMenuItem()
        Me.spaceremover = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.controloptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraverseAdjustmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeicaCodeFixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CD_OPENFILE = New System.Windows.Forms.OpenFileDialog()
        Me.cd_newrw5Save = New System.Windows.Forms.SaveFileDialog()
        Me.cd_saveasrw5Save = New System.Windows.Forms.SaveFileDialog()
        Me.cd_selectcontrolSave = New System.Windows.Forms.SaveFileDialog()
        Me.CheckBox_collate_obs = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.resectionbox.SuspendLayout()
        CType(Me.listrecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.list_error, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.list_coords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.Frame_note.SuspendLayout()
        Me.frm_checkreplacement.SuspendLayout()
        Me.Frame_bs.SuspendLayout()
        Me.fr_prismcorr.SuspendLayout()
        Me.ADDSURVEY.SuspendLayout()
        Me.Frame_th.SuspendLayout()
        Me.Options.SuspendLayout()
        Me.Frame_ss.SuspendLayout()
        Me.FRM_SEARCHREP.SuspendLayout()
        Me.Frame_occpt.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(12, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1028, 268)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.CheckBox_collate_obs)
        Me.TabPage1.Controls.Add(Me.resectionbox)
        Me.TabPage1.Controls.Add(Me.cell_text)
        Me.TabPage1.Controls.Add(Me.listrecords)
        Me.TabPage1.Controls.Add(Me.Combo_angle)
        Me.TabPage1.Controls.Add(Me.Command2)
        Me.TabPage1.Controls.Add(Me.Command1)
        Me.TabPage1.Controls.Add(Me.tb_scalefactor)
        Me.TabPage1.Controls.Add(Me.chk_curvaturecorrection)
        Me.TabPage1.Controls.Add(Me.chk_storextra)
        Me.TabPage1.Controls.Add(Me.moveactive)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1020, 242)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Raw Data"
        '
        'resectionbox
        '
        Me.resectionbox.Controls.Add(Me.Label23)
        Me.resectionbox.Controls.Add(Me.Label24)
        Me.resectionbox.Controls.Add(Me.Label25)
        Me.resectionbox.Controls.Add(Me.Label26)
        Me.resectionbox.Controls.Add(Me.Label27)
        Me.resectionbox.Controls.Add(Me.Lab_sf)
        Me.resectionbox.Controls.Add(Me.Lab_z)
        Me.resectionbox.Controls.Add(Me.Lab_n)
        Me.resectionbox.Controls.Add(Me.Lab_e)
        Me.resectionbox.Controls.Add(Me.lab_stationnum)
        Me.resectionbox.Controls.Add(Me.cmd_acceptresection)
        Me.resectionbox.Controls.Add(Me.cb_resectioncancel)
        Me.resectionbox.Controls.Add(Me.Label20)
        Me.resectionbox.Controls.Add(Me.Label21)
        Me.resectionbox.Controls.Add(Me.Label22)
        Me.resectionbox.Location = New System.Drawing.Point(5, 768)
        Me.resectionbox.Name = "resectionbox"
        Me.resectionbox.Size = New System.Drawing.Size(728, 111)
        Me.resectionbox.TabIndex = 120
        Me.resectionbox.TabStop = False
        Me.resectionbox.Text = "Resection"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(607, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(113, 17)
        Me.Label23.TabIndex = 33
        Me.Label23.Text = "ScaleF"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(431, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(113, 17)
        Me.Label24.TabIndex = 32
        Me.Label24.Text = "RL"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(263, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(153, 17)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "Northing"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(95, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(153, 17)
        Me.Label26.TabIndex = 30
        Me.Label26.Text = "Easting"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(7, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(73, 17)
        Me.Label27.TabIndex = 29
        Me.Label27.Text = "STN NUM"
        '
        'Lab_sf
        '
        Me.Lab_sf.BackColor = System.Drawing.SystemColors.Control
        Me.Lab_sf.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_sf.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_sf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_sf.Location = New System.Drawing.Point(607, 32)
        Me.Lab_sf.Name = "Lab_sf"
        Me.Lab_sf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lab_sf.Size = New System.Drawing.Size(113, 17)
        Me.Lab_sf.TabIndex = 28
        Me.Lab_sf.Text = "Label5"
        Me.Lab_sf.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Lab_sf.Visible = False
        '
        'Lab_z
        '
        Me.Lab_z.BackColor = System.Drawing.SystemColors.Control
        Me.Lab_z.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_z.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_z.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_z.Location = New System.Drawing.Point(431, 32)
        Me.Lab_z.Name = "Lab_z"
        Me.Lab_z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lab_z.Size = New System.Drawing.Size(113, 17)
        Me.Lab_z.TabIndex = 27
        Me.Lab_z.Text = "Label5"
        Me.Lab_z.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Lab_z.Visible = False
        '
        'Lab_n
        '
        Me.Lab_n.BackColor = System.Drawing.SystemColors.Control
        Me.Lab_n.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_n.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_n.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_n.Location = New System.Drawing.Point(263, 32)
        Me.Lab_n.Name = "Lab_n"
        Me.Lab_n.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lab_n.Size = New System.Drawing.Size(153, 17)
        Me.Lab_n.TabIndex = 26
        Me.Lab_n.Text = "Label5"
        Me.Lab_n.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Lab_n.Visible = False
        '
        'Lab_e
        '
        Me.Lab_e.BackColor = System.Drawing.SystemColors.Control
        Me.Lab_e.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_e.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_e.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_e.Location = New System.Drawing.Point(95, 32)
        Me.Lab_e.Name = "Lab_e"
        Me.Lab_e.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lab_e.Size = New System.Drawing.Size(153, 17)
        Me.Lab_e.TabIndex = 25
        Me.Lab_e.Text = "Label5"
        Me.Lab_e.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Lab_e.Visible = False
        '
        'lab_stationnum
        '
        Me.lab_stationnum.BackColor = System.Drawing.SystemColors.Control
        Me.lab_stationnum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_stationnum.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_stationnum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_stationnum.Location = New System.Drawing.Point(7, 32)
        Me.lab_stationnum.Name = "lab_stationnum"
        Me.lab_stationnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_stationnum.Size = New System.Drawing.Size(73, 17)
        Me.lab_stationnum.TabIndex = 24
        Me.lab_stationnum.Text = "Label5"
        Me.lab_stationnum.Visible = False
        '
        'cmd_acceptresection
        '
        Me.cmd_acceptresection.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_acceptresection.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_acceptresection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_acceptresection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_acceptresection.Location = New System.Drawing.Point(575, 60)
        Me.cmd_acceptresection.Name = "cmd_acceptresection"
        Me.cmd_acceptresection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_acceptresection.Size = New System.Drawing.Size(145, 20)
        Me.cmd_acceptresection.TabIndex = 23
        Me.cmd_acceptresection.Text = "Accept and Store"
        Me.cmd_acceptresection.UseVisualStyleBackColor = False
        Me.cmd_acceptresection.Visible = False
        '
        'cb_resectioncancel
        '
        Me.cb_resectioncancel.BackColor = System.Drawing.SystemColors.Control
        Me.cb_resectioncancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_resectioncancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_resectioncancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_resectioncancel.Location = New System.Drawing.Point(575, 80)
        Me.cb_resectioncancel.Name = "cb_resectioncancel"
        Me.cb_resectioncancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_resectioncancel.Size = New System.Drawing.Size(145, 20)
        Me.cb_resectioncancel.TabIndex = 22
        Me.cb_resectioncancel.Text = "Cancel"
        Me.cb_resectioncancel.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(153, 80)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(417, 17)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "Label20"
        Me.Label20.Visible = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(1, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(137, 17)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Observed Points"
        Me.Label21.Visible = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(4, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(289, 17)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Label22"
        '
        'cell_text
        '
        Me.cell_text.AcceptsReturn = True
        Me.cell_text.BackColor = System.Drawing.SystemColors.Window
        Me.cell_text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cell_text.ForeColor = System.Drawing.Color.Red
        Me.cell_text.Location = New System.Drawing.Point(567, 286)
        Me.cell_text.MaxLength = 0
        Me.cell_text.Name = "cell_text"
        Me.cell_text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cell_text.Size = New System.Drawing.Size(49, 20)
        Me.cell_text.TabIndex = 118
        Me.cell_text.Text = "cell-edit"
        Me.cell_text.Visible = False
        '
        'listrecords
        '
        Me.listrecords.AllowUserToAddRows = False
        Me.listrecords.AllowUserToDeleteRows = False
        Me.listrecords.AllowUserToResizeRows = False
        Me.listrecords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listrecords.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.listrecords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.listrecords.ColumnHeadersVisible = False
        Me.listrecords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Column7})
        Me.listrecords.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.listrecords.Location = New System.Drawing.Point(9, 85)
        Me.listrecords.MultiSelect = False
        Me.listrecords.Name = "listrecords"
        Me.listrecords.RowHeadersVisible = False
        Me.listrecords.RowHeadersWidth = 10
        Me.listrecords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.listrecords.Size = New System.Drawing.Size(1004, 151)
        Me.listrecords.TabIndex = 108
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = ""
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'Column7
        '
        Me.Column7.HeaderText = ""
        Me.Column7.Name = "Column7"
        '
        'Combo_angle
        '
        Me.Combo_angle.BackColor = System.Drawing.SystemColors.Window
        Me.Combo_angle.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo_angle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo_angle.Location = New System.Drawing.Point(616, 37)
        Me.Combo_angle.Name = "Combo_angle"
        Me.Combo_angle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo_angle.Size = New System.Drawing.Size(152, 21)
        Me.Combo_angle.TabIndex = 106
        Me.Combo_angle.Text = "Combo1"
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(856, 37)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(114, 28)
        Me.Command2.TabIndex = 105
        Me.Command2.Text = "BC<>BS"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(189, 3)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(105, 28)
        Me.Command1.TabIndex = 104
        Me.Command1.Text = "Scale Factor"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'tb_scalefactor
        '
        Me.tb_scalefactor.AcceptsReturn = True
        Me.tb_scalefactor.BackColor = System.Drawing.SystemColors.Window
        Me.tb_scalefactor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_scalefactor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_scalefactor.Location = New System.Drawing.Point(189, 37)
        Me.tb_scalefactor.MaxLength = 0
        Me.tb_scalefactor.Name = "tb_scalefactor"
        Me.tb_scalefactor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_scalefactor.Size = New System.Drawing.Size(106, 20)
        Me.tb_scalefactor.TabIndex = 103
        Me.tb_scalefactor.Text = "1.000"
        Me.tb_scalefactor.Visible = False
        '
        'chk_curvaturecorrection
        '
        Me.chk_curvaturecorrection.BackColor = System.Drawing.SystemColors.Control
        Me.chk_curvaturecorrection.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_curvaturecorrection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_curvaturecorrection.Location = New System.Drawing.Point(3, 37)
        Me.chk_curvaturecorrection.Name = "chk_curvaturecorrection"
        Me.chk_curvaturecorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_curvaturecorrection.Size = New System.Drawing.Size(178, 25)
        Me.chk_curvaturecorrection.TabIndex = 101
        Me.chk_curvaturecorrection.Text = "Curvature Correction"
        Me.chk_curvaturecorrection.UseVisualStyleBackColor = False
        '
        'chk_storextra
        '
        Me.chk_storextra.BackColor = System.Drawing.SystemColors.Control
        Me.chk_storextra.Checked = True
        Me.chk_storextra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_storextra.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_storextra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_storextra.Location = New System.Drawing.Point(3, 3)
        Me.chk_storextra.Name = "chk_storextra"
        Me.chk_storextra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_storextra.Size = New System.Drawing.Size(178, 25)
        Me.chk_storextra.TabIndex = 100
        Me.chk_storextra.Text = "Store Check Coords"
        Me.chk_storextra.UseVisualStyleBackColor = False
        '
        'moveactive
        '
        Me.moveactive.BackColor = System.Drawing.SystemColors.Control
        Me.moveactive.Cursor = System.Windows.Forms.Cursors.Default
        Me.moveactive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.moveactive.ForeColor = System.Drawing.Color.Red
        Me.moveactive.Location = New System.Drawing.Point(612, 8)
        Me.moveactive.Name = "moveactive"
        Me.moveactive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.moveactive.Size = New System.Drawing.Size(202, 26)
        Me.moveactive.TabIndex = 102
        Me.moveactive.Text = "CLICK ON ROW TO MOVE TO"
        Me.moveactive.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.moveactive.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.list_error)
        Me.TabPage2.Controls.Add(Me.CMD_save_COORDS)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1020, 242)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Miscloses"
        '
        'list_error
        '
        Me.list_error.AllowUserToAddRows = False
        Me.list_error.AllowUserToDeleteRows = False
        Me.list_error.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.list_error.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.list_error.ColumnHeadersVisible = False
        Me.list_error.Location = New System.Drawing.Point(6, 6)
        Me.list_error.Name = "list_error"
        Me.list_error.ReadOnly = True
        Me.list_error.RowHeadersVisible = False
        Me.list_error.Size = New System.Drawing.Size(989, 199)
        Me.list_error.TabIndex = 4
        '
        'CMD_save_COORDS
        '
        Me.CMD_save_COORDS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_save_COORDS.Location = New System.Drawing.Point(850, 214)
        Me.CMD_save_COORDS.Name = "CMD_save_COORDS"
        Me.CMD_save_COORDS.Size = New System.Drawing.Size(145, 23)
        Me.CMD_save_COORDS.TabIndex = 3
        Me.CMD_save_COORDS.Text = "Save to Text File"
        Me.CMD_save_COORDS.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.Coords_findsame)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.list_coords)
        Me.TabPage3.Controls.Add(Me.CMD_PRINT_COORDS)
        Me.TabPage3.Controls.Add(Me.com_points)
        Me.TabPage3.Controls.Add(Me.cmd_closecoords)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1020, 242)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Reduced Coords"
        '
        'Coords_findsame
        '
        Me.Coords_findsame.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Coords_findsame.BackColor = System.Drawing.SystemColors.Control
        Me.Coords_findsame.Cursor = System.Windows.Forms.Cursors.Default
        Me.Coords_findsame.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Coords_findsame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Coords_findsame.Location = New System.Drawing.Point(189, 14)
        Me.Coords_findsame.Name = "Coords_findsame"
        Me.Coords_findsame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Coords_findsame.Size = New System.Drawing.Size(166, 23)
        Me.Coords_findsame.TabIndex = 53
        Me.Coords_findsame.Text = "Find Same"
        Me.Coords_findsame.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(370, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 23)
        Me.Button1.TabIndex = 34
        Me.Button1.Text = "CODE UP"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'list_coords
        '
        Me.list_coords.AllowUserToAddRows = False
        Me.list_coords.AllowUserToDeleteRows = False
        Me.list_coords.AllowUserToResizeColumns = False
        Me.list_coords.AllowUserToResizeRows = False
        Me.list_coords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.list_coords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.list_coords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Tickbox, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.list_coords.Location = New System.Drawing.Point(6, 43)
        Me.list_coords.Name = "list_coords"
        Me.list_coords.ReadOnly = True
        Me.list_coords.Size = New System.Drawing.Size(1002, 181)
        Me.list_coords.TabIndex = 33
        '
        'Tickbox
        '
        Me.Tickbox.HeaderText = "T"
        Me.Tickbox.Name = "Tickbox"
        Me.Tickbox.ReadOnly = True
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CMD_PRINT_COORDS
        '
        Me.CMD_PRINT_COORDS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_PRINT_COORDS.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_PRINT_COORDS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_PRINT_COORDS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMD_PRINT_COORDS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_PRINT_COORDS.Location = New System.Drawing.Point(703, 15)
        Me.CMD_PRINT_COORDS.Name = "CMD_PRINT_COORDS"
        Me.CMD_PRINT_COORDS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_PRINT_COORDS.Size = New System.Drawing.Size(166, 23)
        Me.CMD_PRINT_COORDS.TabIndex = 31
        Me.CMD_PRINT_COORDS.Text = "Save to CSV"
        Me.CMD_PRINT_COORDS.UseVisualStyleBackColor = False
        '
        'com_points
        '
        Me.com_points.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.com_points.BackColor = System.Drawing.SystemColors.Control
        Me.com_points.Cursor = System.Windows.Forms.Cursors.Default
        Me.com_points.ForeColor = System.Drawing.SystemColors.ControlText
        Me.com_points.Location = New System.Drawing.Point(522, 15)
        Me.com_points.Name = "com_points"
        Me.com_points.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.com_points.Size = New System.Drawing.Size(166, 23)
        Me.com_points.TabIndex = 30
        Me.com_points.Text = "Transfer Points"
        Me.com_points.UseVisualStyleBackColor = False
        '
        'cmd_closecoords
        '
        Me.cmd_closecoords.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_closecoords.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_closecoords.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_closecoords.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_closecoords.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_closecoords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_closecoords.Location = New System.Drawing.Point(875, 14)
        Me.cmd_closecoords.Name = "cmd_closecoords"
        Me.cmd_closecoords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_closecoords.Size = New System.Drawing.Size(133, 23)
        Me.cmd_closecoords.TabIndex = 28
        Me.cmd_closecoords.Text = "Close"
        Me.cmd_closecoords.UseVisualStyleBackColor = False
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.Button3)
        Me.TabPage4.Controls.Add(Me.Label_pointdata)
        Me.TabPage4.Controls.Add(Me.Label_coords)
        Me.TabPage4.Controls.Add(Me.Button2)
        Me.TabPage4.Controls.Add(Me.Picture1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1020, 242)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Preview"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(764, 136)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(115, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Show Codes"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label_pointdata
        '
        Me.Label_pointdata.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_pointdata.Location = New System.Drawing.Point(174, 141)
        Me.Label_pointdata.Name = "Label_pointdata"
        Me.Label_pointdata.Size = New System.Drawing.Size(255, 13)
        Me.Label_pointdata.TabIndex = 3
        Me.Label_pointdata.Text = "Point Data"
        '
        'Label_coords
        '
        Me.Label_coords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_coords.AutoSize = True
        Me.Label_coords.Location = New System.Drawing.Point(16, 141)
        Me.Label_coords.Name = "Label_coords"
        Me.Label_coords.Size = New System.Drawing.Size(40, 13)
        Me.Label_coords.TabIndex = 2
        Me.Label_coords.Text = "Coords"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(893, 217)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Zoom Window"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Picture1
        '
        Me.Picture1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Picture1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Location = New System.Drawing.Point(6, 6)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(991, 151)
        Me.Picture1.TabIndex = 0
        '
        'Frame_note
        '
        Me.Frame_note.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame_note.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_note.Controls.Add(Me.note_accept)
        Me.Frame_note.Controls.Add(Me.note_cancel)
        Me.Frame_note.Controls.Add(Me.note_note)
        Me.Frame_note.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_note.Location = New System.Drawing.Point(12, 774)
        Me.Frame_note.Name = "Frame_note"
        Me.Frame_note.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_note.Size = New System.Drawing.Size(552, 83)
        Me.Frame_note.TabIndex = 117
        Me.Frame_note.TabStop = False
        Me.Frame_note.Text = "Note"
        '
        'note_accept
        '
        Me.note_accept.BackColor = System.Drawing.SystemColors.Control
        Me.note_accept.Cursor = System.Windows.Forms.Cursors.Default
        Me.note_accept.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.note_accept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.note_accept.Location = New System.Drawing.Point(178, 48)
        Me.note_accept.Name = "note_accept"
        Me.note_accept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.note_accept.Size = New System.Drawing.Size(152, 31)
        Me.note_accept.TabIndex = 45
        Me.note_accept.Text = "Accept"
        Me.note_accept.UseVisualStyleBackColor = False
        '
        'note_cancel
        '
        Me.note_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.note_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.note_cancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.note_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.note_cancel.Location = New System.Drawing.Point(394, 52)
        Me.note_cancel.Name = "note_cancel"
        Me.note_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.note_cancel.Size = New System.Drawing.Size(142, 31)
        Me.note_cancel.TabIndex = 46
        Me.note_cancel.Text = "Cancel"
        Me.note_cancel.UseVisualStyleBackColor = False
        '
        'note_note
        '
        Me.note_note.AcceptsReturn = True
        Me.note_note.BackColor = System.Drawing.SystemColors.Window
        Me.note_note.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.note_note.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.note_note.ForeColor = System.Drawing.SystemColors.WindowText
        Me.note_note.Location = New System.Drawing.Point(16, 16)
        Me.note_note.MaxLength = 0
        Me.note_note.Name = "note_note"
        Me.note_note.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.note_note.Size = New System.Drawing.Size(520, 23)
        Me.note_note.TabIndex = 47
        '
        'frm_checkreplacement
        '
        Me.frm_checkreplacement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frm_checkreplacement.BackColor = System.Drawing.SystemColors.Control
        Me.frm_checkreplacement.Controls.Add(Me.TXT_EXISTINGSHOTINFO)
        Me.frm_checkreplacement.Controls.Add(Me.cmd_automatic)
        Me.frm_checkreplacement.Controls.Add(Me.cmd_replacecancel)
        Me.frm_checkreplacement.Controls.Add(Me.cmd_noreplace)
        Me.frm_checkreplacement.Controls.Add(Me.cmd_yesreplace)
        Me.frm_checkreplacement.Controls.Add(Me.lbl_replacementtext)
        Me.frm_checkreplacement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frm_checkreplacement.Location = New System.Drawing.Point(12, 666)
        Me.frm_checkreplacement.Name = "frm_checkreplacement"
        Me.frm_checkreplacement.Padding = New System.Windows.Forms.Padding(0)
        Me.frm_checkreplacement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frm_checkreplacement.Size = New System.Drawing.Size(1026, 113)
        Me.frm_checkreplacement.TabIndex = 119
        Me.frm_checkreplacement.TabStop = False
        Me.frm_checkreplacement.Text = "Verify Replacement"
        Me.frm_checkreplacement.Visible = False
        '
        'TXT_EXISTINGSHOTINFO
        '
        Me.TXT_EXISTINGSHOTINFO.AcceptsReturn = True
        Me.TXT_EXISTINGSHOTINFO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_EXISTINGSHOTINFO.BackColor = System.Drawing.SystemColors.Menu
        Me.TXT_EXISTINGSHOTINFO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EXISTINGSHOTINFO.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EXISTINGSHOTINFO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EXISTINGSHOTINFO.Location = New System.Drawing.Point(8, 24)
        Me.TXT_EXISTINGSHOTINFO.MaxLength = 0
        Me.TXT_EXISTINGSHOTINFO.Name = "TXT_EXISTINGSHOTINFO"
        Me.TXT_EXISTINGSHOTINFO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EXISTINGSHOTINFO.Size = New System.Drawing.Size(909, 23)
        Me.TXT_EXISTINGSHOTINFO.TabIndex = 79
        Me.TXT_EXISTINGSHOTINFO.Text = "Text1"
        '
        'cmd_automatic
        '
        Me.cmd_automatic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_automatic.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_automatic.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_automatic.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_automatic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_automatic.Location = New System.Drawing.Point(932, 88)
        Me.cmd_automatic.Name = "cmd_automatic"
        Me.cmd_automatic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_automatic.Size = New System.Drawing.Size(81, 20)
        Me.cmd_automatic.TabIndex = 78
        Me.cmd_automatic.Text = "Replace ALL"
        Me.cmd_automatic.UseVisualStyleBackColor = False
        '
        'cmd_replacecancel
        '
        Me.cmd_replacecancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_replacecancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_replacecancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_replacecancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_replacecancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_replacecancel.Location = New System.Drawing.Point(932, 64)
        Me.cmd_replacecancel.Name = "cmd_replacecancel"
        Me.cmd_replacecancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_replacecancel.Size = New System.Drawing.Size(81, 20)
        Me.cmd_replacecancel.TabIndex = 77
        Me.cmd_replacecancel.Text = "Cancel"
        Me.cmd_replacecancel.UseVisualStyleBackColor = False
        '
        'cmd_noreplace
        '
        Me.cmd_noreplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_noreplace.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_noreplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_noreplace.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_noreplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_noreplace.Location = New System.Drawing.Point(932, 40)
        Me.cmd_noreplace.Name = "cmd_noreplace"
        Me.cmd_noreplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_noreplace.Size = New System.Drawing.Size(81, 20)
        Me.cmd_noreplace.TabIndex = 76
        Me.cmd_noreplace.Text = "Skip"
        Me.cmd_noreplace.UseVisualStyleBackColor = False
        '
        'cmd_yesreplace
        '
        Me.cmd_yesreplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_yesreplace.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_yesreplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_yesreplace.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_yesreplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_yesreplace.Location = New System.Drawing.Point(932, 16)
        Me.cmd_yesreplace.Name = "cmd_yesreplace"
        Me.cmd_yesreplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_yesreplace.Size = New System.Drawing.Size(81, 20)
        Me.cmd_yesreplace.TabIndex = 75
        Me.cmd_yesreplace.Text = "Replace"
        Me.cmd_yesreplace.UseVisualStyleBackColor = False
        '
        'lbl_replacementtext
        '
        Me.lbl_replacementtext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_replacementtext.BackColor = System.Drawing.Color.White
        Me.lbl_replacementtext.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_replacementtext.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_replacementtext.ForeColor = System.Drawing.Color.Blue
        Me.lbl_replacementtext.Location = New System.Drawing.Point(8, 56)
        Me.lbl_replacementtext.Name = "lbl_replacementtext"
        Me.lbl_replacementtext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_replacementtext.Size = New System.Drawing.Size(909, 49)
        Me.lbl_replacementtext.TabIndex = 74
        Me.lbl_replacementtext.Text = "Label6"
        '
        'Frame_bs
        '
        Me.Frame_bs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame_bs.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_bs.Controls.Add(Me.bs_calc)
        Me.Frame_bs.Controls.Add(Me.bs_set)
        Me.Frame_bs.Controls.Add(Me.bs_cancel)
        Me.Frame_bs.Controls.Add(Me.bs_accept)
        Me.Frame_bs.Controls.Add(Me.bs_bs)
        Me.Frame_bs.Controls.Add(Me.bs_op)
        Me.Frame_bs.Controls.Add(Me.Label12)
        Me.Frame_bs.Controls.Add(Me.Label13)
        Me.Frame_bs.Controls.Add(Me.Label16)
        Me.Frame_bs.Controls.Add(Me.Label17)
        Me.Frame_bs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_bs.Location = New System.Drawing.Point(12, 859)
        Me.Frame_bs.Name = "Frame_bs"
        Me.Frame_bs.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_bs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_bs.Size = New System.Drawing.Size(552, 112)
        Me.Frame_bs.TabIndex = 116
        Me.Frame_bs.TabStop = False
        Me.Frame_bs.Text = "Backsight"
        '
        'bs_calc
        '
        Me.bs_calc.AcceptsReturn = True
        Me.bs_calc.BackColor = System.Drawing.SystemColors.Window
        Me.bs_calc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.bs_calc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bs_calc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.bs_calc.Location = New System.Drawing.Point(58, 74)
        Me.bs_calc.MaxLength = 0
        Me.bs_calc.Name = "bs_calc"
        Me.bs_calc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bs_calc.Size = New System.Drawing.Size(136, 23)
        Me.bs_calc.TabIndex = 27
        Me.bs_calc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bs_set
        '
        Me.bs_set.AcceptsReturn = True
        Me.bs_set.BackColor = System.Drawing.SystemColors.Window
        Me.bs_set.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.bs_set.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bs_set.ForeColor = System.Drawing.SystemColors.WindowText
        Me.bs_set.Location = New System.Drawing.Point(250, 74)
        Me.bs_set.MaxLength = 0
        Me.bs_set.Name = "bs_set"
        Me.bs_set.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bs_set.Size = New System.Drawing.Size(152, 23)
        Me.bs_set.TabIndex = 28
        Me.bs_set.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bs_cancel
        '
        Me.bs_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.bs_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.bs_cancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bs_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bs_cancel.Location = New System.Drawing.Point(418, 57)
        Me.bs_cancel.Name = "bs_cancel"
        Me.bs_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bs_cancel.Size = New System.Drawing.Size(56, 24)
        Me.bs_cancel.TabIndex = 31
        Me.bs_cancel.Text = "Cancel"
        Me.bs_cancel.UseVisualStyleBackColor = False
        '
        'bs_accept
        '
        Me.bs_accept.BackColor = System.Drawing.SystemColors.Control
        Me.bs_accept.Cursor = System.Windows.Forms.Cursors.Default
        Me.bs_accept.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bs_accept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bs_accept.Location = New System.Drawing.Point(416, 16)
        Me.bs_accept.Name = "bs_accept"
        Me.bs_accept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bs_accept.Size = New System.Drawing.Size(120, 24)
        Me.bs_accept.TabIndex = 32
        Me.bs_accept.Text = "Accept"
        Me.bs_accept.UseVisualStyleBackColor = False
        '
        'bs_bs
        '
        Me.bs_bs.AcceptsReturn = True
        Me.bs_bs.BackColor = System.Drawing.SystemColors.Window
        Me.bs_bs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.bs_bs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bs_bs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.bs_bs.Location = New System.Drawing.Point(314, 18)
        Me.bs_bs.MaxLength = 0
        Me.bs_bs.Name = "bs_bs"
        Me.bs_bs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bs_bs.Size = New System.Drawing.Size(88, 23)
        Me.bs_bs.TabIndex = 33
        Me.bs_bs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bs_op
        '
        Me.bs_op.AcceptsReturn = True
        Me.bs_op.BackColor = System.Drawing.SystemColors.Window
        Me.bs_op.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.bs_op.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bs_op.ForeColor = System.Drawing.SystemColors.WindowText
        Me.bs_op.Location = New System.Drawing.Point(146, 18)
        Me.bs_op.MaxLength = 0
        Me.bs_op.Name = "bs_op"
        Me.bs_op.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bs_op.Size = New System.Drawing.Size(88, 23)
        Me.bs_op.TabIndex = 36
        Me.bs_op.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(90, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Calced BS"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(290, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Set BS"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(250, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(56, 16)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "BS Point"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(29, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(100, 16)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "Occupied Pt"
        '
        'fr_prismcorr
        '
        Me.fr_prismcorr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fr_prismcorr.BackColor = System.Drawing.SystemColors.Control
        Me.fr_prismcorr.Controls.Add(Me.cb_pc_cancel)
        Me.fr_prismcorr.Controls.Add(Me.cb_pc_accept)
        Me.fr_prismcorr.Controls.Add(Me.tb_prismcorrection)
        Me.fr_prismcorr.Controls.Add(Me.Label6)
        Me.fr_prismcorr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fr_prismcorr.Location = New System.Drawing.Point(13, 553)
        Me.fr_prismcorr.Name = "fr_prismcorr"
        Me.fr_prismcorr.Padding = New System.Windows.Forms.Padding(0)
        Me.fr_prismcorr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fr_prismcorr.Size = New System.Drawing.Size(722, 57)
        Me.fr_prismcorr.TabIndex = 115
        Me.fr_prismcorr.TabStop = False
        Me.fr_prismcorr.Text = "Prism Correction"
        Me.fr_prismcorr.Visible = False
        '
        'cb_pc_cancel
        '
        Me.cb_pc_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.cb_pc_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_pc_cancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_pc_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_pc_cancel.Location = New System.Drawing.Point(631, 19)
        Me.cb_pc_cancel.Name = "cb_pc_cancel"
        Me.cb_pc_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_pc_cancel.Size = New System.Drawing.Size(77, 35)
        Me.cb_pc_cancel.TabIndex = 91
        Me.cb_pc_cancel.Text = "Cancel"
        Me.cb_pc_cancel.UseVisualStyleBackColor = False
        '
        'cb_pc_accept
        '
        Me.cb_pc_accept.BackColor = System.Drawing.SystemColors.Control
        Me.cb_pc_accept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_pc_accept.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_pc_accept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_pc_accept.Location = New System.Drawing.Point(505, 19)
        Me.cb_pc_accept.Name = "cb_pc_accept"
        Me.cb_pc_accept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_pc_accept.Size = New System.Drawing.Size(115, 35)
        Me.cb_pc_accept.TabIndex = 90
        Me.cb_pc_accept.Text = "Accept"
        Me.cb_pc_accept.UseVisualStyleBackColor = False
        '
        'tb_prismcorrection
        '
        Me.tb_prismcorrection.AcceptsReturn = True
        Me.tb_prismcorrection.BackColor = System.Drawing.SystemColors.Window
        Me.tb_prismcorrection.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_prismcorrection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tb_prismcorrection.Location = New System.Drawing.Point(293, 19)
        Me.tb_prismcorrection.MaxLength = 0
        Me.tb_prismcorrection.Name = "tb_prismcorrection"
        Me.tb_prismcorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_prismcorrection.Size = New System.Drawing.Size(81, 20)
        Me.tb_prismcorrection.TabIndex = 88
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(225, 29)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "Current Prism Correction"
        '
        'ADDSURVEY
        '
        Me.ADDSURVEY.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ADDSURVEY.BackColor = System.Drawing.SystemColors.Control
        Me.ADDSURVEY.Controls.Add(Me.cb_prismcont)
        Me.ADDSURVEY.Controls.Add(Me.addpoint)
        Me.ADDSURVEY.Controls.Add(Me.addshot)
        Me.ADDSURVEY.Controls.Add(Me.canceladd)
        Me.ADDSURVEY.Controls.Add(Me.addnote)
        Me.ADDSURVEY.Controls.Add(Me.addazimuth)
        Me.ADDSURVEY.Controls.Add(Me.addheights)
        Me.ADDSURVEY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ADDSURVEY.Location = New System.Drawing.Point(848, 790)
        Me.ADDSURVEY.Name = "ADDSURVEY"
        Me.ADDSURVEY.Padding = New System.Windows.Forms.Padding(0)
        Me.ADDSURVEY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ADDSURVEY.Size = New System.Drawing.Size(177, 112)
        Me.ADDSURVEY.TabIndex = 114
        Me.ADDSURVEY.TabStop = False
        Me.ADDSURVEY.Text = "Add Survey Data"
        '
        'cb_prismcont
        '
        Me.cb_prismcont.BackColor = System.Drawing.SystemColors.Control
        Me.cb_prismcont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_prismcont.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_prismcont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_prismcont.Location = New System.Drawing.Point(96, 64)
        Me.cb_prismcont.Name = "cb_prismcont"
        Me.cb_prismcont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_prismcont.Size = New System.Drawing.Size(70, 22)
        Me.cb_prismcont.TabIndex = 86
        Me.cb_prismcont.Text = "Prism Corr"
        Me.cb_prismcont.UseVisualStyleBackColor = False
        '
        'addpoint
        '
        Me.addpoint.BackColor = System.Drawing.SystemColors.Control
        Me.addpoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.addpoint.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addpoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addpoint.Location = New System.Drawing.Point(8, 40)
        Me.addpoint.Name = "addpoint"
        Me.addpoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addpoint.Size = New System.Drawing.Size(70, 22)
        Me.addpoint.TabIndex = 62
        Me.addpoint.Text = "Point"
        Me.addpoint.UseVisualStyleBackColor = False
        '
        'addshot
        '
        Me.addshot.BackColor = System.Drawing.SystemColors.Control
        Me.addshot.Cursor = System.Windows.Forms.Cursors.Default
        Me.addshot.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addshot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addshot.Location = New System.Drawing.Point(8, 16)
        Me.addshot.Name = "addshot"
        Me.addshot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addshot.Size = New System.Drawing.Size(70, 22)
        Me.addshot.TabIndex = 61
        Me.addshot.Text = "Side Shot"
        Me.addshot.UseVisualStyleBackColor = False
        '
        'canceladd
        '
        Me.canceladd.BackColor = System.Drawing.SystemColors.Control
        Me.canceladd.Cursor = System.Windows.Forms.Cursors.Default
        Me.canceladd.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.canceladd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.canceladd.Location = New System.Drawing.Point(96, 88)
        Me.canceladd.Name = "canceladd"
        Me.canceladd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.canceladd.Size = New System.Drawing.Size(70, 22)
        Me.canceladd.TabIndex = 58
        Me.canceladd.Text = "Cancel"
        Me.canceladd.UseVisualStyleBackColor = False
        '
        'addnote
        '
        Me.addnote.BackColor = System.Drawing.SystemColors.Control
        Me.addnote.Cursor = System.Windows.Forms.Cursors.Default
        Me.addnote.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addnote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addnote.Location = New System.Drawing.Point(96, 40)
        Me.addnote.Name = "addnote"
        Me.addnote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addnote.Size = New System.Drawing.Size(70, 22)
        Me.addnote.TabIndex = 57
        Me.addnote.Text = "Note"
        Me.addnote.UseVisualStyleBackColor = False
        '
        'addazimuth
        '
        Me.addazimuth.BackColor = System.Drawing.SystemColors.Control
        Me.addazimuth.Cursor = System.Windows.Forms.Cursors.Default
        Me.addazimuth.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addazimuth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addazimuth.Location = New System.Drawing.Point(96, 16)
        Me.addazimuth.Name = "addazimuth"
        Me.addazimuth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addazimuth.Size = New System.Drawing.Size(70, 22)
        Me.addazimuth.TabIndex = 56
        Me.addazimuth.Text = "Azimuth"
        Me.addazimuth.UseVisualStyleBackColor = False
        '
        'addheights
        '
        Me.addheights.BackColor = System.Drawing.SystemColors.Control
        Me.addheights.Cursor = System.Windows.Forms.Cursors.Default
        Me.addheights.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addheights.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addheights.Location = New System.Drawing.Point(8, 64)
        Me.addheights.Name = "addheights"
        Me.addheights.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addheights.Size = New System.Drawing.Size(70, 22)
        Me.addheights.TabIndex = 55
        Me.addheights.Text = "Heights"
        Me.addheights.UseVisualStyleBackColor = False
        '
        'Frame_th
        '
        Me.Frame_th.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame_th.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_th.Controls.Add(Me.th_accept)
        Me.Frame_th.Controls.Add(Me.th_cancel)
        Me.Frame_th.Controls.Add(Me.IH_height)
        Me.Frame_th.Controls.Add(Me.TH_HEIGHT)
        Me.Frame_th.Controls.Add(Me.Label14)
        Me.Frame_th.Controls.Add(Me.Label15)
        Me.Frame_th.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_th.Location = New System.Drawing.Point(15, 616)
        Me.Frame_th.Name = "Frame_th"
        Me.Frame_th.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_th.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_th.Size = New System.Drawing.Size(720, 73)
        Me.Frame_th.TabIndex = 113
        Me.Frame_th.TabStop = False
        Me.Frame_th.Text = "Heights"
        '
        'th_accept
        '
        Me.th_accept.BackColor = System.Drawing.SystemColors.Control
        Me.th_accept.Cursor = System.Windows.Forms.Cursors.Default
        Me.th_accept.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.th_accept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.th_accept.Location = New System.Drawing.Point(503, 19)
        Me.th_accept.Name = "th_accept"
        Me.th_accept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.th_accept.Size = New System.Drawing.Size(115, 28)
        Me.th_accept.TabIndex = 38
        Me.th_accept.Text = "Accept"
        Me.th_accept.UseVisualStyleBackColor = False
        '
        'th_cancel
        '
        Me.th_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.th_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.th_cancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.th_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.th_cancel.Location = New System.Drawing.Point(629, 22)
        Me.th_cancel.Name = "th_cancel"
        Me.th_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.th_cancel.Size = New System.Drawing.Size(77, 25)
        Me.th_cancel.TabIndex = 39
        Me.th_cancel.Text = "Cancel"
        Me.th_cancel.UseVisualStyleBackColor = False
        '
        'IH_height
        '
        Me.IH_height.AcceptsReturn = True
        Me.IH_height.BackColor = System.Drawing.SystemColors.Window
        Me.IH_height.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.IH_height.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IH_height.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IH_height.Location = New System.Drawing.Point(149, 17)
        Me.IH_height.MaxLength = 0
        Me.IH_height.Name = "IH_height"
        Me.IH_height.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IH_height.Size = New System.Drawing.Size(90, 23)
        Me.IH_height.TabIndex = 40
        Me.IH_height.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TH_HEIGHT
        '
        Me.TH_HEIGHT.AcceptsReturn = True
        Me.TH_HEIGHT.BackColor = System.Drawing.SystemColors.Window
        Me.TH_HEIGHT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TH_HEIGHT.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TH_HEIGHT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TH_HEIGHT.Location = New System.Drawing.Point(407, 17)
        Me.TH_HEIGHT.MaxLength = 0
        Me.TH_HEIGHT.Name = "TH_HEIGHT"
        Me.TH_HEIGHT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TH_HEIGHT.Size = New System.Drawing.Size(86, 23)
        Me.TH_HEIGHT.TabIndex = 41
        Me.TH_HEIGHT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(242, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(116, 24)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "Target"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(10, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(116, 24)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "Instrument"
        '
        'Options
        '
        Me.Options.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Options.BackColor = System.Drawing.SystemColors.Control
        Me.Options.Controls.Add(Me.Command3)
        Me.Options.Controls.Add(Me.cmd_replace)
        Me.Options.Controls.Add(Me.CMD_SAVEFILEAS)
        Me.Options.Controls.Add(Me.delete)
        Me.Options.Controls.Add(Me.CMD_REDUCE)
        Me.Options.Controls.Add(Me.CommandButton2)
        Me.Options.Controls.Add(Me.CMD_fieldbook)
        Me.Options.Controls.Add(Me.CMD_INSERT)
        Me.Options.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Options.Location = New System.Drawing.Point(855, 527)
        Me.Options.Name = "Options"
        Me.Options.Padding = New System.Windows.Forms.Padding(0)
        Me.Options.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Options.Size = New System.Drawing.Size(177, 129)
        Me.Options.TabIndex = 112
        Me.Options.TabStop = False
        Me.Options.Text = "Options"
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(10, 92)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(70, 22)
        Me.Command3.TabIndex = 97
        Me.Command3.Text = "CSV"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'cmd_replace
        '
        Me.cmd_replace.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_replace.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_replace.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_replace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_replace.Location = New System.Drawing.Point(10, 68)
        Me.cmd_replace.Name = "cmd_replace"
        Me.cmd_replace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_replace.Size = New System.Drawing.Size(70, 22)
        Me.cmd_replace.TabIndex = 65
        Me.cmd_replace.Text = "SRCH-REP"
        Me.cmd_replace.UseVisualStyleBackColor = False
        '
        'CMD_SAVEFILEAS
        '
        Me.CMD_SAVEFILEAS.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_SAVEFILEAS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_SAVEFILEAS.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMD_SAVEFILEAS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_SAVEFILEAS.Location = New System.Drawing.Point(98, 20)
        Me.CMD_SAVEFILEAS.Name = "CMD_SAVEFILEAS"
        Me.CMD_SAVEFILEAS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_SAVEFILEAS.Size = New System.Drawing.Size(70, 22)
        Me.CMD_SAVEFILEAS.TabIndex = 63
        Me.CMD_SAVEFILEAS.Text = "SAVE"
        Me.CMD_SAVEFILEAS.UseVisualStyleBackColor = False
        '
        'delete
        '
        Me.delete.BackColor = System.Drawing.SystemColors.Control
        Me.delete.Cursor = System.Windows.Forms.Cursors.Default
        Me.delete.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.delete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.delete.Location = New System.Drawing.Point(10, 44)
        Me.delete.Name = "delete"
        Me.delete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.delete.Size = New System.Drawing.Size(70, 22)
        Me.delete.TabIndex = 53
        Me.delete.Text = "To Note"
        Me.delete.UseVisualStyleBackColor = False
        '
        'CMD_REDUCE
        '
        Me.CMD_REDUCE.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_REDUCE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_REDUCE.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMD_REDUCE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_REDUCE.Location = New System.Drawing.Point(98, 68)
        Me.CMD_REDUCE.Name = "CMD_REDUCE"
        Me.CMD_REDUCE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_REDUCE.Size = New System.Drawing.Size(70, 22)
        Me.CMD_REDUCE.TabIndex = 52
        Me.CMD_REDUCE.Text = "Find Same"
        Me.CMD_REDUCE.UseVisualStyleBackColor = False
        '
        'CommandButton2
        '
        Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton2.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton2.Location = New System.Drawing.Point(98, 92)
        Me.CommandButton2.Name = "CommandButton2"
        Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton2.Size = New System.Drawing.Size(70, 22)
        Me.CommandButton2.TabIndex = 51
        Me.CommandButton2.Text = "CLOSE"
        Me.CommandButton2.UseVisualStyleBackColor = False
        '
        'CMD_fieldbook
        '
        Me.CMD_fieldbook.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_fieldbook.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_fieldbook.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMD_fieldbook.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_fieldbook.Location = New System.Drawing.Point(98, 44)
        Me.CMD_fieldbook.Name = "CMD_fieldbook"
        Me.CMD_fieldbook.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_fieldbook.Size = New System.Drawing.Size(70, 22)
        Me.CMD_fieldbook.TabIndex = 50
        Me.CMD_fieldbook.Text = "FBK Help"
        Me.CMD_fieldbook.UseVisualStyleBackColor = False
        '
        'CMD_INSERT
        '
        Me.CMD_INSERT.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_INSERT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_INSERT.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMD_INSERT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_INSERT.Location = New System.Drawing.Point(10, 20)
        Me.CMD_INSERT.Name = "CMD_INSERT"
        Me.CMD_INSERT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_INSERT.Size = New System.Drawing.Size(70, 22)
        Me.CMD_INSERT.TabIndex = 49
        Me.CMD_INSERT.Text = "ADD"
        Me.CMD_INSERT.UseVisualStyleBackColor = False
        '
        'Frame_ss
        '
        Me.Frame_ss.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame_ss.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_ss.Controls.Add(Me.txb_att7)
        Me.Frame_ss.Controls.Add(Me.txb_att6)
        Me.Frame_ss.Controls.Add(Me.txb_att5)
        Me.Frame_ss.Controls.Add(Me.txb_att4)
        Me.Frame_ss.Controls.Add(Me.ss_dist)
        Me.Frame_ss.Controls.Add(Me.ss_cancel)
        Me.Frame_ss.Controls.Add(Me.ss_ok)
        Me.Frame_ss.Controls.Add(Me.ss_code)
        Me.Frame_ss.Controls.Add(Me.ss_ptnum)
        Me.Frame_ss.Controls.Add(Me.ss_brg)
        Me.Frame_ss.Controls.Add(Me.ss_vert)
        Me.Frame_ss.Controls.Add(Me.Label19)
        Me.Frame_ss.Controls.Add(Me.ss_occpt)
        Me.Frame_ss.Controls.Add(Me.Label7)
        Me.Frame_ss.Controls.Add(Me.Label8)
        Me.Frame_ss.Controls.Add(Me.Label9)
        Me.Frame_ss.Controls.Add(Me.Label10)
        Me.Frame_ss.Controls.Add(Me.Label11)
        Me.Frame_ss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_ss.Location = New System.Drawing.Point(13, 401)
        Me.Frame_ss.Name = "Frame_ss"
        Me.Frame_ss.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_ss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_ss.Size = New System.Drawing.Size(722, 146)
        Me.Frame_ss.TabIndex = 111
        Me.Frame_ss.TabStop = False
        Me.Frame_ss.Text = "Side Shot"
        '
        'txb_att7
        '
        Me.txb_att7.AcceptsReturn = True
        Me.txb_att7.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att7.Location = New System.Drawing.Point(514, 102)
        Me.txb_att7.MaxLength = 0
        Me.txb_att7.Name = "txb_att7"
        Me.txb_att7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att7.Size = New System.Drawing.Size(80, 20)
        Me.txb_att7.TabIndex = 107
        Me.txb_att7.Text = "<empty>"
        '
        'txb_att6
        '
        Me.txb_att6.AcceptsReturn = True
        Me.txb_att6.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att6.Location = New System.Drawing.Point(423, 103)
        Me.txb_att6.MaxLength = 0
        Me.txb_att6.Name = "txb_att6"
        Me.txb_att6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att6.Size = New System.Drawing.Size(80, 20)
        Me.txb_att6.TabIndex = 106
        Me.txb_att6.Text = "<empty>"
        '
        'txb_att5
        '
        Me.txb_att5.AcceptsReturn = True
        Me.txb_att5.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att5.Location = New System.Drawing.Point(335, 103)
        Me.txb_att5.MaxLength = 0
        Me.txb_att5.Name = "txb_att5"
        Me.txb_att5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att5.Size = New System.Drawing.Size(80, 20)
        Me.txb_att5.TabIndex = 105
        Me.txb_att5.Text = "<empty>"
        '
        'txb_att4
        '
        Me.txb_att4.AcceptsReturn = True
        Me.txb_att4.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att4.Location = New System.Drawing.Point(247, 103)
        Me.txb_att4.MaxLength = 0
        Me.txb_att4.Name = "txb_att4"
        Me.txb_att4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att4.Size = New System.Drawing.Size(80, 20)
        Me.txb_att4.TabIndex = 104
        Me.txb_att4.Text = "<empty>"
        '
        'ss_dist
        '
        Me.ss_dist.AcceptsReturn = True
        Me.ss_dist.BackColor = System.Drawing.SystemColors.Window
        Me.ss_dist.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ss_dist.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_dist.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ss_dist.Location = New System.Drawing.Point(472, 16)
        Me.ss_dist.MaxLength = 0
        Me.ss_dist.Name = "ss_dist"
        Me.ss_dist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_dist.Size = New System.Drawing.Size(120, 22)
        Me.ss_dist.TabIndex = 21
        Me.ss_dist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ss_cancel
        '
        Me.ss_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.ss_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ss_cancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ss_cancel.Location = New System.Drawing.Point(619, 101)
        Me.ss_cancel.Name = "ss_cancel"
        Me.ss_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_cancel.Size = New System.Drawing.Size(89, 25)
        Me.ss_cancel.TabIndex = 11
        Me.ss_cancel.Text = "Cancel"
        Me.ss_cancel.UseVisualStyleBackColor = False
        '
        'ss_ok
        '
        Me.ss_ok.BackColor = System.Drawing.SystemColors.Control
        Me.ss_ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.ss_ok.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ss_ok.Location = New System.Drawing.Point(619, 66)
        Me.ss_ok.Name = "ss_ok"
        Me.ss_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_ok.Size = New System.Drawing.Size(89, 29)
        Me.ss_ok.TabIndex = 25
        Me.ss_ok.Text = "Accept"
        Me.ss_ok.UseVisualStyleBackColor = False
        '
        'ss_code
        '
        Me.ss_code.AcceptsReturn = True
        Me.ss_code.BackColor = System.Drawing.SystemColors.Window
        Me.ss_code.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ss_code.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_code.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ss_code.Location = New System.Drawing.Point(104, 64)
        Me.ss_code.MaxLength = 0
        Me.ss_code.Name = "ss_code"
        Me.ss_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_code.Size = New System.Drawing.Size(136, 22)
        Me.ss_code.TabIndex = 19
        Me.ss_code.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ss_ptnum
        '
        Me.ss_ptnum.AcceptsReturn = True
        Me.ss_ptnum.BackColor = System.Drawing.SystemColors.Window
        Me.ss_ptnum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ss_ptnum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_ptnum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ss_ptnum.Location = New System.Drawing.Point(122, 40)
        Me.ss_ptnum.MaxLength = 0
        Me.ss_ptnum.Name = "ss_ptnum"
        Me.ss_ptnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_ptnum.Size = New System.Drawing.Size(118, 22)
        Me.ss_ptnum.TabIndex = 17
        Me.ss_ptnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ss_brg
        '
        Me.ss_brg.AcceptsReturn = True
        Me.ss_brg.BackColor = System.Drawing.SystemColors.Window
        Me.ss_brg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ss_brg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_brg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ss_brg.Location = New System.Drawing.Point(472, 40)
        Me.ss_brg.MaxLength = 0
        Me.ss_brg.Name = "ss_brg"
        Me.ss_brg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_brg.Size = New System.Drawing.Size(120, 22)
        Me.ss_brg.TabIndex = 22
        Me.ss_brg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ss_vert
        '
        Me.ss_vert.AcceptsReturn = True
        Me.ss_vert.BackColor = System.Drawing.SystemColors.Window
        Me.ss_vert.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ss_vert.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_vert.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ss_vert.Location = New System.Drawing.Point(472, 64)
        Me.ss_vert.MaxLength = 0
        Me.ss_vert.Name = "ss_vert"
        Me.ss_vert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_vert.Size = New System.Drawing.Size(120, 22)
        Me.ss_vert.TabIndex = 23
        Me.ss_vert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(10, 102)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(135, 22)
        Me.Label19.TabIndex = 108
        Me.Label19.Text = "Attributes"
        '
        'ss_occpt
        '
        Me.ss_occpt.BackColor = System.Drawing.SystemColors.Control
        Me.ss_occpt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ss_occpt.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ss_occpt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ss_occpt.Location = New System.Drawing.Point(8, 16)
        Me.ss_occpt.Name = "ss_occpt"
        Me.ss_occpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_occpt.Size = New System.Drawing.Size(233, 25)
        Me.ss_occpt.TabIndex = 59
        Me.ss_occpt.Text = "From Station"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(10, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(56, 24)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Code"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(106, 24)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Point Num"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(313, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(153, 24)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Distance"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(313, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(143, 24)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Vertical"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(313, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(143, 24)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Bearing"
        '
        'FRM_SEARCHREP
        '
        Me.FRM_SEARCHREP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FRM_SEARCHREP.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SEARCHREP.Controls.Add(Me.CMD_UNDO_PREV)
        Me.FRM_SEARCHREP.Controls.Add(Me.cmd_txt_rep_cancel)
        Me.FRM_SEARCHREP.Controls.Add(Me.cmd_txtrep_proceed)
        Me.FRM_SEARCHREP.Controls.Add(Me.txt_replace)
        Me.FRM_SEARCHREP.Controls.Add(Me.txt_searchfor)
        Me.FRM_SEARCHREP.Controls.Add(Me.lbl_replacewith)
        Me.FRM_SEARCHREP.Controls.Add(Me.lbl_searchfor)
        Me.FRM_SEARCHREP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SEARCHREP.Location = New System.Drawing.Point(818, 317)
        Me.FRM_SEARCHREP.Name = "FRM_SEARCHREP"
        Me.FRM_SEARCHREP.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SEARCHREP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SEARCHREP.Size = New System.Drawing.Size(218, 153)
        Me.FRM_SEARCHREP.TabIndex = 110
        Me.FRM_SEARCHREP.TabStop = False
        Me.FRM_SEARCHREP.Text = "Search and Replace"
        '
        'CMD_UNDO_PREV
        '
        Me.CMD_UNDO_PREV.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_UNDO_PREV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_UNDO_PREV.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMD_UNDO_PREV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_UNDO_PREV.Location = New System.Drawing.Point(41, 68)
        Me.CMD_UNDO_PREV.Name = "CMD_UNDO_PREV"
        Me.CMD_UNDO_PREV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_UNDO_PREV.Size = New System.Drawing.Size(161, 25)
        Me.CMD_UNDO_PREV.TabIndex = 80
        Me.CMD_UNDO_PREV.Text = "Undo Previous Replace"
        Me.CMD_UNDO_PREV.UseVisualStyleBackColor = False
        Me.CMD_UNDO_PREV.Visible = False
        '
        'cmd_txt_rep_cancel
        '
        Me.cmd_txt_rep_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_txt_rep_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_txt_rep_cancel.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_txt_rep_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_txt_rep_cancel.Location = New System.Drawing.Point(132, 112)
        Me.cmd_txt_rep_cancel.Name = "cmd_txt_rep_cancel"
        Me.cmd_txt_rep_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_txt_rep_cancel.Size = New System.Drawing.Size(73, 36)
        Me.cmd_txt_rep_cancel.TabIndex = 72
        Me.cmd_txt_rep_cancel.Text = "Cancel"
        Me.cmd_txt_rep_cancel.UseVisualStyleBackColor = False
        '
        'cmd_txtrep_proceed
        '
        Me.cmd_txtrep_proceed.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_txtrep_proceed.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_txtrep_proceed.Enabled = False
        Me.cmd_txtrep_proceed.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_txtrep_proceed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_txtrep_proceed.Location = New System.Drawing.Point(44, 112)
        Me.cmd_txtrep_proceed.Name = "cmd_txtrep_proceed"
        Me.cmd_txtrep_proceed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_txtrep_proceed.Size = New System.Drawing.Size(73, 36)
        Me.cmd_txtrep_proceed.TabIndex = 71
        Me.cmd_txtrep_proceed.Text = "Proceed"
        Me.cmd_txtrep_proceed.UseVisualStyleBackColor = False
        '
        'txt_replace
        '
        Me.txt_replace.AcceptsReturn = True
        Me.txt_replace.BackColor = System.Drawing.SystemColors.Window
        Me.txt_replace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_replace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_replace.Location = New System.Drawing.Point(113, 44)
        Me.txt_replace.MaxLength = 0
        Me.txt_replace.Name = "txt_replace"
        Me.txt_replace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_replace.Size = New System.Drawing.Size(89, 20)
        Me.txt_replace.TabIndex = 68
        '
        'txt_searchfor
        '
        Me.txt_searchfor.AcceptsReturn = True
        Me.txt_searchfor.BackColor = System.Drawing.SystemColors.Window
        Me.txt_searchfor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_searchfor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_searchfor.Location = New System.Drawing.Point(113, 20)
        Me.txt_searchfor.MaxLength = 0
        Me.txt_searchfor.Name = "txt_searchfor"
        Me.txt_searchfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_searchfor.Size = New System.Drawing.Size(89, 20)
        Me.txt_searchfor.TabIndex = 67
        '
        'lbl_replacewith
        '
        Me.lbl_replacewith.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_replacewith.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_replacewith.Enabled = False
        Me.lbl_replacewith.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_replacewith.Location = New System.Drawing.Point(15, 44)
        Me.lbl_replacewith.Name = "lbl_replacewith"
        Me.lbl_replacewith.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_replacewith.Size = New System.Drawing.Size(91, 17)
        Me.lbl_replacewith.TabIndex = 70
        Me.lbl_replacewith.Text = "Replace With"
        '
        'lbl_searchfor
        '
        Me.lbl_searchfor.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_searchfor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_searchfor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_searchfor.Location = New System.Drawing.Point(18, 20)
        Me.lbl_searchfor.Name = "lbl_searchfor"
        Me.lbl_searchfor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_searchfor.Size = New System.Drawing.Size(88, 17)
        Me.lbl_searchfor.TabIndex = 69
        Me.lbl_searchfor.Text = "Search For"
        '
        'Frame_occpt
        '
        Me.Frame_occpt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame_occpt.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_occpt.Controls.Add(Me.txb_att3)
        Me.Frame_occpt.Controls.Add(Me.txb_att2)
        Me.Frame_occpt.Controls.Add(Me.txb_att1)
        Me.Frame_occpt.Controls.Add(Me.txb_att0)
        Me.Frame_occpt.Controls.Add(Me.TextBox_op_ptnum)
        Me.Frame_occpt.Controls.Add(Me.TextBox_op_east)
        Me.Frame_occpt.Controls.Add(Me.TextBox_op_north)
        Me.Frame_occpt.Controls.Add(Me.TextBox_op_rl)
        Me.Frame_occpt.Controls.Add(Me.TextBox_op_code)
        Me.Frame_occpt.Controls.Add(Me.cb_op_ok)
        Me.Frame_occpt.Controls.Add(Me.oc_pt_cancel)
        Me.Frame_occpt.Controls.Add(Me.lab_attributes)
        Me.Frame_occpt.Controls.Add(Me.Label1)
        Me.Frame_occpt.Controls.Add(Me.Label2)
        Me.Frame_occpt.Controls.Add(Me.Label3)
        Me.Frame_occpt.Controls.Add(Me.Label4)
        Me.Frame_occpt.Controls.Add(Me.Label5)
        Me.Frame_occpt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_occpt.Location = New System.Drawing.Point(13, 317)
        Me.Frame_occpt.Name = "Frame_occpt"
        Me.Frame_occpt.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_occpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_occpt.Size = New System.Drawing.Size(719, 112)
        Me.Frame_occpt.TabIndex = 109
        Me.Frame_occpt.TabStop = False
        Me.Frame_occpt.Text = "Point Coordinates"
        '
        'txb_att3
        '
        Me.txb_att3.AcceptsReturn = True
        Me.txb_att3.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att3.Location = New System.Drawing.Point(368, 88)
        Me.txb_att3.MaxLength = 0
        Me.txb_att3.Name = "txb_att3"
        Me.txb_att3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att3.Size = New System.Drawing.Size(80, 20)
        Me.txb_att3.TabIndex = 102
        Me.txb_att3.Text = "<empty>"
        '
        'txb_att2
        '
        Me.txb_att2.AcceptsReturn = True
        Me.txb_att2.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att2.Location = New System.Drawing.Point(280, 88)
        Me.txb_att2.MaxLength = 0
        Me.txb_att2.Name = "txb_att2"
        Me.txb_att2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att2.Size = New System.Drawing.Size(80, 20)
        Me.txb_att2.TabIndex = 101
        Me.txb_att2.Text = "<empty>"
        '
        'txb_att1
        '
        Me.txb_att1.AcceptsReturn = True
        Me.txb_att1.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att1.Location = New System.Drawing.Point(192, 88)
        Me.txb_att1.MaxLength = 0
        Me.txb_att1.Name = "txb_att1"
        Me.txb_att1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att1.Size = New System.Drawing.Size(80, 20)
        Me.txb_att1.TabIndex = 100
        Me.txb_att1.Text = "<empty>"
        '
        'txb_att0
        '
        Me.txb_att0.AcceptsReturn = True
        Me.txb_att0.BackColor = System.Drawing.SystemColors.Window
        Me.txb_att0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txb_att0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txb_att0.Location = New System.Drawing.Point(104, 88)
        Me.txb_att0.MaxLength = 0
        Me.txb_att0.Name = "txb_att0"
        Me.txb_att0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txb_att0.Size = New System.Drawing.Size(80, 20)
        Me.txb_att0.TabIndex = 99
        Me.txb_att0.Text = "<empty>"
        '
        'TextBox_op_ptnum
        '
        Me.TextBox_op_ptnum.AcceptsReturn = True
        Me.TextBox_op_ptnum.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_op_ptnum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox_op_ptnum.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_op_ptnum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_op_ptnum.Location = New System.Drawing.Point(124, 16)
        Me.TextBox_op_ptnum.MaxLength = 0
        Me.TextBox_op_ptnum.Name = "TextBox_op_ptnum"
        Me.TextBox_op_ptnum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox_op_ptnum.Size = New System.Drawing.Size(117, 22)
        Me.TextBox_op_ptnum.TabIndex = 6
        Me.TextBox_op_ptnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_op_east
        '
        Me.TextBox_op_east.AcceptsReturn = True
        Me.TextBox_op_east.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_op_east.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox_op_east.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_op_east.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_op_east.Location = New System.Drawing.Point(505, 20)
        Me.TextBox_op_east.MaxLength = 0
        Me.TextBox_op_east.Name = "TextBox_op_east"
        Me.TextBox_op_east.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox_op_east.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_op_east.TabIndex = 10
        Me.TextBox_op_east.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_op_north
        '
        Me.TextBox_op_north.AcceptsReturn = True
        Me.TextBox_op_north.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_op_north.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox_op_north.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_op_north.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_op_north.Location = New System.Drawing.Point(505, 44)
        Me.TextBox_op_north.MaxLength = 0
        Me.TextBox_op_north.Name = "TextBox_op_north"
        Me.TextBox_op_north.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox_op_north.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_op_north.TabIndex = 12
        Me.TextBox_op_north.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_op_rl
        '
        Me.TextBox_op_rl.AcceptsReturn = True
        Me.TextBox_op_rl.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_op_rl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox_op_rl.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_op_rl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_op_rl.Location = New System.Drawing.Point(505, 68)
        Me.TextBox_op_rl.MaxLength = 0
        Me.TextBox_op_rl.Name = "TextBox_op_rl"
        Me.TextBox_op_rl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox_op_rl.Size = New System.Drawing.Size(120, 22)
        Me.TextBox_op_rl.TabIndex = 14
        Me.TextBox_op_rl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_op_code
        '
        Me.TextBox_op_code.AcceptsReturn = True
        Me.TextBox_op_code.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_op_code.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox_op_code.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_op_code.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox_op_code.Location = New System.Drawing.Point(106, 40)
        Me.TextBox_op_code.MaxLength = 0
        Me.TextBox_op_code.Name = "TextBox_op_code"
        Me.TextBox_op_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox_op_code.Size = New System.Drawing.Size(135, 22)
        Me.TextBox_op_code.TabIndex = 8
        Me.TextBox_op_code.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cb_op_ok
        '
        Me.cb_op_ok.BackColor = System.Drawing.SystemColors.Control
        Me.cb_op_ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_op_ok.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_op_ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_op_ok.Location = New System.Drawing.Point(631, 48)
        Me.cb_op_ok.Name = "cb_op_ok"
        Me.cb_op_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_op_ok.Size = New System.Drawing.Size(72, 34)
        Me.cb_op_ok.TabIndex = 16
        Me.cb_op_ok.Text = "Accept"
        Me.cb_op_ok.UseVisualStyleBackColor = False
        '
        'oc_pt_cancel
        '
        Me.oc_pt_cancel.BackColor = System.Drawing.SystemColors.Control
        Me.oc_pt_cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.oc_pt_cancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_pt_cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.oc_pt_cancel.Location = New System.Drawing.Point(454, 86)
        Me.oc_pt_cancel.Name = "oc_pt_cancel"
        Me.oc_pt_cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.oc_pt_cancel.Size = New System.Drawing.Size(72, 22)
        Me.oc_pt_cancel.TabIndex = 5
        Me.oc_pt_cancel.Text = "Cancel"
        Me.oc_pt_cancel.UseVisualStyleBackColor = False
        '
        'lab_attributes
        '
        Me.lab_attributes.BackColor = System.Drawing.SystemColors.Control
        Me.lab_attributes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_attributes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_attributes.Location = New System.Drawing.Point(8, 88)
        Me.lab_attributes.Name = "lab_attributes"
        Me.lab_attributes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_attributes.Size = New System.Drawing.Size(81, 17)
        Me.lab_attributes.TabIndex = 103
        Me.lab_attributes.Text = "Attributes"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(272, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(176, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Easting"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(272, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(184, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Northing"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(272, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(201, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Level"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(88, 24)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Point Num"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(56, 24)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Code"
        '
        'CMD_DIFFERENT_FILE
        '
        Me.CMD_DIFFERENT_FILE.Name = "CMD_DIFFERENT_FILE"
        Me.CMD_DIFFERENT_FILE.Size = New System.Drawing.Size(249, 22)
        Me.CMD_DIFFERENT_FILE.Text = "Select Different File"
        '
        'cmd_selectcontrol
        '
        Me.cmd_selectcontrol.Name = "cmd_selectcontrol"
        Me.cmd_selectcontrol.Size = New System.Drawing.Size(249, 22)
        Me.cmd_selectcontrol.Text = "Select Control File"
        '
        'cmd_appendrw5file
        '
        Me.cmd_appendrw5file.Name = "cmd_appendrw5file"
        Me.cmd_appendrw5file.Size = New System.Drawing.Size(249, 22)
        Me.cmd_appendrw5file.Text = "Append RW5 File"
        '
        'cmd_collate
        '
        Me.cmd_collate.Name = "cmd_collate"
        Me.cmd_collate.Size = New System.Drawing.Size(249, 22)
        Me.cmd_collate.Text = "Collate Control"
        '
        'collateshots
        '
        Me.collateshots.Name = "collateshots"
        Me.collateshots.Size = New System.Drawing.Size(249, 22)
        Me.collateshots.Text = "Collate Multiple Shots to Stations"
        '
        'cmd_acadcontrol
        '
        Me.cmd_acadcontrol.Name = "cmd_acadcontrol"
        Me.cmd_acadcontrol.Size = New System.Drawing.Size(249, 22)
        Me.cmd_acadcontrol.Text = "Get Control from Autocad"
        '
        'cb_replacenumcodes
        '
        Me.cb_replacenumcodes.Name = "cb_replacenumcodes"
        Me.cb_replacenumcodes.Size = New System.Drawing.Size(249, 22)
        Me.cb_replacenumcodes.Text = "Replace Numeric"
        '
        'space_Renamed
        '
        Me.space_Renamed.Name = "space_Renamed"
        Me.space_Renamed.Size = New System.Drawing.Size(249, 22)
        Me.space_Renamed.Text = "-----------"
        '
        'resection
        '
        Me.resection.Name = "resection"
        Me.resection.Size = New System.Drawing.Size(249, 22)
        Me.resection.Text = "Resection"
        '
        'spaceremover
        '
        Me.spaceremover.Name = "spaceremover"
        Me.spaceremover.Size = New System.Drawing.Size(249, 22)
        Me.spaceremover.Text = "Space Remover"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem1.Text = "Select Different File"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem2.Text = "Select Control File"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem3.Text = "Append RW5 File"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem4.Text = "Collate Control"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem5.Text = "Collate Multiple Shots to Stations"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem6.Text = "Get Control from Autocad"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem7.Text = "Replace Numeric"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem8.Text = "-----------"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem9.Text = "Resection"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem10.Text = "Space Remover"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem11.Text = "Select Different File"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem12.Text = "Select Control File"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem13.Text = "Append RW5 File"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem14.Text = "Collate Control"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem15.Text = "Collate Multiple Shots to Stations"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem16.Text = "Get Control from Autocad"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem17.Text = "Replace Numeric"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem18.Text = "-----------"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem19.Text = "Resection"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem20.Text = "Space Remover"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.controloptions})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1044, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'controloptions
        '
        Me.controloptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem21, Me.ToolStripMenuItem22, Me.ToolStripMenuItem23, Me.ToolStripMenuItem24, Me.ToolStripMenuItem25, Me.ToolStripMenuItem26, Me.ToolStripMenuItem27, Me.ToolStripMenuItem28, Me.TraverseAdjustmentToolStripMenuItem, Me.ToolStripMenuItem29, Me.ToolStripMenuItem30, Me.LeicaCodeFixToolStripMenuItem})
        Me.controloptions.Name = "controloptions"
        Me.controloptions.Size = New System.Drawing.Size(104, 20)
        Me.controloptions.Text = "Control Options"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem21.Text = "Select Different File"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem22.Text = "Select Control File"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem23.Text = "Append RW5 File"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem24.Text = "Collate Control"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem25.Text = "Collate Multiple Shots to Stations"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem26.Text = "Get Control from Autocad"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem27.Text = "Replace Numeric"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem28.Text = "-----------"
        '
        'TraverseAdjustmentToolStripMenuItem
        '
        Me.TraverseAdjustmentToolStripMenuItem.Name = "TraverseAdjustmentToolStripMenuItem"
        Me.TraverseAdjustmentToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.TraverseAdjustmentToolStripMenuItem.Text = "Traverse Adjustment"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem29.Text = "Resection"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(249, 22)
        Me.ToolStripMenuItem30.Text = "Space Remover"
        '
        'LeicaCodeFixToolStripMenuItem
        '
        Me.LeicaCodeFixToolStripMenuItem.Name = "LeicaCodeFixToolStripMenuItem"
        Me.LeicaCodeFixToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.LeicaCodeFixToolStripMenuItem.Text = "Leica Code Fix"
        '
        'CD_OPENFILE
        '
        Me.CD_OPENFILE.FileName = "OpenFileDialog1"
        '
        'cd_newrw5Save
        '
        Me.cd_newrw5Save.DefaultExt = "RW5"
        Me.cd_newrw5Save.FileName = "*.RW5"
        Me.cd_newrw5Save.Filter = "RW5 files|*.rw5"
        Me.cd_newrw5Save.Title = "RW5 Filename"
        '
        'cd_saveasrw5Save
        '
        Me.cd_saveasrw5Save.DefaultExt = "RW5"
        Me.cd_saveasrw5Save.FileName = "*.RW5"
        Me.cd_saveasrw5Save.Title = "Saveas RW5 Filename"
        '
        'cd_selectcontrolSave
        '
        Me.cd_selectcontrolSave.Title = "Select Control File"
        '
        'CheckBox_collate_obs
        '
        Me.CheckBox_collate_obs.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox_collate_obs.Checked = True
        Me.CheckBox_collate_obs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_collate_obs.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox_collate_obs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox_collate_obs.Location = New System.Drawing.Point(322, 5)
        Me.CheckBox_collate_obs.Name = "CheckBox_collate_obs"
        Me.CheckBox_collate_obs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox_collate_obs.Size = New System.Drawing.Size(178, 25)
        Me.CheckBox_collate_obs.TabIndex = 121
        Me.CheckBox_collate_obs.Text = "Collate Observations"
        Me.CheckBox_collate_obs.UseVisualStyleBackColor = False
        '
        'FORM_COORDINATES
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1044, 893)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.frm_checkreplacement)
        Me.Controls.Add(Me.Frame_note)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.FRM_SEARCHREP)
        Me.Controls.Add(Me.Options)
        Me.Controls.Add(Me.fr_prismcorr)
        Me.Controls.Add(Me.Frame_ss)
        Me.Controls.Add(Me.Frame_occpt)
        Me.Controls.Add(Me.ADDSURVEY)
        Me.Controls.Add(Me.Frame_th)
        Me.Controls.Add(Me.Frame_bs)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FORM_COORDINATES"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stringer Connect - Coordinates Page"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.resectionbox.ResumeLayout(False)
        CType(Me.listrecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.list_error, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.list_coords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Frame_note.ResumeLayout(False)
        Me.Frame_note.PerformLayout()
        Me.frm_checkreplacement.ResumeLayout(False)
        Me.frm_checkreplacement.PerformLayout()
        Me.Frame_bs.ResumeLayout(False)
        Me.Frame_bs.PerformLayout()
        Me.fr_prismcorr.ResumeLayout(False)
        Me.fr_prismcorr.PerformLayout()
        Me.ADDSURVEY.ResumeLayout(False)
        Me.Frame_th.ResumeLayout(False)
        Me.Frame_th.PerformLayout()
        Me.Options.ResumeLayout(False)
        Me.Frame_ss.ResumeLayout(False)
        Me.Frame_ss.PerformLayout()
        Me.FRM_SEARCHREP.ResumeLayout(False)
        Me.FRM_SEARCHREP.PerformLayout()
        Me.Frame_occpt.ResumeLayout(False)
        Me.Frame_occpt.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class STRINGERX
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents keyfilepath As System.Windows.Forms.Label
    Public WithEvents lb_commands As System.Windows.Forms.ListBox
    Public WithEvents CB_LINES As System.Windows.Forms.Button
    Public WithEvents tb_cmd_descr As System.Windows.Forms.TextBox
    Public WithEvents co_LIST As System.Windows.Forms.ComboBox
    Public WithEvents lb1 As System.Windows.Forms.Label
    Public WithEvents lb2 As System.Windows.Forms.Label
    Public WithEvents lb3 As System.Windows.Forms.Label
    Public WithEvents lb4 As System.Windows.Forms.Label
    Public WithEvents lb5 As System.Windows.Forms.Label
    Public WithEvents cm_delline As System.Windows.Forms.Button
    Public WithEvents cm_addline As System.Windows.Forms.Button
    Public WithEvents cm_linesave As System.Windows.Forms.Button
    Public WithEvents LB1T As System.Windows.Forms.Label
    Public WithEvents LB2T As System.Windows.Forms.Label
    Public WithEvents LB3T As System.Windows.Forms.Label
    Public WithEvents LB4T As System.Windows.Forms.Label
    Public WithEvents LB5T As System.Windows.Forms.Label
    Public WithEvents fr_LTsettings As System.Windows.Forms.GroupBox
    Public WithEvents cb_text As System.Windows.Forms.Button
    Public WithEvents cb_textentry As System.Windows.Forms.Button
    Public WithEvents co_text As System.Windows.Forms.ComboBox
    Public WithEvents lbt1 As System.Windows.Forms.Label
    Public WithEvents lbt2 As System.Windows.Forms.Label
    Public WithEvents lbt3 As System.Windows.Forms.Label
    Public WithEvents Lbtl4 As System.Windows.Forms.Label
    Public WithEvents Lbtl5 As System.Windows.Forms.Label
    Public WithEvents lbt6 As System.Windows.Forms.Label
    Public WithEvents Lbt7 As System.Windows.Forms.Label
    Public WithEvents cm_addtext As System.Windows.Forms.Button
    Public WithEvents cm_deltext As System.Windows.Forms.Button
    Public WithEvents cm_textsave As System.Windows.Forms.Button
    Public WithEvents LBTT1 As System.Windows.Forms.Label
    Public WithEvents LBTT5 As System.Windows.Forms.Label
    Public WithEvents LBTT2 As System.Windows.Forms.Label
    Public WithEvents LBTT4 As System.Windows.Forms.Label
    Public WithEvents LBTT3 As System.Windows.Forms.Label
    Public WithEvents LBTT6 As System.Windows.Forms.Label
    Public WithEvents LBTT7 As System.Windows.Forms.Label
    Public WithEvents fr_textsettings As System.Windows.Forms.GroupBox
    Public WithEvents lb_prompt As System.Windows.Forms.Label
    Public WithEvents tb_newlt As System.Windows.Forms.TextBox
    Public WithEvents TB_NEWTS As System.Windows.Forms.TextBox
    Public WithEvents LB_PRETEXT As System.Windows.Forms.ListBox
    Public WithEvents CB_SAVEPRETEXT As System.Windows.Forms.Button
    Public WithEvents TB_PRETEXT As System.Windows.Forms.TextBox
    Public WithEvents CB_ADDPRETEXT As System.Windows.Forms.Button
    Public WithEvents FR_PRETEXT As System.Windows.Forms.GroupBox
    Public WithEvents LB_STRINGERSA As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(STRINGERX))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.keyfilepath = New System.Windows.Forms.Label()
        Me.lb_commands = New System.Windows.Forms.ListBox()
        Me.CB_LINES = New System.Windows.Forms.Button()
        Me.tb_cmd_descr = New System.Windows.Forms.TextBox()
        Me.fr_LTsettings = New System.Windows.Forms.GroupBox()
        Me.co_LIST = New System.Windows.Forms.ComboBox()
        Me.lb1 = New System.Windows.Forms.Label()
        Me.lb2 = New System.Windows.Forms.Label()
        Me.lb3 = New System.Windows.Forms.Label()
        Me.lb4 = New System.Windows.Forms.Label()
        Me.lb5 = New System.Windows.Forms.Label()
        Me.cm_delline = New System.Windows.Forms.Button()
        Me.cm_addline = New System.Windows.Forms.Button()
        Me.cm_linesave = New System.Windows.Forms.Button()
        Me.LB1T = New System.Windows.Forms.Label()
        Me.LB2T = New System.Windows.Forms.Label()
        Me.LB3T = New System.Windows.Forms.Label()
        Me.LB4T = New System.Windows.Forms.Label()
        Me.LB5T = New System.Windows.Forms.Label()
        Me.cb_text = New System.Windows.Forms.Button()
        Me.cb_textentry = New System.Windows.Forms.Button()
        Me.fr_textsettings = New System.Windows.Forms.GroupBox()
        Me.co_text = New System.Windows.Forms.ComboBox()
        Me.lbt1 = New System.Windows.Forms.Label()
        Me.lbt2 = New System.Windows.Forms.Label()
        Me.lbt3 = New System.Windows.Forms.Label()
        Me.Lbtl4 = New System.Windows.Forms.Label()
        Me.Lbtl5 = New System.Windows.Forms.Label()
        Me.lbt6 = New System.Windows.Forms.Label()
        Me.Lbt7 = New System.Windows.Forms.Label()
        Me.cm_addtext = New System.Windows.Forms.Button()
        Me.cm_deltext = New System.Windows.Forms.Button()
        Me.cm_textsave = New System.Windows.Forms.Button()
        Me.LBTT1 = New System.Windows.Forms.Label()
        Me.LBTT5 = New System.Windows.Forms.Label()
        Me.LBTT2 = New System.Windows.Forms.Label()
        Me.LBTT4 = New System.Windows.Forms.Label()
        Me.LBTT3 = New System.Windows.Forms.Label()
        Me.LBTT6 = New System.Windows.Forms.Label()
        Me.LBTT7 = New System.Windows.Forms.Label()
        Me.lb_prompt = New System.Windows.Forms.Label()
        Me.tb_newlt = New System.Windows.Forms.TextBox()
        Me.TB_NEWTS = New System.Windows.Forms.TextBox()
        Me.FR_PRETEXT = New System.Windows.Forms.GroupBox()
        Me.LB_PRETEXT = New System.Windows.Forms.ListBox()
        Me.CB_SAVEPRETEXT = New System.Windows.Forms.Button()
        Me.TB_PRETEXT = New System.Windows.Forms.TextBox()
        Me.CB_ADDPRETEXT = New System.Windows.Forms.Button()
        Me.LB_STRINGERSA = New System.Windows.Forms.Label()
        Me.fr_LTsettings.SuspendLayout()
        Me.fr_textsettings.SuspendLayout()
        Me.FR_PRETEXT.SuspendLayout()
        Me.SuspendLayout()
        '
        'keyfilepath
        '
        Me.keyfilepath.BackColor = System.Drawing.SystemColors.Control
        Me.keyfilepath.Cursor = System.Windows.Forms.Cursors.Default
        Me.keyfilepath.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.keyfilepath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.keyfilepath.Location = New System.Drawing.Point(8, 8)
        Me.keyfilepath.Name = "keyfilepath"
        Me.keyfilepath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.keyfilepath.Size = New System.Drawing.Size(480, 24)
        Me.keyfilepath.TabIndex = 0
        '
        'lb_commands
        '
        Me.lb_commands.BackColor = System.Drawing.SystemColors.Window
        Me.lb_commands.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_commands.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_commands.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lb_commands.ItemHeight = 16
        Me.lb_commands.Location = New System.Drawing.Point(8, 37)
        Me.lb_commands.Name = "lb_commands"
        Me.lb_commands.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_commands.Size = New System.Drawing.Size(104, 324)
        Me.lb_commands.TabIndex = 1
        '
        'CB_LINES
        '
        Me.CB_LINES.BackColor = System.Drawing.SystemColors.Control
        Me.CB_LINES.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_LINES.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_LINES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_LINES.Location = New System.Drawing.Point(136, 128)
        Me.CB_LINES.Name = "CB_LINES"
        Me.CB_LINES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_LINES.Size = New System.Drawing.Size(98, 32)
        Me.CB_LINES.TabIndex = 2
        Me.CB_LINES.Text = "Line Settings"
        Me.CB_LINES.UseVisualStyleBackColor = False
        '
        'tb_cmd_descr
        '
        Me.tb_cmd_descr.AcceptsReturn = True
        Me.tb_cmd_descr.BackColor = System.Drawing.SystemColors.Control
        Me.tb_cmd_descr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_cmd_descr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_cmd_descr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_cmd_descr.Location = New System.Drawing.Point(136, 39)
        Me.tb_cmd_descr.MaxLength = 0
        Me.tb_cmd_descr.Multiline = True
        Me.tb_cmd_descr.Name = "tb_cmd_descr"
        Me.tb_cmd_descr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_cmd_descr.Size = New System.Drawing.Size(614, 73)
        Me.tb_cmd_descr.TabIndex = 3
        '
        'fr_LTsettings
        '
        Me.fr_LTsettings.BackColor = System.Drawing.SystemColors.Control
        Me.fr_LTsettings.Controls.Add(Me.co_LIST)
        Me.fr_LTsettings.Controls.Add(Me.lb1)
        Me.fr_LTsettings.Controls.Add(Me.lb2)
        Me.fr_LTsettings.Controls.Add(Me.lb3)
        Me.fr_LTsettings.Controls.Add(Me.lb4)
        Me.fr_LTsettings.Controls.Add(Me.lb5)
        Me.fr_LTsettings.Controls.Add(Me.cm_delline)
        Me.fr_LTsettings.Controls.Add(Me.cm_addline)
        Me.fr_LTsettings.Controls.Add(Me.cm_linesave)
        Me.fr_LTsettings.Controls.Add(Me.LB1T)
        Me.fr_LTsettings.Controls.Add(Me.LB2T)
        Me.fr_LTsettings.Controls.Add(Me.LB3T)
        Me.fr_LTsettings.Controls.Add(Me.LB4T)
        Me.fr_LTsettings.Controls.Add(Me.LB5T)
        Me.fr_LTsettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fr_LTsettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fr_LTsettings.Location = New System.Drawing.Point(240, 120)
        Me.fr_LTsettings.Name = "fr_LTsettings"
        Me.fr_LTsettings.Padding = New System.Windows.Forms.Padding(0)
        Me.fr_LTsettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fr_LTsettings.Size = New System.Drawing.Size(510, 192)
        Me.fr_LTsettings.TabIndex = 4
        Me.fr_LTsettings.TabStop = False
        Me.fr_LTsettings.Text = "Line Type Settings"
        Me.fr_LTsettings.Visible = False
        '
        'co_LIST
        '
        Me.co_LIST.BackColor = System.Drawing.SystemColors.Window
        Me.co_LIST.Cursor = System.Windows.Forms.Cursors.Default
        Me.co_LIST.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.co_LIST.ForeColor = System.Drawing.SystemColors.WindowText
        Me.co_LIST.Location = New System.Drawing.Point(10, 24)
        Me.co_LIST.Name = "co_LIST"
        Me.co_LIST.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.co_LIST.Size = New System.Drawing.Size(136, 24)
        Me.co_LIST.TabIndex = 0
        '
        'lb1
        '
        Me.lb1.BackColor = System.Drawing.SystemColors.Control
        Me.lb1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb1.Location = New System.Drawing.Point(170, 24)
        Me.lb1.Name = "lb1"
        Me.lb1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb1.Size = New System.Drawing.Size(137, 16)
        Me.lb1.TabIndex = 1
        Me.lb1.Text = "Line Type"
        Me.lb1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb2
        '
        Me.lb2.BackColor = System.Drawing.SystemColors.Control
        Me.lb2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb2.Location = New System.Drawing.Point(186, 56)
        Me.lb2.Name = "lb2"
        Me.lb2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb2.Size = New System.Drawing.Size(121, 16)
        Me.lb2.TabIndex = 2
        Me.lb2.Text = "Layer"
        Me.lb2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb3
        '
        Me.lb3.BackColor = System.Drawing.SystemColors.Control
        Me.lb3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb3.Location = New System.Drawing.Point(162, 88)
        Me.lb3.Name = "lb3"
        Me.lb3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb3.Size = New System.Drawing.Size(145, 16)
        Me.lb3.TabIndex = 3
        Me.lb3.Text = "Line Colour"
        Me.lb3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb4
        '
        Me.lb4.BackColor = System.Drawing.SystemColors.Control
        Me.lb4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb4.Location = New System.Drawing.Point(162, 152)
        Me.lb4.Name = "lb4"
        Me.lb4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb4.Size = New System.Drawing.Size(145, 16)
        Me.lb4.TabIndex = 4
        Me.lb4.Text = "Layer Colour"
        Me.lb4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb5
        '
        Me.lb5.BackColor = System.Drawing.SystemColors.Control
        Me.lb5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lb5.Location = New System.Drawing.Point(154, 120)
        Me.lb5.Name = "lb5"
        Me.lb5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb5.Size = New System.Drawing.Size(153, 16)
        Me.lb5.TabIndex = 5
        Me.lb5.Text = "Layer Linetype"
        Me.lb5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cm_delline
        '
        Me.cm_delline.BackColor = System.Drawing.SystemColors.Control
        Me.cm_delline.Cursor = System.Windows.Forms.Cursors.Default
        Me.cm_delline.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm_delline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cm_delline.Location = New System.Drawing.Point(90, 56)
        Me.cm_delline.Name = "cm_delline"
        Me.cm_delline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cm_delline.Size = New System.Drawing.Size(56, 24)
        Me.cm_delline.TabIndex = 6
        Me.cm_delline.Text = "Del"
        Me.cm_delline.UseVisualStyleBackColor = False
        '
        'cm_addline
        '
        Me.cm_addline.BackColor = System.Drawing.SystemColors.Control
        Me.cm_addline.Cursor = System.Windows.Forms.Cursors.Default
        Me.cm_addline.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm_addline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cm_addline.Location = New System.Drawing.Point(10, 56)
        Me.cm_addline.Name = "cm_addline"
        Me.cm_addline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cm_addline.Size = New System.Drawing.Size(56, 24)
        Me.cm_addline.TabIndex = 7
        Me.cm_addline.Text = "Add"
        Me.cm_addline.UseVisualStyleBackColor = False
        '
        'cm_linesave
        '
        Me.cm_linesave.BackColor = System.Drawing.SystemColors.Control
        Me.cm_linesave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cm_linesave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm_linesave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cm_linesave.Location = New System.Drawing.Point(10, 88)
        Me.cm_linesave.Name = "cm_linesave"
        Me.cm_linesave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cm_linesave.Size = New System.Drawing.Size(136, 24)
        Me.cm_linesave.TabIndex = 8
        Me.cm_linesave.Text = "Save Changes"
        Me.cm_linesave.UseVisualStyleBackColor = False
        '
        'LB1T
        '
        Me.LB1T.BackColor = System.Drawing.SystemColors.Control
        Me.LB1T.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB1T.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB1T.Location = New System.Drawing.Point(361, 24)
        Me.LB1T.Name = "LB1T"
        Me.LB1T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB1T.Size = New System.Drawing.Size(136, 19)
        Me.LB1T.TabIndex = 9
        Me.LB1T.Text = "Label1"
        Me.LB1T.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LB2T
        '
        Me.LB2T.BackColor = System.Drawing.SystemColors.Control
        Me.LB2T.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB2T.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB2T.Location = New System.Drawing.Point(361, 56)
        Me.LB2T.Name = "LB2T"
        Me.LB2T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB2T.Size = New System.Drawing.Size(136, 19)
        Me.LB2T.TabIndex = 10
        Me.LB2T.Text = "Label1"
        Me.LB2T.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LB3T
        '
        Me.LB3T.BackColor = System.Drawing.SystemColors.Control
        Me.LB3T.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB3T.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB3T.Location = New System.Drawing.Point(361, 88)
        Me.LB3T.Name = "LB3T"
        Me.LB3T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB3T.Size = New System.Drawing.Size(136, 19)
        Me.LB3T.TabIndex = 11
        Me.LB3T.Text = "Label1"
        Me.LB3T.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LB4T
        '
        Me.LB4T.BackColor = System.Drawing.SystemColors.Control
        Me.LB4T.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB4T.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB4T.Location = New System.Drawing.Point(361, 120)
        Me.LB4T.Name = "LB4T"
        Me.LB4T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB4T.Size = New System.Drawing.Size(136, 19)
        Me.LB4T.TabIndex = 12
        Me.LB4T.Text = "Label1"
        Me.LB4T.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LB5T
        '
        Me.LB5T.BackColor = System.Drawing.SystemColors.Control
        Me.LB5T.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB5T.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB5T.Location = New System.Drawing.Point(361, 152)
        Me.LB5T.Name = "LB5T"
        Me.LB5T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB5T.Size = New System.Drawing.Size(136, 19)
        Me.LB5T.TabIndex = 13
        Me.LB5T.Text = "Label1"
        Me.LB5T.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cb_text
        '
        Me.cb_text.BackColor = System.Drawing.SystemColors.Control
        Me.cb_text.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_text.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_text.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_text.Location = New System.Drawing.Point(136, 176)
        Me.cb_text.Name = "cb_text"
        Me.cb_text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_text.Size = New System.Drawing.Size(98, 32)
        Me.cb_text.TabIndex = 5
        Me.cb_text.Text = "Text Settings"
        Me.cb_text.UseVisualStyleBackColor = False
        '
        'cb_textentry
        '
        Me.cb_textentry.BackColor = System.Drawing.SystemColors.Control
        Me.cb_textentry.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_textentry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_textentry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_textentry.Location = New System.Drawing.Point(136, 224)
        Me.cb_textentry.Name = "cb_textentry"
        Me.cb_textentry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_textentry.Size = New System.Drawing.Size(98, 48)
        Me.cb_textentry.TabIndex = 6
        Me.cb_textentry.Text = "Pre-entered Text"
        Me.cb_textentry.UseVisualStyleBackColor = False
        '
        'fr_textsettings
        '
        Me.fr_textsettings.BackColor = System.Drawing.SystemColors.Control
        Me.fr_textsettings.Controls.Add(Me.co_text)
        Me.fr_textsettings.Controls.Add(Me.lbt1)
        Me.fr_textsettings.Controls.Add(Me.lbt2)
        Me.fr_textsettings.Controls.Add(Me.lbt3)
        Me.fr_textsettings.Controls.Add(Me.Lbtl4)
        Me.fr_textsettings.Controls.Add(Me.Lbtl5)
        Me.fr_textsettings.Controls.Add(Me.lbt6)
        Me.fr_textsettings.Controls.Add(Me.Lbt7)
        Me.fr_textsettings.Controls.Add(Me.cm_addtext)
        Me.fr_textsettings.Controls.Add(Me.cm_deltext)
        Me.fr_textsettings.Controls.Add(Me.cm_textsave)
        Me.fr_textsettings.Controls.Add(Me.LBTT1)
        Me.fr_textsettings.Controls.Add(Me.LBTT5)
        Me.fr_textsettings.Controls.Add(Me.LBTT2)
        Me.fr_textsettings.Controls.Add(Me.LBTT4)
        Me.fr_textsettings.Controls.Add(Me.LBTT3)
        Me.fr_textsettings.Controls.Add(Me.LBTT6)
        Me.fr_textsettings.Controls.Add(Me.LBTT7)
        Me.fr_textsettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fr_textsettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fr_textsettings.Location = New System.Drawing.Point(240, 344)
        Me.fr_textsettings.Name = "fr_textsettings"
        Me.fr_textsettings.Padding = New System.Windows.Forms.Padding(0)
        Me.fr_textsettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fr_textsettings.Size = New System.Drawing.Size(400, 192)
        Me.fr_textsettings.TabIndex = 7
        Me.fr_textsettings.TabStop = False
        Me.fr_textsettings.Text = "Text Style Settings"
        Me.fr_textsettings.Visible = False
        '
        'co_text
        '
        Me.co_text.BackColor = System.Drawing.SystemColors.Window
        Me.co_text.Cursor = System.Windows.Forms.Cursors.Default
        Me.co_text.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.co_text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.co_text.Location = New System.Drawing.Point(10, 24)
        Me.co_text.Name = "co_text"
        Me.co_text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.co_text.Size = New System.Drawing.Size(136, 24)
        Me.co_text.TabIndex = 0
        '
        'lbt1
        '
        Me.lbt1.BackColor = System.Drawing.SystemColors.Control
        Me.lbt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt1.Location = New System.Drawing.Point(186, 24)
        Me.lbt1.Name = "lbt1"
        Me.lbt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt1.Size = New System.Drawing.Size(40, 16)
        Me.lbt1.TabIndex = 1
        Me.lbt1.Text = "Style"
        Me.lbt1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbt2
        '
        Me.lbt2.BackColor = System.Drawing.SystemColors.Control
        Me.lbt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt2.Location = New System.Drawing.Point(186, 88)
        Me.lbt2.Name = "lbt2"
        Me.lbt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt2.Size = New System.Drawing.Size(40, 16)
        Me.lbt2.TabIndex = 2
        Me.lbt2.Text = "Layer"
        Me.lbt2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbt3
        '
        Me.lbt3.BackColor = System.Drawing.SystemColors.Control
        Me.lbt3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt3.Location = New System.Drawing.Point(10, 152)
        Me.lbt3.Name = "lbt3"
        Me.lbt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt3.Size = New System.Drawing.Size(40, 16)
        Me.lbt3.TabIndex = 3
        Me.lbt3.Text = "Height"
        Me.lbt3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbtl4
        '
        Me.Lbtl4.BackColor = System.Drawing.SystemColors.Control
        Me.Lbtl4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbtl4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbtl4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbtl4.Location = New System.Drawing.Point(186, 121)
        Me.Lbtl4.Name = "Lbtl4"
        Me.Lbtl4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbtl4.Size = New System.Drawing.Size(40, 16)
        Me.Lbtl4.TabIndex = 4
        Me.Lbtl4.Text = "Colour"
        Me.Lbtl4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbtl5
        '
        Me.Lbtl5.BackColor = System.Drawing.SystemColors.Control
        Me.Lbtl5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbtl5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbtl5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbtl5.Location = New System.Drawing.Point(186, 56)
        Me.Lbtl5.Name = "Lbtl5"
        Me.Lbtl5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbtl5.Size = New System.Drawing.Size(40, 16)
        Me.Lbtl5.TabIndex = 7
        Me.Lbtl5.Text = "Font"
        Me.Lbtl5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbt6
        '
        Me.lbt6.BackColor = System.Drawing.SystemColors.Control
        Me.lbt6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt6.Location = New System.Drawing.Point(138, 152)
        Me.lbt6.Name = "lbt6"
        Me.lbt6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt6.Size = New System.Drawing.Size(40, 16)
        Me.lbt6.TabIndex = 5
        Me.lbt6.Text = "Oblique"
        Me.lbt6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbt7
        '
        Me.Lbt7.BackColor = System.Drawing.SystemColors.Control
        Me.Lbt7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbt7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbt7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbt7.Location = New System.Drawing.Point(290, 152)
        Me.Lbt7.Name = "Lbt7"
        Me.Lbt7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbt7.Size = New System.Drawing.Size(32, 16)
        Me.Lbt7.TabIndex = 6
        Me.Lbt7.Text = "Width"
        Me.Lbt7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cm_addtext
        '
        Me.cm_addtext.BackColor = System.Drawing.SystemColors.Control
        Me.cm_addtext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cm_addtext.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm_addtext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cm_addtext.Location = New System.Drawing.Point(10, 56)
        Me.cm_addtext.Name = "cm_addtext"
        Me.cm_addtext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cm_addtext.Size = New System.Drawing.Size(56, 24)
        Me.cm_addtext.TabIndex = 8
        Me.cm_addtext.Text = "Add"
        Me.cm_addtext.UseVisualStyleBackColor = False
        '
        'cm_deltext
        '
        Me.cm_deltext.BackColor = System.Drawing.SystemColors.Control
        Me.cm_deltext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cm_deltext.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm_deltext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cm_deltext.Location = New System.Drawing.Point(90, 56)
        Me.cm_deltext.Name = "cm_deltext"
        Me.cm_deltext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cm_deltext.Size = New System.Drawing.Size(56, 24)
        Me.cm_deltext.TabIndex = 9
        Me.cm_deltext.Text = "Delete"
        Me.cm_deltext.UseVisualStyleBackColor = False
        '
        'cm_textsave
        '
        Me.cm_textsave.BackColor = System.Drawing.SystemColors.Control
        Me.cm_textsave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cm_textsave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm_textsave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cm_textsave.Location = New System.Drawing.Point(10, 88)
        Me.cm_textsave.Name = "cm_textsave"
        Me.cm_textsave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cm_textsave.Size = New System.Drawing.Size(96, 32)
        Me.cm_textsave.TabIndex = 10
        Me.cm_textsave.Text = "Save Changes"
        Me.cm_textsave.UseVisualStyleBackColor = False
        '
        'LBTT1
        '
        Me.LBTT1.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT1.Location = New System.Drawing.Point(250, 24)
        Me.LBTT1.Name = "LBTT1"
        Me.LBTT1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT1.Size = New System.Drawing.Size(136, 24)
        Me.LBTT1.TabIndex = 11
        Me.LBTT1.Text = "Label1"
        Me.LBTT1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT5
        '
        Me.LBTT5.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT5.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT5.Location = New System.Drawing.Point(250, 56)
        Me.LBTT5.Name = "LBTT5"
        Me.LBTT5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT5.Size = New System.Drawing.Size(136, 24)
        Me.LBTT5.TabIndex = 12
        Me.LBTT5.Text = "Label1"
        Me.LBTT5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT2
        '
        Me.LBTT2.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT2.Location = New System.Drawing.Point(250, 88)
        Me.LBTT2.Name = "LBTT2"
        Me.LBTT2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT2.Size = New System.Drawing.Size(136, 24)
        Me.LBTT2.TabIndex = 13
        Me.LBTT2.Text = "Label1"
        Me.LBTT2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT4
        '
        Me.LBTT4.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT4.Location = New System.Drawing.Point(250, 120)
        Me.LBTT4.Name = "LBTT4"
        Me.LBTT4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT4.Size = New System.Drawing.Size(136, 24)
        Me.LBTT4.TabIndex = 14
        Me.LBTT4.Text = "Label1"
        Me.LBTT4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT3
        '
        Me.LBTT3.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT3.Location = New System.Drawing.Point(66, 152)
        Me.LBTT3.Name = "LBTT3"
        Me.LBTT3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT3.Size = New System.Drawing.Size(56, 24)
        Me.LBTT3.TabIndex = 15
        Me.LBTT3.Text = "Label1"
        Me.LBTT3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT6
        '
        Me.LBTT6.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT6.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT6.Location = New System.Drawing.Point(186, 152)
        Me.LBTT6.Name = "LBTT6"
        Me.LBTT6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT6.Size = New System.Drawing.Size(56, 24)
        Me.LBTT6.TabIndex = 16
        Me.LBTT6.Text = "Label1"
        Me.LBTT6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT7
        '
        Me.LBTT7.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT7.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT7.Location = New System.Drawing.Point(330, 152)
        Me.LBTT7.Name = "LBTT7"
        Me.LBTT7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT7.Size = New System.Drawing.Size(56, 24)
        Me.LBTT7.TabIndex = 17
        Me.LBTT7.Text = "Label1"
        Me.LBTT7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lb_prompt
        '
        Me.lb_prompt.BackColor = System.Drawing.SystemColors.Control
        Me.lb_prompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_prompt.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_prompt.Location = New System.Drawing.Point(136, 320)
        Me.lb_prompt.Name = "lb_prompt"
        Me.lb_prompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lb_prompt.Size = New System.Drawing.Size(136, 24)
        Me.lb_prompt.TabIndex = 8
        Me.lb_prompt.Text = "Enter Name"
        Me.lb_prompt.Visible = False
        '
        'tb_newlt
        '
        Me.tb_newlt.AcceptsReturn = True
        Me.tb_newlt.BackColor = System.Drawing.SystemColors.Window
        Me.tb_newlt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_newlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_newlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_newlt.Location = New System.Drawing.Point(272, 320)
        Me.tb_newlt.MaxLength = 0
        Me.tb_newlt.Name = "tb_newlt"
        Me.tb_newlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_newlt.Size = New System.Drawing.Size(144, 23)
        Me.tb_newlt.TabIndex = 9
        Me.tb_newlt.Visible = False
        '
        'TB_NEWTS
        '
        Me.TB_NEWTS.AcceptsReturn = True
        Me.TB_NEWTS.BackColor = System.Drawing.SystemColors.Window
        Me.TB_NEWTS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TB_NEWTS.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_NEWTS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TB_NEWTS.Location = New System.Drawing.Point(432, 320)
        Me.TB_NEWTS.MaxLength = 0
        Me.TB_NEWTS.Name = "TB_NEWTS"
        Me.TB_NEWTS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_NEWTS.Size = New System.Drawing.Size(144, 23)
        Me.TB_NEWTS.TabIndex = 10
        Me.TB_NEWTS.Visible = False
        '
        'FR_PRETEXT
        '
        Me.FR_PRETEXT.BackColor = System.Drawing.SystemColors.Control
        Me.FR_PRETEXT.Controls.Add(Me.LB_PRETEXT)
        Me.FR_PRETEXT.Controls.Add(Me.CB_SAVEPRETEXT)
        Me.FR_PRETEXT.Controls.Add(Me.TB_PRETEXT)
        Me.FR_PRETEXT.Controls.Add(Me.CB_ADDPRETEXT)
        Me.FR_PRETEXT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FR_PRETEXT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FR_PRETEXT.Location = New System.Drawing.Point(240, 440)
        Me.FR_PRETEXT.Name = "FR_PRETEXT"
        Me.FR_PRETEXT.Padding = New System.Windows.Forms.Padding(0)
        Me.FR_PRETEXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FR_PRETEXT.Size = New System.Drawing.Size(400, 192)
        Me.FR_PRETEXT.TabIndex = 11
        Me.FR_PRETEXT.TabStop = False
        Me.FR_PRETEXT.Text = "Pre Entered Text"
        Me.FR_PRETEXT.Visible = False
        '
        'LB_PRETEXT
        '
        Me.LB_PRETEXT.BackColor = System.Drawing.SystemColors.Window
        Me.LB_PRETEXT.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_PRETEXT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_PRETEXT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LB_PRETEXT.ItemHeight = 16
        Me.LB_PRETEXT.Location = New System.Drawing.Point(10, 16)
        Me.LB_PRETEXT.Name = "LB_PRETEXT"
        Me.LB_PRETEXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_PRETEXT.Size = New System.Drawing.Size(378, 100)
        Me.LB_PRETEXT.TabIndex = 0
        '
        'CB_SAVEPRETEXT
        '
        Me.CB_SAVEPRETEXT.BackColor = System.Drawing.SystemColors.Control
        Me.CB_SAVEPRETEXT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_SAVEPRETEXT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_SAVEPRETEXT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_SAVEPRETEXT.Location = New System.Drawing.Point(130, 160)
        Me.CB_SAVEPRETEXT.Name = "CB_SAVEPRETEXT"
        Me.CB_SAVEPRETEXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_SAVEPRETEXT.Size = New System.Drawing.Size(64, 24)
        Me.CB_SAVEPRETEXT.TabIndex = 1
        Me.CB_SAVEPRETEXT.Text = "SAVE"
        Me.CB_SAVEPRETEXT.UseVisualStyleBackColor = False
        '
        'TB_PRETEXT
        '
        Me.TB_PRETEXT.AcceptsReturn = True
        Me.TB_PRETEXT.BackColor = System.Drawing.SystemColors.Window
        Me.TB_PRETEXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TB_PRETEXT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_PRETEXT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TB_PRETEXT.Location = New System.Drawing.Point(10, 128)
        Me.TB_PRETEXT.MaxLength = 0
        Me.TB_PRETEXT.Name = "TB_PRETEXT"
        Me.TB_PRETEXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TB_PRETEXT.Size = New System.Drawing.Size(376, 23)
        Me.TB_PRETEXT.TabIndex = 2
        '
        'CB_ADDPRETEXT
        '
        Me.CB_ADDPRETEXT.BackColor = System.Drawing.SystemColors.Control
        Me.CB_ADDPRETEXT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_ADDPRETEXT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ADDPRETEXT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ADDPRETEXT.Location = New System.Drawing.Point(18, 160)
        Me.CB_ADDPRETEXT.Name = "CB_ADDPRETEXT"
        Me.CB_ADDPRETEXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_ADDPRETEXT.Size = New System.Drawing.Size(64, 24)
        Me.CB_ADDPRETEXT.TabIndex = 3
        Me.CB_ADDPRETEXT.Text = "ADD"
        Me.CB_ADDPRETEXT.UseVisualStyleBackColor = False
        '
        'LB_STRINGERSA
        '
        Me.LB_STRINGERSA.BackColor = System.Drawing.SystemColors.Control
        Me.LB_STRINGERSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_STRINGERSA.Font = New System.Drawing.Font("CityBlueprint", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.LB_STRINGERSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LB_STRINGERSA.Location = New System.Drawing.Point(598, 6)
        Me.LB_STRINGERSA.Name = "LB_STRINGERSA"
        Me.LB_STRINGERSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_STRINGERSA.Size = New System.Drawing.Size(152, 30)
        Me.LB_STRINGERSA.TabIndex = 12
        Me.LB_STRINGERSA.Text = "STRINGER SA"
        Me.LB_STRINGERSA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'STRINGERX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(767, 376)
        Me.Controls.Add(Me.keyfilepath)
        Me.Controls.Add(Me.lb_commands)
        Me.Controls.Add(Me.CB_LINES)
        Me.Controls.Add(Me.tb_cmd_descr)
        Me.Controls.Add(Me.fr_LTsettings)
        Me.Controls.Add(Me.cb_text)
        Me.Controls.Add(Me.cb_textentry)
        Me.Controls.Add(Me.fr_textsettings)
        Me.Controls.Add(Me.lb_prompt)
        Me.Controls.Add(Me.tb_newlt)
        Me.Controls.Add(Me.TB_NEWTS)
        Me.Controls.Add(Me.FR_PRETEXT)
        Me.Controls.Add(Me.LB_STRINGERSA)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "STRINGERX"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.fr_LTsettings.ResumeLayout(False)
        Me.fr_textsettings.ResumeLayout(False)
        Me.FR_PRETEXT.ResumeLayout(False)
        Me.FR_PRETEXT.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class

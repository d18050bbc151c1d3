<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FORM_LINESET_bylayer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FORM_LINESET_bylayer))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CB_ACCEPT_trav = New System.Windows.Forms.Button
        Me.cb_accept_side = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label_converted_distance = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CB_CANCEL = New System.Windows.Forms.Button
        Me.ComboBox_frompt = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tb_bearing = New System.Windows.Forms.TextBox
        Me.tb_distance = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox_descrip = New System.Windows.Forms.ComboBox
        Me.ComboBox_layers = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.text_elevation = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox_startnumber = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox_distancetype = New System.Windows.Forms.ComboBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox_drawline = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox_anglereference = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'CB_ACCEPT_trav
        '
        Me.CB_ACCEPT_trav.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ACCEPT_trav.BackColor = System.Drawing.SystemColors.Control
        Me.CB_ACCEPT_trav.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_ACCEPT_trav.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ACCEPT_trav.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ACCEPT_trav.Location = New System.Drawing.Point(258, 325)
        Me.CB_ACCEPT_trav.Name = "CB_ACCEPT_trav"
        Me.CB_ACCEPT_trav.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_ACCEPT_trav.Size = New System.Drawing.Size(93, 24)
        Me.CB_ACCEPT_trav.TabIndex = 15
        Me.CB_ACCEPT_trav.Text = "Traverse"
        Me.ToolTip1.SetToolTip(Me.CB_ACCEPT_trav, "Create Line and Point and Move Base Point to new Point")
        Me.CB_ACCEPT_trav.UseVisualStyleBackColor = False
        '
        'cb_accept_side
        '
        Me.cb_accept_side.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_accept_side.BackColor = System.Drawing.SystemColors.Control
        Me.cb_accept_side.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_accept_side.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_accept_side.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_accept_side.Location = New System.Drawing.Point(258, 355)
        Me.cb_accept_side.Name = "cb_accept_side"
        Me.cb_accept_side.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_accept_side.Size = New System.Drawing.Size(93, 24)
        Me.cb_accept_side.TabIndex = 109
        Me.cb_accept_side.Text = "SideShot"
        Me.ToolTip1.SetToolTip(Me.cb_accept_side, "Create Line and Point and retain Current Base Point")
        Me.cb_accept_side.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(82, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Distance"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "Toggle for Metres, Feet, or Links")
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(102, 215)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(53, 24)
        Me.Button3.TabIndex = 27
        Me.Button3.TabStop = False
        Me.Button3.Text = "NASN"
        Me.ToolTip1.SetToolTip(Me.Button3, "Find Next Available String Number for Code")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label_converted_distance
        '
        Me.Label_converted_distance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_converted_distance.BackColor = System.Drawing.SystemColors.Control
        Me.Label_converted_distance.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_converted_distance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_converted_distance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_converted_distance.Location = New System.Drawing.Point(251, 189)
        Me.Label_converted_distance.Name = "Label_converted_distance"
        Me.Label_converted_distance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_converted_distance.Size = New System.Drawing.Size(100, 23)
        Me.Label_converted_distance.TabIndex = 30
        Me.Label_converted_distance.Text = "Distance"
        Me.Label_converted_distance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label_converted_distance, "Toggle for Metres, Feet, or Links")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(197, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Bearing"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "Double Click to Change Angle Input")
        '
        'CB_CANCEL
        '
        Me.CB_CANCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_CANCEL.BackColor = System.Drawing.SystemColors.Control
        Me.CB_CANCEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CB_CANCEL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_CANCEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_CANCEL.Location = New System.Drawing.Point(258, 385)
        Me.CB_CANCEL.Name = "CB_CANCEL"
        Me.CB_CANCEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_CANCEL.Size = New System.Drawing.Size(93, 24)
        Me.CB_CANCEL.TabIndex = 1
        Me.CB_CANCEL.TabStop = False
        Me.CB_CANCEL.Text = "Exit"
        Me.CB_CANCEL.UseVisualStyleBackColor = False
        '
        'ComboBox_frompt
        '
        Me.ComboBox_frompt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_frompt.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_frompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox_frompt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_frompt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_frompt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox_frompt.Location = New System.Drawing.Point(223, 12)
        Me.ComboBox_frompt.MaxDropDownItems = 20
        Me.ComboBox_frompt.Name = "ComboBox_frompt"
        Me.ComboBox_frompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox_frompt.Size = New System.Drawing.Size(128, 22)
        Me.ComboBox_frompt.TabIndex = 101
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(82, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Base Point"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tb_bearing
        '
        Me.tb_bearing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_bearing.BackColor = System.Drawing.SystemColors.Window
        Me.tb_bearing.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_bearing.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_bearing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_bearing.Location = New System.Drawing.Point(223, 134)
        Me.tb_bearing.MaxLength = 0
        Me.tb_bearing.Name = "tb_bearing"
        Me.tb_bearing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_bearing.ShortcutsEnabled = False
        Me.tb_bearing.Size = New System.Drawing.Size(127, 20)
        Me.tb_bearing.TabIndex = 10
        Me.tb_bearing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tb_distance
        '
        Me.tb_distance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb_distance.BackColor = System.Drawing.SystemColors.Window
        Me.tb_distance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_distance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_distance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_distance.Location = New System.Drawing.Point(223, 163)
        Me.tb_distance.MaxLength = 0
        Me.tb_distance.Name = "tb_distance"
        Me.tb_distance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_distance.Size = New System.Drawing.Size(127, 20)
        Me.tb_distance.TabIndex = 11
        Me.tb_distance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 213)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(82, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Description"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox_descrip
        '
        Me.ComboBox_descrip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_descrip.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_descrip.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox_descrip.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_descrip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox_descrip.Location = New System.Drawing.Point(161, 215)
        Me.ComboBox_descrip.Name = "ComboBox_descrip"
        Me.ComboBox_descrip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox_descrip.Size = New System.Drawing.Size(190, 22)
        Me.ComboBox_descrip.Sorted = True
        Me.ComboBox_descrip.TabIndex = 12
        '
        'ComboBox_layers
        '
        Me.ComboBox_layers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_layers.FormattingEnabled = True
        Me.ComboBox_layers.Location = New System.Drawing.Point(83, 283)
        Me.ComboBox_layers.Name = "ComboBox_layers"
        Me.ComboBox_layers.Size = New System.Drawing.Size(268, 21)
        Me.ComboBox_layers.Sorted = True
        Me.ComboBox_layers.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 281)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(58, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Layer"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'text_elevation
        '
        Me.text_elevation.AcceptsReturn = True
        Me.text_elevation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.text_elevation.BackColor = System.Drawing.SystemColors.Window
        Me.text_elevation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.text_elevation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.text_elevation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.text_elevation.Location = New System.Drawing.Point(161, 244)
        Me.text_elevation.MaxLength = 0
        Me.text_elevation.Name = "text_elevation"
        Me.text_elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.text_elevation.Size = New System.Drawing.Size(190, 20)
        Me.text_elevation.TabIndex = 13
        Me.text_elevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 242)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(82, 24)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Elevation"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(131, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 24)
        Me.Button1.TabIndex = 25
        Me.Button1.TabStop = False
        Me.Button1.Text = "P"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TextBox_startnumber
        '
        Me.TextBox_startnumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_startnumber.Location = New System.Drawing.Point(224, 42)
        Me.TextBox_startnumber.Name = "TextBox_startnumber"
        Me.TextBox_startnumber.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox_startnumber.Size = New System.Drawing.Size(127, 21)
        Me.TextBox_startnumber.TabIndex = 102
        Me.TextBox_startnumber.Text = "1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Next Point Number"
        '
        'ComboBox_distancetype
        '
        Me.ComboBox_distancetype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_distancetype.FormattingEnabled = True
        Me.ComboBox_distancetype.Items.AddRange(New Object() {"Links", "Metres", "Chains", "Feet", "Inches"})
        Me.ComboBox_distancetype.Location = New System.Drawing.Point(132, 162)
        Me.ComboBox_distancetype.Name = "ComboBox_distancetype"
        Me.ComboBox_distancetype.Size = New System.Drawing.Size(75, 21)
        Me.ComboBox_distancetype.TabIndex = 110
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox1.Location = New System.Drawing.Point(65, 389)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(187, 17)
        Me.CheckBox1.TabIndex = 111
        Me.CheckBox1.Text = "Continuouse Command Line Entry"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox_drawline
        '
        Me.CheckBox_drawline.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_drawline.AutoSize = True
        Me.CheckBox_drawline.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox_drawline.Checked = True
        Me.CheckBox_drawline.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_drawline.Location = New System.Drawing.Point(179, 362)
        Me.CheckBox_drawline.Name = "CheckBox_drawline"
        Me.CheckBox_drawline.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox_drawline.TabIndex = 112
        Me.CheckBox_drawline.Text = "Draw Line"
        Me.CheckBox_drawline.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(198, 24)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Reference Point"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Visible = False
        '
        'ComboBox_anglereference
        '
        Me.ComboBox_anglereference.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_anglereference.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_anglereference.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox_anglereference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_anglereference.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_anglereference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox_anglereference.Location = New System.Drawing.Point(224, 98)
        Me.ComboBox_anglereference.Name = "ComboBox_anglereference"
        Me.ComboBox_anglereference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox_anglereference.Size = New System.Drawing.Size(126, 22)
        Me.ComboBox_anglereference.TabIndex = 114
        Me.ComboBox_anglereference.Visible = False
        '
        'FORM_LINESET_bylayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(362, 419)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboBox_anglereference)
        Me.Controls.Add(Me.CheckBox_drawline)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ComboBox_distancetype)
        Me.Controls.Add(Me.Label_converted_distance)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CB_ACCEPT_trav)
        Me.Controls.Add(Me.CB_CANCEL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox_frompt)
        Me.Controls.Add(Me.TextBox_startnumber)
        Me.Controls.Add(Me.tb_bearing)
        Me.Controls.Add(Me.tb_distance)
        Me.Controls.Add(Me.ComboBox_descrip)
        Me.Controls.Add(Me.text_elevation)
        Me.Controls.Add(Me.ComboBox_layers)
        Me.Controls.Add(Me.cb_accept_side)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(380, 500)
        Me.MinimizeBox = False
        Me.Name = "FORM_LINESET_bylayer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastral Line Entry"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Maroon
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CB_ACCEPT_trav As System.Windows.Forms.Button
    Friend WithEvents CB_CANCEL As System.Windows.Forms.Button
    Friend WithEvents ComboBox_frompt As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_bearing As System.Windows.Forms.TextBox
    Friend WithEvents tb_distance As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_descrip As System.Windows.Forms.ComboBox
    Friend WithEvents cb_accept_side As System.Windows.Forms.Button
    Friend WithEvents ComboBox_layers As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents text_elevation As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox_startnumber As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label_converted_distance As System.Windows.Forms.Label
    Friend WithEvents ComboBox_distancetype As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_drawline As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_anglereference As System.Windows.Forms.ComboBox
End Class

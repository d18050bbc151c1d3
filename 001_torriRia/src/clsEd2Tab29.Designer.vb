Imports system.windows.forms

Public Class clsEd2Tab29
    Implements IEditor2

    Public WithEvents Panel1 As Panel
    Public WithEvents Label027_x1 As Label
    Public WithEvents txtS027Name_x1 As TextBox
    Public WithEvents Label027_x2 As Label
    Public WithEvents txtD027StartChainage_x2 As TextBox
    Public WithEvents cmd027StartChainage_x2 As Button
    Public WithEvents Label027_x3 As Label
    Public WithEvents txtD027EndChainage_x3 As TextBox
    Public WithEvents cmd027EndChainage_x3 As Button
    Public WithEvents Label027_x4 As Label
    Public WithEvents cbo027InterpolateDataonRoad_x4 As ComboBox
    Public WithEvents Label027_x5 As Label
    Public WithEvents cbo027Code_x5 As ComboBox
    Public WithEvents Label027_x6 As Label
    Public WithEvents txtD027Offset_x6 As TextBox
    Public WithEvents Label027_x7 As Label
    Public WithEvents txtD027LevelAdjustment_x7 As TextBox
    Public WithEvents Label027_x8 As Label
    Public WithEvents txtD027LowerCrossfall_x8 As TextBox
    Public WithEvents Label027_x9 As Label
    Public WithEvents txtD027UpperCrossfall_x9 As TextBox
    Public WithEvents Label027_x10 As Label
    Public WithEvents cmd027LowerColour_x10 As Button
    Public WithEvents Label027_x11 As Label
    Public WithEvents cmd027UpperColour_x11 As Button
    Public WithEvents chk027Selectable_x12 As CheckBox
    Public WithEvents chk027DisplayonCrossSection_x13 As CheckBox
    Public WithEvents Label027_x14 As Label
    Public WithEvents cbo027LowerActive_x14 As ComboBox
    Public WithEvents Label027_x15 As Label
    Public WithEvents cbo027UpperActive_x15 As ComboBox

    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    Dim _Fid As String
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property


    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    Public Event buttonColour(ByVal button As Button)
    Public Event comboEditE(ByVal cbo As ComboBox)

    Public Sub comboEdit()
        RaiseEvent comboEditE(cbo027InterpolateDataonRoad_x4)

    End Sub

    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD027StartChainage_x2)
    End Sub

    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD027EndChainage_x3)
    End Sub
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    Public Sub buttonLowerColour()
        RaiseEvent buttonColour(cmd027LowerColour_x10)
    End Sub

    Public Sub buttonUpperColour()
        RaiseEvent buttonColour(cmd027UpperColour_x11)
    End Sub


    Public Sub New(Panel1 As Panel, classID As String)

        _Fid = classID

        Me.Label027_x1 = New System.Windows.Forms.Label()
        Me.txtS027Name_x1 = New System.Windows.Forms.TextBox()
        Me.Label027_x2 = New System.Windows.Forms.Label()
        Me.txtD027StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd027StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label027_x3 = New System.Windows.Forms.Label()
        Me.txtD027EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd027EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label027_x4 = New System.Windows.Forms.Label()
        Me.cbo027InterpolateDataonRoad_x4 = New System.Windows.Forms.ComboBox()
        Me.Label027_x5 = New System.Windows.Forms.Label()
        Me.cbo027Code_x5 = New System.Windows.Forms.ComboBox()
        Me.Label027_x6 = New System.Windows.Forms.Label()
        Me.txtD027Offset_x6 = New System.Windows.Forms.TextBox()
        Me.Label027_x7 = New System.Windows.Forms.Label()
        Me.txtD027LevelAdjustment_x7 = New System.Windows.Forms.TextBox()
        Me.Label027_x8 = New System.Windows.Forms.Label()
        Me.txtD027LowerCrossfall_x8 = New System.Windows.Forms.TextBox()
        Me.Label027_x9 = New System.Windows.Forms.Label()
        Me.txtD027UpperCrossfall_x9 = New System.Windows.Forms.TextBox()
        Me.Label027_x10 = New System.Windows.Forms.Label()
        Me.cmd027LowerColour_x10 = New System.Windows.Forms.Button()
        Me.Label027_x11 = New System.Windows.Forms.Label()
        Me.cmd027UpperColour_x11 = New System.Windows.Forms.Button()
        Me.chk027Selectable_x12 = New System.Windows.Forms.CheckBox()
        Me.chk027DisplayonCrossSection_x13 = New System.Windows.Forms.CheckBox()
        Me.Label027_x14 = New System.Windows.Forms.Label()
        Me.cbo027LowerActive_x14 = New System.Windows.Forms.ComboBox()
        Me.Label027_x15 = New System.Windows.Forms.Label()
        Me.cbo027UpperActive_x15 = New System.Windows.Forms.ComboBox()
        Panel1.SuspendLayout()

        Panel1.AutoScroll = True
        Panel1.Controls.Add(Me.Label027_x1)
        Panel1.Controls.Add(Me.txtS027Name_x1)
        Panel1.Controls.Add(Me.Label027_x2)
        Panel1.Controls.Add(Me.txtD027StartChainage_x2)
        Panel1.Controls.Add(Me.cmd027StartChainage_x2)
        Panel1.Controls.Add(Me.Label027_x3)
        Panel1.Controls.Add(Me.txtD027EndChainage_x3)
        Panel1.Controls.Add(Me.cmd027EndChainage_x3)
        Panel1.Controls.Add(Me.Label027_x4)
        Panel1.Controls.Add(Me.cbo027InterpolateDataonRoad_x4)
        Panel1.Controls.Add(Me.Label027_x5)
        Panel1.Controls.Add(Me.cbo027Code_x5)
        Panel1.Controls.Add(Me.Label027_x6)
        Panel1.Controls.Add(Me.txtD027Offset_x6)
        Panel1.Controls.Add(Me.Label027_x7)
        Panel1.Controls.Add(Me.txtD027LevelAdjustment_x7)
        Panel1.Controls.Add(Me.Label027_x8)
        Panel1.Controls.Add(Me.txtD027LowerCrossfall_x8)
        Panel1.Controls.Add(Me.Label027_x9)
        Panel1.Controls.Add(Me.txtD027UpperCrossfall_x9)
        Panel1.Controls.Add(Me.Label027_x10)
        Panel1.Controls.Add(Me.cmd027LowerColour_x10)
        Panel1.Controls.Add(Me.Label027_x11)
        Panel1.Controls.Add(Me.cmd027UpperColour_x11)
        Panel1.Controls.Add(Me.chk027Selectable_x12)
        Panel1.Controls.Add(Me.chk027DisplayonCrossSection_x13)
        Panel1.Controls.Add(Me.Label027_x14)
        Panel1.Controls.Add(Me.cbo027LowerActive_x14)
        Panel1.Controls.Add(Me.Label027_x15)
        Panel1.Controls.Add(Me.cbo027UpperActive_x15)
        Panel1.Location = New System.Drawing.Point(92, 79)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 382)
        Panel1.TabIndex = 1
        '
        'Label027_x1
        '
        Me.Label027_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label027_x1.Name = "Label027_x1"
        Me.Label027_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x1.TabIndex = 18
        Me.Label027_x1.Text = "Name"
        '
        'txtS027Name_x1
        '
        Me.txtS027Name_x1.AcceptsReturn = True
        Me.txtS027Name_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtS027Name_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS027Name_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS027Name_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS027Name_x1.Location = New System.Drawing.Point(178, 11)
        Me.txtS027Name_x1.MaxLength = 0
        Me.txtS027Name_x1.Name = "txtS027Name_x1"
        Me.txtS027Name_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS027Name_x1.Size = New System.Drawing.Size(191, 21)
        Me.txtS027Name_x1.TabIndex = 0
        '
        'Label027_x2
        '
        Me.Label027_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label027_x2.Name = "Label027_x2"
        Me.Label027_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x2.TabIndex = 21
        Me.Label027_x2.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD027StartChainage_x2
        '
        Me.txtD027StartChainage_x2.AcceptsReturn = True
        Me.txtD027StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD027StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD027StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD027StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD027StartChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD027StartChainage_x2.MaxLength = 0
        Me.txtD027StartChainage_x2.Name = "txtD027StartChainage_x2"
        Me.txtD027StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD027StartChainage_x2.Size = New System.Drawing.Size(191, 21)
        Me.txtD027StartChainage_x2.TabIndex = 1
        '
        'cmd027StartChainage_x2
        '
        Me.cmd027StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd027StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd027StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd027StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd027StartChainage_x2.Location = New System.Drawing.Point(376, 35)
        Me.cmd027StartChainage_x2.Name = "cmd027StartChainage_x2"
        Me.cmd027StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd027StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd027StartChainage_x2.TabIndex = 2
        Me.cmd027StartChainage_x2.UseVisualStyleBackColor = False
        '
        'Label027_x3
        '
        Me.Label027_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label027_x3.Name = "Label027_x3"
        Me.Label027_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x3.TabIndex = 25
        Me.Label027_x3.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD027EndChainage_x3
        '
        Me.txtD027EndChainage_x3.AcceptsReturn = True
        Me.txtD027EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD027EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD027EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD027EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD027EndChainage_x3.Location = New System.Drawing.Point(178, 59)
        Me.txtD027EndChainage_x3.MaxLength = 0
        Me.txtD027EndChainage_x3.Name = "txtD027EndChainage_x3"
        Me.txtD027EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD027EndChainage_x3.Size = New System.Drawing.Size(191, 21)
        Me.txtD027EndChainage_x3.TabIndex = 3
        '
        'cmd027EndChainage_x3
        '
        Me.cmd027EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd027EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd027EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd027EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd027EndChainage_x3.Location = New System.Drawing.Point(376, 59)
        Me.cmd027EndChainage_x3.Name = "cmd027EndChainage_x3"
        Me.cmd027EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd027EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd027EndChainage_x3.TabIndex = 4
        Me.cmd027EndChainage_x3.UseVisualStyleBackColor = False
        '
        'Label027_x4
        '
        Me.Label027_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label027_x4.Name = "Label027_x4"
        Me.Label027_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x4.TabIndex = 29
        Me.Label027_x4.Text = "Interpolate Data on Road"
        '
        'cbo027InterpolateDataonRoad_x4
        '
        Me.cbo027InterpolateDataonRoad_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo027InterpolateDataonRoad_x4.Location = New System.Drawing.Point(178, 83)
        Me.cbo027InterpolateDataonRoad_x4.Name = "cbo027InterpolateDataonRoad_x4"
        Me.cbo027InterpolateDataonRoad_x4.Size = New System.Drawing.Size(220, 21)
        Me.cbo027InterpolateDataonRoad_x4.TabIndex = 5
        '
        'Label027_x5
        '
        Me.Label027_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x5.Location = New System.Drawing.Point(18, 110)
        Me.Label027_x5.Name = "Label027_x5"
        Me.Label027_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x5.TabIndex = 31
        Me.Label027_x5.Text = "Code"
        '
        'cbo027Code_x5
        '
        Me.cbo027Code_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo027Code_x5.Location = New System.Drawing.Point(178, 110)
        Me.cbo027Code_x5.Name = "cbo027Code_x5"
        Me.cbo027Code_x5.Size = New System.Drawing.Size(191, 21)
        Me.cbo027Code_x5.TabIndex = 6
        '
        'Label027_x6
        '
        Me.Label027_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x6.Location = New System.Drawing.Point(18, 137)
        Me.Label027_x6.Name = "Label027_x6"
        Me.Label027_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x6.TabIndex = 33
        Me.Label027_x6.Text = "Offset"
        '
        'txtD027Offset_x6
        '
        Me.txtD027Offset_x6.AcceptsReturn = True
        Me.txtD027Offset_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtD027Offset_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD027Offset_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD027Offset_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD027Offset_x6.Location = New System.Drawing.Point(178, 137)
        Me.txtD027Offset_x6.MaxLength = 0
        Me.txtD027Offset_x6.Name = "txtD027Offset_x6"
        Me.txtD027Offset_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD027Offset_x6.Size = New System.Drawing.Size(191, 21)
        Me.txtD027Offset_x6.TabIndex = 7
        '
        'Label027_x7
        '
        Me.Label027_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x7.Location = New System.Drawing.Point(18, 161)
        Me.Label027_x7.Name = "Label027_x7"
        Me.Label027_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x7.TabIndex = 35
        Me.Label027_x7.Text = "Level Adjustment"
        '
        'txtD027LevelAdjustment_x7
        '
        Me.txtD027LevelAdjustment_x7.AcceptsReturn = True
        Me.txtD027LevelAdjustment_x7.BackColor = System.Drawing.SystemColors.Window
        Me.txtD027LevelAdjustment_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD027LevelAdjustment_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD027LevelAdjustment_x7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD027LevelAdjustment_x7.Location = New System.Drawing.Point(178, 161)
        Me.txtD027LevelAdjustment_x7.MaxLength = 0
        Me.txtD027LevelAdjustment_x7.Name = "txtD027LevelAdjustment_x7"
        Me.txtD027LevelAdjustment_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD027LevelAdjustment_x7.Size = New System.Drawing.Size(191, 21)
        Me.txtD027LevelAdjustment_x7.TabIndex = 8
        '
        'Label027_x8
        '
        Me.Label027_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x8.Location = New System.Drawing.Point(18, 185)
        Me.Label027_x8.Name = "Label027_x8"
        Me.Label027_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x8.TabIndex = 36
        Me.Label027_x8.Text = "Lower Crossfall (%)"
        '
        'txtD027LowerCrossfall_x8
        '
        Me.txtD027LowerCrossfall_x8.AcceptsReturn = True
        Me.txtD027LowerCrossfall_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtD027LowerCrossfall_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD027LowerCrossfall_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD027LowerCrossfall_x8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD027LowerCrossfall_x8.Location = New System.Drawing.Point(178, 185)
        Me.txtD027LowerCrossfall_x8.MaxLength = 0
        Me.txtD027LowerCrossfall_x8.Name = "txtD027LowerCrossfall_x8"
        Me.txtD027LowerCrossfall_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD027LowerCrossfall_x8.Size = New System.Drawing.Size(191, 21)
        Me.txtD027LowerCrossfall_x8.TabIndex = 9
        '
        'Label027_x9
        '
        Me.Label027_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x9.Location = New System.Drawing.Point(18, 209)
        Me.Label027_x9.Name = "Label027_x9"
        Me.Label027_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x9.TabIndex = 37
        Me.Label027_x9.Text = "Upper Crossfall (%)"
        '
        'txtD027UpperCrossfall_x9
        '
        Me.txtD027UpperCrossfall_x9.AcceptsReturn = True
        Me.txtD027UpperCrossfall_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtD027UpperCrossfall_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD027UpperCrossfall_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD027UpperCrossfall_x9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD027UpperCrossfall_x9.Location = New System.Drawing.Point(178, 209)
        Me.txtD027UpperCrossfall_x9.MaxLength = 0
        Me.txtD027UpperCrossfall_x9.Name = "txtD027UpperCrossfall_x9"
        Me.txtD027UpperCrossfall_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD027UpperCrossfall_x9.Size = New System.Drawing.Size(191, 21)
        Me.txtD027UpperCrossfall_x9.TabIndex = 10
        '
        'Label027_x10
        '
        Me.Label027_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x10.Location = New System.Drawing.Point(18, 233)
        Me.Label027_x10.Name = "Label027_x10"
        Me.Label027_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x10.TabIndex = 39
        Me.Label027_x10.Text = "Lower Colour"
        '
        'cmd027LowerColour_x10
        '
        Me.cmd027LowerColour_x10.BackColor = System.Drawing.SystemColors.Control
        Me.cmd027LowerColour_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd027LowerColour_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd027LowerColour_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd027LowerColour_x10.Location = New System.Drawing.Point(178, 233)
        Me.cmd027LowerColour_x10.Name = "cmd027LowerColour_x10"
        Me.cmd027LowerColour_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd027LowerColour_x10.Size = New System.Drawing.Size(72, 24)
        Me.cmd027LowerColour_x10.TabIndex = 11
        Me.cmd027LowerColour_x10.UseVisualStyleBackColor = False
        '
        'Label027_x11
        '
        Me.Label027_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x11.Location = New System.Drawing.Point(18, 257)
        Me.Label027_x11.Name = "Label027_x11"
        Me.Label027_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x11.TabIndex = 43
        Me.Label027_x11.Text = "Upper Colour"
        '
        'cmd027UpperColour_x11
        '
        Me.cmd027UpperColour_x11.BackColor = System.Drawing.SystemColors.Control
        Me.cmd027UpperColour_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd027UpperColour_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd027UpperColour_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd027UpperColour_x11.Location = New System.Drawing.Point(178, 257)
        Me.cmd027UpperColour_x11.Name = "cmd027UpperColour_x11"
        Me.cmd027UpperColour_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd027UpperColour_x11.Size = New System.Drawing.Size(72, 24)
        Me.cmd027UpperColour_x11.TabIndex = 12
        Me.cmd027UpperColour_x11.UseVisualStyleBackColor = False
        '
        'chk027Selectable_x12
        '
        Me.chk027Selectable_x12.BackColor = System.Drawing.SystemColors.Control
        Me.chk027Selectable_x12.Checked = True
        Me.chk027Selectable_x12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk027Selectable_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk027Selectable_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk027Selectable_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk027Selectable_x12.Location = New System.Drawing.Point(176, 282)
        Me.chk027Selectable_x12.Name = "chk027Selectable_x12"
        Me.chk027Selectable_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk027Selectable_x12.Size = New System.Drawing.Size(152, 24)
        Me.chk027Selectable_x12.TabIndex = 13
        Me.chk027Selectable_x12.Text = "Selectable"
        Me.chk027Selectable_x12.UseVisualStyleBackColor = False
        '
        'chk027DisplayonCrossSection_x13
        '
        Me.chk027DisplayonCrossSection_x13.BackColor = System.Drawing.SystemColors.Control
        Me.chk027DisplayonCrossSection_x13.Checked = True
        Me.chk027DisplayonCrossSection_x13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk027DisplayonCrossSection_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk027DisplayonCrossSection_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk027DisplayonCrossSection_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk027DisplayonCrossSection_x13.Location = New System.Drawing.Point(176, 304)
        Me.chk027DisplayonCrossSection_x13.Name = "chk027DisplayonCrossSection_x13"
        Me.chk027DisplayonCrossSection_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk027DisplayonCrossSection_x13.Size = New System.Drawing.Size(152, 24)
        Me.chk027DisplayonCrossSection_x13.TabIndex = 14
        Me.chk027DisplayonCrossSection_x13.Text = "Display on Cross Section"
        Me.chk027DisplayonCrossSection_x13.UseVisualStyleBackColor = False
        '
        'Label027_x14
        '
        Me.Label027_x14.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x14.Location = New System.Drawing.Point(18, 329)
        Me.Label027_x14.Name = "Label027_x14"
        Me.Label027_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x14.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x14.TabIndex = 46
        Me.Label027_x14.Text = "Lower Active"
        '
        'cbo027LowerActive_x14
        '
        Me.cbo027LowerActive_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo027LowerActive_x14.Location = New System.Drawing.Point(178, 329)
        Me.cbo027LowerActive_x14.Name = "cbo027LowerActive_x14"
        Me.cbo027LowerActive_x14.Size = New System.Drawing.Size(191, 21)
        Me.cbo027LowerActive_x14.TabIndex = 15
        '
        'Label027_x15
        '
        Me.Label027_x15.BackColor = System.Drawing.SystemColors.Control
        Me.Label027_x15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label027_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label027_x15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label027_x15.Location = New System.Drawing.Point(18, 356)
        Me.Label027_x15.Name = "Label027_x15"
        Me.Label027_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label027_x15.Size = New System.Drawing.Size(152, 24)
        Me.Label027_x15.TabIndex = 47
        Me.Label027_x15.Text = "Upper Active"
        '
        'cbo027UpperActive_x15
        '
        Me.cbo027UpperActive_x15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo027UpperActive_x15.Location = New System.Drawing.Point(178, 356)
        Me.cbo027UpperActive_x15.Name = "cbo027UpperActive_x15"
        Me.cbo027UpperActive_x15.Size = New System.Drawing.Size(191, 21)
        Me.cbo027UpperActive_x15.TabIndex = 16


        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        Me.cmd027StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd027StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        Me.cmd027EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd027EndChainage_x3.BackgroundImageLayout = ImageLayout.Center


        AddHandler txtS027Name_x1.TextChanged, AddressOf dataEdit
        AddHandler txtD027StartChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd027StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler txtD027EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler cmd027EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler cbo027InterpolateDataonRoad_x4.SelectedIndexChanged, AddressOf comboEdit
        AddHandler cbo027Code_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD027Offset_x6.TextChanged, AddressOf dataEdit
        AddHandler txtD027LevelAdjustment_x7.TextChanged, AddressOf dataEdit
        AddHandler txtD027LowerCrossfall_x8.TextChanged, AddressOf dataEdit
        AddHandler txtD027UpperCrossfall_x9.TextChanged, AddressOf dataEdit
        AddHandler cmd027LowerColour_x10.Click, AddressOf buttonLowerColour
        AddHandler cmd027UpperColour_x11.Click, AddressOf buttonUpperColour
        AddHandler chk027Selectable_x12.CheckedChanged, AddressOf dataEdit
        AddHandler chk027DisplayonCrossSection_x13.CheckedChanged, AddressOf dataEdit
        AddHandler cbo027LowerActive_x14.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo027UpperActive_x15.SelectedIndexChanged, AddressOf dataEdit

    End Sub




End Class

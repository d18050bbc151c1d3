''' <summary>
''' Builds a fixed set of seven labelled inputs inside a panel handed in by the caller, and reports
''' user edits back to the host through events. The constructor creates the controls and adds them
''' to the panel while its layout is suspended. It then sets their positions and properties, resumes
''' layout, and wires change handlers only at the end, so the default values set earlier raise
''' nothing. Every text, selection or check change goes through dataEdit, which raises dataEditE.
''' The colour button instead raises buttonColour with itself as the argument. The identifier passed
''' to the constructor is kept in _Fid and exposed through fid.
''' </summary>
Public Class clsEd2Tab32
    Implements IEditor2
    ''' <summary>
    ''' Inside this constructor the name Panel1 refers to the parameter, which hides the field of
    ''' the same name. Every control is therefore added to the caller's panel. classID is stored
    ''' before any control exists, so fid is readable as soon as construction returns.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)
        _Fid = classID
        Me.Label030_x1 = New System.Windows.Forms.Label()
        Me.txtS030DisplayName_x1 = New System.Windows.Forms.TextBox()
        Me.Label030_x2 = New System.Windows.Forms.Label()
        Me.cbo030StringName_x2 = New System.Windows.Forms.ComboBox()
        Me.Label030_x3 = New System.Windows.Forms.Label()
        Me.txtS030LevelAdjustment_x3 = New System.Windows.Forms.TextBox()
        Me.Label030_x4 = New System.Windows.Forms.Label()
        Me.cmd030Colour_x4 = New System.Windows.Forms.Button()
        Me.chk030Selectable_x5 = New System.Windows.Forms.CheckBox()
        Me.chk030DisplayonCrossSection_x6 = New System.Windows.Forms.CheckBox()
        Me.Label030_x7 = New System.Windows.Forms.Label()
        Me.cbo030Active_x7 = New System.Windows.Forms.ComboBox()

        ' Suspending layout stops the panel from recalculating its layout on each Add and property
        ' change below. It is paired with ResumeLayout(False) and PerformLayout near the end of
        ' the constructor, which do one layout pass once everything is set.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label030_x1)
        Panel1.Controls.Add(Me.txtS030DisplayName_x1)
        Panel1.Controls.Add(Me.Label030_x2)
        Panel1.Controls.Add(Me.cbo030StringName_x2)
        Panel1.Controls.Add(Me.Label030_x3)
        Panel1.Controls.Add(Me.txtS030LevelAdjustment_x3)
        Panel1.Controls.Add(Me.Label030_x4)
        Panel1.Controls.Add(Me.cmd030Colour_x4)
        Panel1.Controls.Add(Me.chk030Selectable_x5)
        Panel1.Controls.Add(Me.chk030DisplayonCrossSection_x6)
        Panel1.Controls.Add(Me.Label030_x7)
        Panel1.Controls.Add(Me.cbo030Active_x7)

        ' These lines overwrite the caller's panel settings, including its font, name and tab
        ' index. For example, whatever position and size the panel had before, it ends up at
        ' (87,138) with a size of 470 by 231.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(87, 138)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label030_x1
        '
        Me.Label030_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label030_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label030_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label030_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The layout is a two-column grid. Labels sit at x=18 with a width of 152, and inputs
        ' start at x=178, which is 18 plus 152 plus an 8-pixel gap. The rows fall at y=11, 35, 62,
        ' 86, 111, 133 and 158.
        Me.Label030_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label030_x1.Name = "Label030_x1"
        Me.Label030_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label030_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label030_x1.TabIndex = 8
        Me.Label030_x1.Text = "Display Name"
        '
        'txtS030DisplayName_x1
        '
        Me.txtS030DisplayName_x1.AcceptsReturn = True
        Me.txtS030DisplayName_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtS030DisplayName_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS030DisplayName_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS030DisplayName_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS030DisplayName_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 does not block typing. In WinForms it removes the explicit length limit
        ' instead of allowing zero characters.
        Me.txtS030DisplayName_x1.MaxLength = 0
        Me.txtS030DisplayName_x1.Name = "txtS030DisplayName_x1"
        Me.txtS030DisplayName_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS030DisplayName_x1.Size = New System.Drawing.Size(152, 21)
        ' The inputs take tab indexes 0 to 6 in top-to-bottom order, so the Tab key walks down the
        ' form. The labels have higher indexes (8, 11, 13, 14, 19) and come after all the inputs.
        Me.txtS030DisplayName_x1.TabIndex = 0
        '
        'Label030_x2
        '
        Me.Label030_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label030_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label030_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label030_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label030_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label030_x2.Name = "Label030_x2"
        Me.Label030_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label030_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label030_x2.TabIndex = 11
        Me.Label030_x2.Text = "String Name"
        '
        'cbo030StringName_x2
        '
        Me.cbo030StringName_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The drop-down is 290 pixels wide, while the box itself is 220. This lets longer entries
        ' show in full when the list is open.
        Me.cbo030StringName_x2.DropDownWidth = 290
        Me.cbo030StringName_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo030StringName_x2.Name = "cbo030StringName_x2"
        Me.cbo030StringName_x2.Size = New System.Drawing.Size(220, 21)
        Me.cbo030StringName_x2.TabIndex = 1
        '
        'Label030_x3
        '
        Me.Label030_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label030_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label030_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label030_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label030_x3.Location = New System.Drawing.Point(18, 62)
        Me.Label030_x3.Name = "Label030_x3"
        Me.Label030_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label030_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label030_x3.TabIndex = 13
        Me.Label030_x3.Text = "Level Adjustment"
        '
        'txtS030LevelAdjustment_x3
        '
        Me.txtS030LevelAdjustment_x3.AcceptsReturn = True
        Me.txtS030LevelAdjustment_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtS030LevelAdjustment_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS030LevelAdjustment_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS030LevelAdjustment_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS030LevelAdjustment_x3.Location = New System.Drawing.Point(178, 62)
        Me.txtS030LevelAdjustment_x3.MaxLength = 0
        Me.txtS030LevelAdjustment_x3.Name = "txtS030LevelAdjustment_x3"
        Me.txtS030LevelAdjustment_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS030LevelAdjustment_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtS030LevelAdjustment_x3.TabIndex = 2
        '
        'Label030_x4
        '
        Me.Label030_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label030_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label030_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label030_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label030_x4.Location = New System.Drawing.Point(18, 86)
        Me.Label030_x4.Name = "Label030_x4"
        Me.Label030_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label030_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label030_x4.TabIndex = 14
        Me.Label030_x4.Text = "Colour"
        '
        'cmd030Colour_x4
        '
        Me.cmd030Colour_x4.BackColor = System.Drawing.SystemColors.Control
        Me.cmd030Colour_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd030Colour_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd030Colour_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd030Colour_x4.Location = New System.Drawing.Point(178, 86)
        Me.cmd030Colour_x4.Name = "cmd030Colour_x4"
        Me.cmd030Colour_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd030Colour_x4.Size = New System.Drawing.Size(72, 24)
        Me.cmd030Colour_x4.TabIndex = 3
        ' Turning off the visual-style background lets a BackColor assigned to this button
        ' actually show.
        Me.cmd030Colour_x4.UseVisualStyleBackColor = False
        '
        'chk030Selectable_x5
        '
        Me.chk030Selectable_x5.BackColor = System.Drawing.SystemColors.Control
        ' This box starts checked, and so does the cross-section box. The handlers are attached
        ' only at the end of the constructor, so these starting values do not raise dataEditE.
        Me.chk030Selectable_x5.Checked = True
        Me.chk030Selectable_x5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk030Selectable_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk030Selectable_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk030Selectable_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk030Selectable_x5.Location = New System.Drawing.Point(178, 111)
        Me.chk030Selectable_x5.Name = "chk030Selectable_x5"
        Me.chk030Selectable_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk030Selectable_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk030Selectable_x5.TabIndex = 4
        Me.chk030Selectable_x5.Text = "Selectable"
        Me.chk030Selectable_x5.UseVisualStyleBackColor = False
        '
        'chk030DisplayonCrossSection_x6
        '
        Me.chk030DisplayonCrossSection_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk030DisplayonCrossSection_x6.Checked = True
        Me.chk030DisplayonCrossSection_x6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk030DisplayonCrossSection_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk030DisplayonCrossSection_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk030DisplayonCrossSection_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk030DisplayonCrossSection_x6.Location = New System.Drawing.Point(178, 133)
        Me.chk030DisplayonCrossSection_x6.Name = "chk030DisplayonCrossSection_x6"
        Me.chk030DisplayonCrossSection_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk030DisplayonCrossSection_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk030DisplayonCrossSection_x6.TabIndex = 5
        Me.chk030DisplayonCrossSection_x6.Text = "Display on Cross Section"
        Me.chk030DisplayonCrossSection_x6.UseVisualStyleBackColor = False
        '
        'Label030_x7
        '
        Me.Label030_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label030_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label030_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label030_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label030_x7.Location = New System.Drawing.Point(18, 158)
        Me.Label030_x7.Name = "Label030_x7"
        Me.Label030_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label030_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label030_x7.TabIndex = 19
        Me.Label030_x7.Text = "Active"
        '
        'cbo030Active_x7
        '
        Me.cbo030Active_x7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo030Active_x7.Location = New System.Drawing.Point(178, 158)
        Me.cbo030Active_x7.Name = "cbo030Active_x7"
        Me.cbo030Active_x7.Size = New System.Drawing.Size(152, 21)
        Me.cbo030Active_x7.TabIndex = 6

        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The lambdas ignore sender and event arguments. As a result, dataEditE carries no
        ' information about which control changed or what its new value is; a handler has to read
        ' the public control fields itself.
        AddHandler txtS030DisplayName_x1.TextChanged, Sub() dataEdit()
        AddHandler cbo030StringName_x2.SelectedIndexChanged, Sub() dataEdit()
        AddHandler txtS030LevelAdjustment_x3.TextChanged, Sub() dataEdit()
        ' The colour button goes to buttonLowerColour, not to dataEdit. A click therefore raises
        ' buttonColour only, never dataEditE.
        AddHandler cmd030Colour_x4.Click, Sub() buttonLowerColour()
        AddHandler chk030Selectable_x5.CheckedChanged, Sub() dataEdit()
        AddHandler chk030DisplayonCrossSection_x6.CheckedChanged, Sub() dataEdit()
        AddHandler cbo030Active_x7.SelectedIndexChanged, Sub() dataEdit()

    End Sub

    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Nothing in this class raises buttonclick; it exists to satisfy IEditor2.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' buttonColour is not part of IEditor2. To handle it, the host needs a reference typed as
    ''' clsEd2Tab32 rather than as the interface.
    ''' </summary>
    Public Event buttonColour(button As Button)
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub
    ''' <summary>
    ''' dataEdit is public and belongs to the interface, so outside code can also raise dataEditE
    ''' directly, for example after filling the controls.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' The button itself is passed as the argument, so a handler can read or change its colour
    ''' directly.
    ''' </summary>
    Public Sub buttonLowerColour()
        RaiseEvent buttonColour(cmd030Colour_x4)
    End Sub
    ''' <summary>
    ''' This raises the same event with the same button as buttonLowerColour, so a handler cannot
    ''' tell the two calls apart.
    ''' </summary>
    Public Sub buttonUpperColour()
        RaiseEvent buttonColour(cmd030Colour_x4)
    End Sub
    Public WithEvents Panel1 As Panel
    ''' <summary>
    ''' The control fields are public, so the host reads and writes the values directly. They are
    ''' declared WithEvents, but all event wiring in this class is done with AddHandler in the
    ''' constructor.
    ''' </summary>
    Public WithEvents Label030_x1 As Label
    Public WithEvents txtS030DisplayName_x1 As TextBox
    Public WithEvents Label030_x2 As Label
    Public WithEvents cbo030StringName_x2 As ComboBox
    Public WithEvents Label030_x3 As Label
    Public WithEvents txtS030LevelAdjustment_x3 As TextBox
    Public WithEvents Label030_x4 As Label
    Public WithEvents cmd030Colour_x4 As Button
    Public WithEvents chk030Selectable_x5 As CheckBox
    Public WithEvents chk030DisplayonCrossSection_x6 As CheckBox
    Public WithEvents Label030_x7 As Label
    Public WithEvents cbo030Active_x7 As ComboBox

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' _Fid is first set from classID in the constructor. Apart from the fid property, nothing in
    ''' this class reads it.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' The property reads and writes _Fid with no checks, so null or an empty string is stored
    ''' exactly as given.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
End Class

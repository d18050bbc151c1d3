' Builds a fixed data-entry layout inside a panel the caller supplies and reports user edits back
' through events. The constructor creates 30 controls in fourteen rows: a start and an end
' chainage text box, each with a small picker button, then twelve pick-only drop-downs for
' template, side, five alignments and five strings. It places them in two columns at a 24-pixel
' row pitch and wires their events last. Every text change and selection change goes through
' dataEdit into the single argument-less dataEditE event, while each picker button raises
' buttonclick carrying the text box that a listener should fill. Apart from the controls, the only
' state is the fid string, set by the constructor and read or replaced through the fid property.
Imports System.Windows.Forms

Public Class clsEd2Tab23
    Implements IEditor2

    ''' <summary>
    ''' Backing store for the fid property; the constructor's classID lands here first, and nothing
    ''' else in the class reads it, so changing it never touches the controls.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Raised with no arguments, so a listener learns only that some field changed, not which one;
    ''' it must read the public control fields itself to see the new values.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    'class instance of the button clicked event, here we are passing the instance of the textbox that needs to be populated with the 2d line data
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Reached from the start picker's Click handler; it passes the start chainage box so the
    ''' listener knows which row asked for a value.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD021StartChainage_x1)
    End Sub
    ''' <summary>
    ''' The end-row counterpart of buttonStartclicked: it passes the end chainage box, so one
    ''' buttonclick handler can serve both rows by writing into whatever box arrives.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD021EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Single funnel for all fourteen input controls: two TextChanged handlers and twelve
    ''' SelectedIndexChanged handlers call it. Because it is public through IEditor2, outside code
    ''' can also raise dataEditE without touching any control.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The order matters: every control is created before the Controls.Add calls, so the panel
    ''' holds the same instances that are configured below and later wired to events. The Panel1
    ''' parameter shadows the Panel1 field, so all layout in this constructor goes to the passed-in
    ''' panel and the field is not assigned here.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, classID As String)
        _Fid = classID
        Label021_x1 = New System.Windows.Forms.Label
        txtD021StartChainage_x1 = New System.Windows.Forms.TextBox
        cmd021StartChainage_x1 = New System.Windows.Forms.Button
        Label021_x2 = New System.Windows.Forms.Label
        txtD021EndChainage_x2 = New System.Windows.Forms.TextBox
        cmd021EndChainage_x2 = New System.Windows.Forms.Button
        Label021_x3 = New System.Windows.Forms.Label
        cbo021MultiSectionBatterTemplate_x3 = New System.Windows.Forms.ComboBox
        Label021_x4 = New System.Windows.Forms.Label
        cbo021Side_x4 = New System.Windows.Forms.ComboBox
        Label021_x5 = New System.Windows.Forms.Label
        cbo021Alignment1_x5 = New System.Windows.Forms.ComboBox
        Label021_x6 = New System.Windows.Forms.Label
        cbo021Alignment2_x6 = New System.Windows.Forms.ComboBox
        Label021_x7 = New System.Windows.Forms.Label
        cbo021Alignment3_x7 = New System.Windows.Forms.ComboBox
        Label021_x8 = New System.Windows.Forms.Label
        cbo021Alignment4_x8 = New System.Windows.Forms.ComboBox
        Label021_x9 = New System.Windows.Forms.Label
        cbo021Alignment5_x9 = New System.Windows.Forms.ComboBox
        Label021_x10 = New System.Windows.Forms.Label
        cbo021String1_x10 = New System.Windows.Forms.ComboBox
        Label021_x11 = New System.Windows.Forms.Label
        cbo021String2_x11 = New System.Windows.Forms.ComboBox
        Label021_x12 = New System.Windows.Forms.Label
        cbo021String3_x12 = New System.Windows.Forms.ComboBox
        Label021_x13 = New System.Windows.Forms.Label
        cbo021String4_x13 = New System.Windows.Forms.ComboBox
        Label021_x14 = New System.Windows.Forms.Label
        cbo021String5_x14 = New System.Windows.Forms.ComboBox
        ' Suspending layout stops the panel from re-laying itself out after each of the 30 Add
        ' calls and property changes; the matching ResumeLayout and PerformLayout after the last
        ' control give it a single layout pass.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.AutoScroll = True
        ' Controls are added in row order, label first, then the input, then the button where
        ' there is one. Z-order follows this order, but tab order comes from the TabIndex values
        ' set below.
        Panel1.Controls.Add(Me.Label021_x1)
        Panel1.Controls.Add(Me.txtD021StartChainage_x1)
        Panel1.Controls.Add(Me.cmd021StartChainage_x1)
        Panel1.Controls.Add(Me.Label021_x2)
        Panel1.Controls.Add(Me.txtD021EndChainage_x2)
        Panel1.Controls.Add(Me.cmd021EndChainage_x2)
        Panel1.Controls.Add(Me.Label021_x3)
        Panel1.Controls.Add(Me.cbo021MultiSectionBatterTemplate_x3)
        Panel1.Controls.Add(Me.Label021_x4)
        Panel1.Controls.Add(Me.cbo021Side_x4)
        Panel1.Controls.Add(Me.Label021_x5)
        Panel1.Controls.Add(Me.cbo021Alignment1_x5)
        Panel1.Controls.Add(Me.Label021_x6)
        Panel1.Controls.Add(Me.cbo021Alignment2_x6)
        Panel1.Controls.Add(Me.Label021_x7)
        Panel1.Controls.Add(Me.cbo021Alignment3_x7)
        Panel1.Controls.Add(Me.Label021_x8)
        Panel1.Controls.Add(Me.cbo021Alignment4_x8)
        Panel1.Controls.Add(Me.Label021_x9)
        Panel1.Controls.Add(Me.cbo021Alignment5_x9)
        Panel1.Controls.Add(Me.Label021_x10)
        Panel1.Controls.Add(Me.cbo021String1_x10)
        Panel1.Controls.Add(Me.Label021_x11)
        Panel1.Controls.Add(Me.cbo021String2_x11)
        Panel1.Controls.Add(Me.Label021_x12)
        Panel1.Controls.Add(Me.cbo021String3_x12)
        Panel1.Controls.Add(Me.Label021_x13)
        Panel1.Controls.Add(Me.cbo021String4_x13)
        Panel1.Controls.Add(Me.Label021_x14)
        Panel1.Controls.Add(Me.cbo021String5_x14)
        ' These settings override whatever position, font, name and size the caller gave the
        ' panel. The height of 353 holds the last row, which starts at y 323 and is 24 tall, so it
        ' ends at 347 with 6 pixels to spare; AutoScroll adds scroll bars if the panel is later
        ' made smaller than its contents.
        Panel1.Location = New System.Drawing.Point(69, 75)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Renames the caller's panel, so any lookup by control name finds "Panel1" after
        ' construction.
        Panel1.Name = "Panel1"
        Panel1.Padding = New Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 353)
        Panel1.TabIndex = 1
        '
        'Label021_x1
        '
        Me.Label021_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 1 sits at y 11, and every later row adds 24: row 2 is at 35, row 3 at 59, and so on
        ' until row 14 at 11 + 13 × 24 = 323. Labels always start at x 18 and inputs at x 178.
        Me.Label021_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label021_x1.Name = "Label021_x1"
        Me.Label021_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' Labels are 152 wide, ending at x 170 and leaving an 8-pixel gap before the input column
        ' at 178.
        Me.Label021_x1.Size = New System.Drawing.Size(152, 24)
        ' Label tab indexes run from 17 upward, above every input's 0 to 15, so they never push
        ' ahead of an input in tab order.
        Me.Label021_x1.TabIndex = 17
        ' The first two captions come from zdat.variableItems.returnString with a numeric key and
        ' an English caption as the second argument; rows 3 to 14 assign fixed literal text
        ' instead.
        Me.Label021_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD021StartChainage_x1
        '
        Me.txtD021StartChainage_x1.AcceptsReturn = True
        Me.txtD021StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD021StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD021StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD021StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD021StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' In WinForms a MaxLength of 0 removes the typed-length cap rather than blocking input, so
        ' chainage text of any length is accepted.
        Me.txtD021StartChainage_x1.MaxLength = 0
        Me.txtD021StartChainage_x1.Name = "txtD021StartChainage_x1"
        Me.txtD021StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The box runs from x 178 to 370, leaving a 6-pixel gap before the picker button at x 376.
        Me.txtD021StartChainage_x1.Size = New System.Drawing.Size(192, 21)
        ' Tab order for the top rows is start box 0, start button 1, end box 2, end button 3, so
        ' the keyboard visits each picker right after its box.
        Me.txtD021StartChainage_x1.TabIndex = 0
        '
        'cmd021StartChainage_x1
        '
        Me.cmd021StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd021StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd021StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd021StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The button is 22 wide and starts at x 376, so it ends at 398, the same right edge as the
        ' 220-wide drop-downs that start at 178.
        Me.cmd021StartChainage_x1.Location = New System.Drawing.Point(376, 11)
        Me.cmd021StartChainage_x1.Name = "cmd021StartChainage_x1"
        Me.cmd021StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd021StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd021StartChainage_x1.TabIndex = 1
        ' Turning visual-style back colour off makes the button paint its SystemColors.Control
        ' BackColor, which sits behind the pointer image assigned near the end of the constructor.
        Me.cmd021StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label021_x2
        '
        Me.Label021_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label021_x2.Name = "Label021_x2"
        Me.Label021_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x2.TabIndex = 22
        ' Same lookup as the first caption, with a different numeric key and the end-chainage
        ' fallback text.
        Me.Label021_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD021EndChainage_x2
        '
        Me.txtD021EndChainage_x2.AcceptsReturn = True
        Me.txtD021EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD021EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD021EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD021EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD021EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD021EndChainage_x2.MaxLength = 0
        Me.txtD021EndChainage_x2.Name = "txtD021EndChainage_x2"
        Me.txtD021EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD021EndChainage_x2.Size = New System.Drawing.Size(192, 21)
        ' Continues the tab sequence after the start button; the end button follows at 3 and the
        ' drop-downs take 4 to 15 from top to bottom.
        Me.txtD021EndChainage_x2.TabIndex = 2
        '
        'cmd021EndChainage_x2
        '
        Me.cmd021EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd021EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd021EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd021EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd021EndChainage_x2.Location = New System.Drawing.Point(376, 35)
        Me.cmd021EndChainage_x2.Name = "cmd021EndChainage_x2"
        Me.cmd021EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd021EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd021EndChainage_x2.TabIndex = 3
        Me.cmd021EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label021_x3
        '
        Me.Label021_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label021_x3.Name = "Label021_x3"
        Me.Label021_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x3.TabIndex = 26
        ' Unlike the two chainage captions, this and all later captions are plain literals, not
        ' returned by zdat.variableItems.returnString.
        Me.Label021_x3.Text = "Multi Section Batter Template"
        '
        'cbo021MultiSectionBatterTemplate_x3
        '
        Me.cbo021MultiSectionBatterTemplate_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021MultiSectionBatterTemplate_x3.Location = New System.Drawing.Point(178, 59)
        Me.cbo021MultiSectionBatterTemplate_x3.Name = "cbo021MultiSectionBatterTemplate_x3"
        ' All twelve drop-downs share this 220 × 21 size at x 178. None gets items here, so each
        ' starts empty until outside code fills it through its public field.
        Me.cbo021MultiSectionBatterTemplate_x3.Size = New System.Drawing.Size(220, 21)
        Me.cbo021MultiSectionBatterTemplate_x3.TabIndex = 4
        '
        'Label021_x4
        '
        Me.Label021_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label021_x4.Name = "Label021_x4"
        Me.Label021_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x4.TabIndex = 28
        Me.Label021_x4.Text = "Side"
        '
        'cbo021Side_x4
        '
        Me.cbo021Side_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021Side_x4.Location = New System.Drawing.Point(178, 83)
        Me.cbo021Side_x4.Name = "cbo021Side_x4"
        Me.cbo021Side_x4.Size = New System.Drawing.Size(220, 21)
        ' Every drop-down row repeats the same pattern: same x, y advanced by 24, and a TabIndex
        ' one higher than the row above.
        Me.cbo021Side_x4.TabIndex = 5
        '
        'Label021_x5
        '
        Me.Label021_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x5.Location = New System.Drawing.Point(18, 107)
        Me.Label021_x5.Name = "Label021_x5"
        Me.Label021_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x5.TabIndex = 30
        ' Rows 5 to 9 hold five alignment pickers with identical settings; only the caption, y
        ' position and tab index change, such as y 107 here and 203 for Alignment 5.
        Me.Label021_x5.Text = "Alignment 1"
        '
        'cbo021Alignment1_x5
        '
        Me.cbo021Alignment1_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021Alignment1_x5.Location = New System.Drawing.Point(178, 107)
        Me.cbo021Alignment1_x5.Name = "cbo021Alignment1_x5"
        Me.cbo021Alignment1_x5.Size = New System.Drawing.Size(220, 21)
        Me.cbo021Alignment1_x5.TabIndex = 6
        '
        'Label021_x6
        '
        Me.Label021_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x6.Location = New System.Drawing.Point(18, 131)
        Me.Label021_x6.Name = "Label021_x6"
        Me.Label021_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x6.TabIndex = 32
        Me.Label021_x6.Text = "Alignment 2"
        '
        'cbo021Alignment2_x6
        '
        Me.cbo021Alignment2_x6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021Alignment2_x6.Location = New System.Drawing.Point(178, 131)
        Me.cbo021Alignment2_x6.Name = "cbo021Alignment2_x6"
        Me.cbo021Alignment2_x6.Size = New System.Drawing.Size(220, 21)
        Me.cbo021Alignment2_x6.TabIndex = 7
        '
        'Label021_x7
        '
        Me.Label021_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x7.Location = New System.Drawing.Point(18, 155)
        Me.Label021_x7.Name = "Label021_x7"
        Me.Label021_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x7.TabIndex = 34
        Me.Label021_x7.Text = "Alignment 3"
        '
        'cbo021Alignment3_x7
        '
        Me.cbo021Alignment3_x7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021Alignment3_x7.Location = New System.Drawing.Point(178, 155)
        Me.cbo021Alignment3_x7.Name = "cbo021Alignment3_x7"
        Me.cbo021Alignment3_x7.Size = New System.Drawing.Size(220, 21)
        Me.cbo021Alignment3_x7.TabIndex = 8
        '
        'Label021_x8
        '
        Me.Label021_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x8.Location = New System.Drawing.Point(18, 179)
        Me.Label021_x8.Name = "Label021_x8"
        Me.Label021_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x8.TabIndex = 36
        Me.Label021_x8.Text = "Alignment 4"
        '
        'cbo021Alignment4_x8
        '
        Me.cbo021Alignment4_x8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021Alignment4_x8.Location = New System.Drawing.Point(178, 179)
        Me.cbo021Alignment4_x8.Name = "cbo021Alignment4_x8"
        Me.cbo021Alignment4_x8.Size = New System.Drawing.Size(220, 21)
        Me.cbo021Alignment4_x8.TabIndex = 9
        '
        'Label021_x9
        '
        Me.Label021_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x9.Location = New System.Drawing.Point(18, 203)
        Me.Label021_x9.Name = "Label021_x9"
        Me.Label021_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x9.TabIndex = 38
        Me.Label021_x9.Text = "Alignment 5"
        '
        'cbo021Alignment5_x9
        '
        Me.cbo021Alignment5_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021Alignment5_x9.Location = New System.Drawing.Point(178, 203)
        Me.cbo021Alignment5_x9.Name = "cbo021Alignment5_x9"
        Me.cbo021Alignment5_x9.Size = New System.Drawing.Size(220, 21)
        Me.cbo021Alignment5_x9.TabIndex = 10
        '
        'Label021_x10
        '
        Me.Label021_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x10.Location = New System.Drawing.Point(18, 227)
        Me.Label021_x10.Name = "Label021_x10"
        Me.Label021_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x10.TabIndex = 40
        ' Rows 10 to 14 hold five string pickers built the same way as the alignment rows,
        ' starting at y 227.
        Me.Label021_x10.Text = "String 1"
        '
        'cbo021String1_x10
        '
        Me.cbo021String1_x10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021String1_x10.Location = New System.Drawing.Point(178, 227)
        Me.cbo021String1_x10.Name = "cbo021String1_x10"
        Me.cbo021String1_x10.Size = New System.Drawing.Size(220, 21)
        Me.cbo021String1_x10.TabIndex = 11
        '
        'Label021_x11
        '
        Me.Label021_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x11.Location = New System.Drawing.Point(18, 251)
        Me.Label021_x11.Name = "Label021_x11"
        Me.Label021_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x11.TabIndex = 41
        ' Label tab indexes skip values, for example 41 here and 44 on the next row. Only their
        ' order relative to the inputs matters, and all of them stay above 15.
        Me.Label021_x11.Text = "String 2"
        '
        'cbo021String2_x11
        '
        Me.cbo021String2_x11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021String2_x11.Location = New System.Drawing.Point(178, 251)
        Me.cbo021String2_x11.Name = "cbo021String2_x11"
        Me.cbo021String2_x11.Size = New System.Drawing.Size(220, 21)
        Me.cbo021String2_x11.TabIndex = 12
        '
        'Label021_x12
        '
        Me.Label021_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x12.Location = New System.Drawing.Point(18, 275)
        Me.Label021_x12.Name = "Label021_x12"
        Me.Label021_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x12.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x12.TabIndex = 44
        Me.Label021_x12.Text = "String 3"
        '
        'cbo021String3_x12
        '
        Me.cbo021String3_x12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021String3_x12.Location = New System.Drawing.Point(178, 275)
        Me.cbo021String3_x12.Name = "cbo021String3_x12"
        Me.cbo021String3_x12.Size = New System.Drawing.Size(220, 21)
        Me.cbo021String3_x12.TabIndex = 13
        '
        'Label021_x13
        '
        Me.Label021_x13.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x13.Location = New System.Drawing.Point(18, 299)
        Me.Label021_x13.Name = "Label021_x13"
        Me.Label021_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x13.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x13.TabIndex = 45
        Me.Label021_x13.Text = "String 4"
        '
        'cbo021String4_x13
        '
        Me.cbo021String4_x13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021String4_x13.Location = New System.Drawing.Point(178, 299)
        Me.cbo021String4_x13.Name = "cbo021String4_x13"
        Me.cbo021String4_x13.Size = New System.Drawing.Size(220, 21)
        Me.cbo021String4_x13.TabIndex = 14
        '
        'Label021_x14
        '
        Me.Label021_x14.BackColor = System.Drawing.SystemColors.Control
        Me.Label021_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label021_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label021_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label021_x14.Location = New System.Drawing.Point(18, 323)
        Me.Label021_x14.Name = "Label021_x14"
        Me.Label021_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label021_x14.Size = New System.Drawing.Size(152, 24)
        Me.Label021_x14.TabIndex = 46
        Me.Label021_x14.Text = "String 5"
        '
        'cbo021String5_x14
        '
        Me.cbo021String5_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo021String5_x14.Location = New System.Drawing.Point(178, 323)
        Me.cbo021String5_x14.Name = "cbo021String5_x14"
        Me.cbo021String5_x14.Size = New System.Drawing.Size(220, 21)
        ' The last input takes TabIndex 15, so the inputs fill 0 to 15 with no gaps: 2 boxes, 2
        ' buttons and 12 drop-downs.
        Me.cbo021String5_x14.TabIndex = 15
        ' Passing False skips an immediate layout on resume, and PerformLayout then forces exactly
        ' one pass now that every control is configured.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both picker buttons get the same pointer image from the project resources. Centred
        ' layout keeps it unscaled in the middle of the 22 × 22 face.
        cmd021StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd021StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        cmd021EndChainage_x2.BackgroundImage = My.Resources.pointer
        cmd021EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        ' Handlers are wired only after all controls are configured, so building the form raises
        ' no events. Each lambda drops sender and e, which means listeners cannot tell which
        ' control fired, and a later RemoveHandler given a new lambda would not detach these.
        AddHandler Me.txtD021StartChainage_x1.TextChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        ' Clicking the start picker raises buttonclick with the start box. If a listener then
        ' writes into that box, its TextChanged handler above fires and dataEditE is raised as
        ' well.
        AddHandler Me.cmd021StartChainage_x1.Click, Sub(sender As Object, e As EventArgs) buttonStartclicked()
        ' TextChanged fires on every keystroke and on any code assignment to Text, so typing
        ' "1250" raises dataEditE four times, once per character.
        AddHandler Me.txtD021EndChainage_x2.TextChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        ' Mirror of the start picker wiring for the end chainage row.
        AddHandler Me.cmd021EndChainage_x2.Click, Sub(sender As Object, e As EventArgs) buttonEndclicked()
        ' SelectedIndexChanged also fires when code sets SelectedIndex or clears the items, so
        ' filling or preselecting these drop-downs from outside raises dataEditE just as a user
        ' pick does.
        AddHandler Me.cbo021MultiSectionBatterTemplate_x3.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021Side_x4.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        ' The five alignment drop-downs and the five string drop-downs below are wired
        ' identically; a new row needs its own AddHandler here to report edits.
        AddHandler Me.cbo021Alignment1_x5.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021Alignment2_x6.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021Alignment3_x7.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021Alignment4_x8.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021Alignment5_x9.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021String1_x10.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021String2_x11.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021String3_x12.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021String4_x13.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()
        AddHandler Me.cbo021String5_x14.SelectedIndexChanged, Sub(sender As Object, e As EventArgs) dataEdit()

    End Sub

    ''' <summary>
    ''' The constructor's same-named parameter shadows this field, so the layout above never reads
    ''' or sets it; it holds a value only if outside code assigns one.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Control fields are public, so callers can fill the drop-downs and read the entered values
    ''' directly. The _xN suffix matches the row number from the top, 1 to 14. No Handles clauses
    ''' use WithEvents; all event wiring is done with AddHandler in the constructor.
    ''' </summary>
    Public WithEvents Label021_x1 As System.Windows.Forms.Label
    ''' <summary>
    ''' This instance is the one raised through buttonclick by the start picker, so a listener can
    ''' compare the received reference against this field to see which row asked.
    ''' </summary>
    Public WithEvents txtD021StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd021StartChainage_x1 As System.Windows.Forms.Button

    Public WithEvents Label021_x2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Counterpart of the start box for the end picker; it is passed through buttonclick by
    ''' buttonEndclicked.
    ''' </summary>
    Public WithEvents txtD021EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd021EndChainage_x2 As System.Windows.Forms.Button

    Public WithEvents Label021_x3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Every ComboBox field from here down is a DropDownList created empty in the constructor.
    ''' </summary>
    Public WithEvents cbo021MultiSectionBatterTemplate_x3 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x4 As System.Windows.Forms.Label
    Public WithEvents cbo021Side_x4 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x5 As System.Windows.Forms.Label
    Public WithEvents cbo021Alignment1_x5 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x6 As System.Windows.Forms.Label
    Public WithEvents cbo021Alignment2_x6 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x7 As System.Windows.Forms.Label
    Public WithEvents cbo021Alignment3_x7 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x8 As System.Windows.Forms.Label
    Public WithEvents cbo021Alignment4_x8 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x9 As System.Windows.Forms.Label
    Public WithEvents cbo021Alignment5_x9 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x10 As System.Windows.Forms.Label
    Public WithEvents cbo021String1_x10 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x11 As System.Windows.Forms.Label
    Public WithEvents cbo021String2_x11 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x12 As System.Windows.Forms.Label
    Public WithEvents cbo021String3_x12 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x13 As System.Windows.Forms.Label
    Public WithEvents cbo021String4_x13 As System.Windows.Forms.ComboBox

    Public WithEvents Label021_x14 As System.Windows.Forms.Label
    Public WithEvents cbo021String5_x14 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Its empty body returns the Double default of 0 to any caller through IEditor2.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Starts as the constructor's classID. Setting it only replaces the stored string; no event is
    ''' raised and no control changes.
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

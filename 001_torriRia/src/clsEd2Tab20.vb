' Builds a data-entry panel for start and end chainages, a side choice, two alignment choices,
' eight cut and fill slopes and a constant-slopes flag, inside a panel the caller supplies, and
' exposes it through IEditor2. The constructor runs in a fixed order: create every control, add
' them to the panel while layout is suspended, set position, size, font and tab order, resume
' layout, and only then attach event handlers. Every value change on any input goes through
' dataEdit, which raises the single argument-less dataEditE event. The two small buttons instead
' raise buttonclick, passing the start or end chainage text box. The classID string given at
' construction is kept and exposed through the fid property.
Imports System.Windows.Forms

''' <summary>
''' The class has no window of its own. It fills and reconfigures a panel owned by the caller, and
''' hosts reach the inputs through the public control fields below.
''' </summary>
Public Class clsEd2Tab20
	Implements IEditor2
	''' <summary>
	''' Backing store for fid. It is set from classID in New and changed only through the fid
	''' setter; nothing else in the class reads it.
	''' </summary>
	Private _Fid As String
	
	''' <summary>
	''' The event carries no arguments, so a listener learns only that some input changed, not which
	''' one or what its new value is. It must read the public control fields to find out. It fires
	''' once per TextChanged, so typing in a text box raises it on every keystroke.
	''' </summary>
	Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The listener receives the TextBox object itself rather than its text, so it can both read
    ''' and overwrite the chainage field tied to the pressed button.
    ''' </summary>
    Public Event buttonclick(textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Attached to the start button's Click event. VB relaxed delegate conversion drops Click's
    ''' sender and EventArgs, which is why a parameterless Sub can be used as the handler. It always
    ''' forwards the start chainage text box.
    ''' </summary>
    Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' VB event names are case-insensitive, so ButtonClick here is the buttonclick event
        ' declared above. If no listener is attached, RaiseEvent does nothing.
        RaiseEvent ButtonClick(txtD018StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Mirror of buttonStartclicked for the end button. It always forwards the end chainage text
    ''' box, so the listener can tell the two buttons apart only by which TextBox it receives.
    ''' </summary>
    Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent ButtonClick(txtD018EndChainage_x2)
    End Sub

    ''' <summary>
    ''' Single funnel for all fourteen change handlers wired in New. Because it is also an IEditor2
    ''' member, a host can call it directly to raise dataEditE without any control having changed.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    ''' <summary>
    ''' The parameter Panel1 shadows the field of the same name, so inside New every Panel1
    ''' reference means the panel passed in. Passing Nothing ends in a NullReferenceException at the
    ''' first Panel1 member access. The steps must keep their order: handlers are attached last so
    ''' that setting initial values does not raise dataEditE.
    ''' </summary>
    Sub New(Panel1 As Global.System.Windows.Forms.Panel, classID As String)
		_Fid = classID
		' Every control is created before any is added or configured: ten text boxes, three combo
		' boxes, two buttons, one check box and thirteen labels, twenty-nine in all.
		Me.txtD018StartChainage_x1 = New System.Windows.Forms.TextBox()
		Me.cbo018LeftMaximumOffsetAlignment_x12 = New System.Windows.Forms.ComboBox()
		Me.cbo018RightMaximumOffsetAlignment_x13 = New System.Windows.Forms.ComboBox()
		Me.cmd018StartChainage_x1 = New System.Windows.Forms.Button()
		Me.txtD018EndChainage_x2 = New System.Windows.Forms.TextBox()
		Me.cmd018EndChainage_x2 = New System.Windows.Forms.Button()
		Me.txtS018StartLeftCutSlope1_x3 = New System.Windows.Forms.TextBox()
		Me.txtS018StartLeftFillSlope1_x4 = New System.Windows.Forms.TextBox()
		Me.txtS018StartRightCutSlope1_x5 = New System.Windows.Forms.TextBox()
		Me.txtS018StartRightFillSlope1_x6 = New System.Windows.Forms.TextBox()
		Me.txtS018EndLeftCutSlope1_x8 = New System.Windows.Forms.TextBox()
		Me.txtS018EndLeftFillSlope1_x9 = New System.Windows.Forms.TextBox()
		Me.txtS018EndRightCutSlope1_x10 = New System.Windows.Forms.TextBox()
		Me.txtS018EndRightFillSlope1_x11 = New System.Windows.Forms.TextBox()
		Me.cbo018SidetoApply_x14 = New System.Windows.Forms.ComboBox()
		Me.chk018ConstantSlopes_x7 = New System.Windows.Forms.CheckBox()
		' Label suffixes run _x1 to _x14 but skip _x7, because the _x7 check box shows its own
		' Text. Each label's suffix matches the input it sits beside, for example Label018_x3
		' beside txtS018StartLeftCutSlope1_x3.
		Me.Label018_x1 = New System.Windows.Forms.Label()
		Me.Label018_x2 = New System.Windows.Forms.Label()
		Me.Label018_x14 = New System.Windows.Forms.Label()
		Me.Label018_x12 = New System.Windows.Forms.Label()
		Me.Label018_x3 = New System.Windows.Forms.Label()
		Me.Label018_x4 = New System.Windows.Forms.Label()
		Me.Label018_x5 = New System.Windows.Forms.Label()
		Me.Label018_x6 = New System.Windows.Forms.Label()
		Me.Label018_x8 = New System.Windows.Forms.Label()
		Me.Label018_x9 = New System.Windows.Forms.Label()
		Me.Label018_x10 = New System.Windows.Forms.Label()
		Me.Label018_x11 = New System.Windows.Forms.Label()
		Me.Label018_x13 = New System.Windows.Forms.Label()
		' Suspending layout batches the twenty-nine Add calls and the many property changes below
		' into one layout pass. It stays in force until the ResumeLayout call after the last label
		' is configured.
		Panel1.SuspendLayout()
		' AutoScroll shows scroll bars only when children reach past the client area. The lowest
		' row ends at y 338 + 21 = 359, which fits within the 386-pixel height set below. Bars
		' therefore appear only if the panel ends up smaller than that.
		Panel1.AutoScroll = True
		' Controls.Add appends to whatever the panel already holds and clears nothing. Building a
		' second editor on the same panel leaves the first set of controls there too. Add order
		' sets z-order; keyboard order comes from the TabIndex values set below.
		Panel1.Controls.Add(Me.txtD018StartChainage_x1)
		Panel1.Controls.Add(Me.cbo018LeftMaximumOffsetAlignment_x12)
		Panel1.Controls.Add(Me.cbo018RightMaximumOffsetAlignment_x13)
		Panel1.Controls.Add(Me.cmd018StartChainage_x1)
		Panel1.Controls.Add(Me.txtD018EndChainage_x2)
		Panel1.Controls.Add(Me.cmd018EndChainage_x2)
		Panel1.Controls.Add(Me.txtS018StartLeftCutSlope1_x3)
		Panel1.Controls.Add(Me.txtS018StartLeftFillSlope1_x4)
		Panel1.Controls.Add(Me.txtS018StartRightCutSlope1_x5)
		Panel1.Controls.Add(Me.txtS018StartRightFillSlope1_x6)
		Panel1.Controls.Add(Me.txtS018EndLeftCutSlope1_x8)
		Panel1.Controls.Add(Me.txtS018EndLeftFillSlope1_x9)
		Panel1.Controls.Add(Me.txtS018EndRightCutSlope1_x10)
		Panel1.Controls.Add(Me.txtS018EndRightFillSlope1_x11)
		Panel1.Controls.Add(Me.cbo018SidetoApply_x14)
		Panel1.Controls.Add(Me.chk018ConstantSlopes_x7)
		Panel1.Controls.Add(Me.Label018_x1)
		Panel1.Controls.Add(Me.Label018_x2)
		Panel1.Controls.Add(Me.Label018_x14)
		Panel1.Controls.Add(Me.Label018_x12)
		Panel1.Controls.Add(Me.Label018_x3)
		Panel1.Controls.Add(Me.Label018_x4)
		Panel1.Controls.Add(Me.Label018_x5)
		Panel1.Controls.Add(Me.Label018_x6)
		Panel1.Controls.Add(Me.Label018_x8)
		Panel1.Controls.Add(Me.Label018_x9)
		Panel1.Controls.Add(Me.Label018_x10)
		Panel1.Controls.Add(Me.Label018_x11)
		Panel1.Controls.Add(Me.Label018_x13)
		' The constructor overrides the caller's panel location, font, name, padding, size and tab
		' index, so values set on the panel beforehand do not survive construction.
		Panel1.Location = New System.Drawing.Point(15, 33)
		Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Panel1.Name = "Panel1"
		Panel1.Padding = New System.Windows.Forms.Padding(5)
		Panel1.Size = New System.Drawing.Size(470, 386)
		Panel1.TabIndex = 1
		' Every text box uses the same pattern: x 178, width 192, so its right edge sits at 370.
		' The 22-pixel chainage buttons at x 376 leave a 6-pixel gap to the right of their text
		' boxes.
		Me.txtD018StartChainage_x1.AcceptsReturn = True
		Me.txtD018StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
		Me.txtD018StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtD018StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtD018StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtD018StartChainage_x1.Location = New System.Drawing.Point(178, 11)
		' In WinForms, a MaxLength of 0 removes the explicit character cap and leaves the TextBox
		' at its built-in maximum. The same value is used for every text box here.
		Me.txtD018StartChainage_x1.MaxLength = 0
		Me.txtD018StartChainage_x1.Name = "txtD018StartChainage_x1"
		Me.txtD018StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtD018StartChainage_x1.Size = New System.Drawing.Size(192, 21)
		' Inputs take tab indices 0 to 15 in this sequence: start text 0, start button 1, end text
		' 2, end button 3, side combo 4, left alignment combo 5, start-left cut and fill 6 and 7,
		' right alignment combo 8, start-right cut and fill 9 and 10, check box 11, end slopes 12
		' to 15. Labels take 16 and higher and do not receive focus.
		Me.txtD018StartChainage_x1.TabIndex = 0
		' DropDownList lets the user only pick existing items, not type. No items are added
		' anywhere in this class, so a selection, and therefore SelectedIndexChanged, depends on
		' the list being filled from outside through this public field.
		Me.cbo018LeftMaximumOffsetAlignment_x12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		' At 290 pixels the open list is wider than the 220-pixel closed box, so longer entries
		' can be read in full when the list drops down.
		Me.cbo018LeftMaximumOffsetAlignment_x12.DropDownWidth = 290
		Me.cbo018LeftMaximumOffsetAlignment_x12.Location = New System.Drawing.Point(178, 136)
		Me.cbo018LeftMaximumOffsetAlignment_x12.Name = "cbo018LeftMaximumOffsetAlignment_x12"
		' Width 220 from x 178 puts the right edge at 398, the same as the buttons' right edge
		' (376 + 22). The two alignment combos therefore span both the text column and the button
		' column.
		Me.cbo018LeftMaximumOffsetAlignment_x12.Size = New System.Drawing.Size(220, 21)
		Me.cbo018LeftMaximumOffsetAlignment_x12.TabIndex = 5
		Me.cbo018RightMaximumOffsetAlignment_x13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbo018RightMaximumOffsetAlignment_x13.DropDownWidth = 290
		Me.cbo018RightMaximumOffsetAlignment_x13.Location = New System.Drawing.Point(178, 214)
		Me.cbo018RightMaximumOffsetAlignment_x13.Name = "cbo018RightMaximumOffsetAlignment_x13"
		Me.cbo018RightMaximumOffsetAlignment_x13.Size = New System.Drawing.Size(220, 21)
		Me.cbo018RightMaximumOffsetAlignment_x13.TabIndex = 8
		Me.cmd018StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
		Me.cmd018StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmd018StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd018StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
		' The button sits at y 9 against the text box's 11 and is 22 pixels tall against 21, so it
		' starts 2 pixels higher. It has no Text; its only face is the pointer image assigned
		' after layout resumes.
		Me.cmd018StartChainage_x1.Location = New System.Drawing.Point(376, 9)
		Me.cmd018StartChainage_x1.Name = "cmd018StartChainage_x1"
		Me.cmd018StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmd018StartChainage_x1.Size = New System.Drawing.Size(22, 22)
		Me.cmd018StartChainage_x1.TabIndex = 1
		Me.cmd018StartChainage_x1.UseVisualStyleBackColor = False
		Me.txtD018EndChainage_x2.AcceptsReturn = True
		Me.txtD018EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
		Me.txtD018EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtD018EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtD018EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
		' Rows are spaced 24 pixels apart: 11, 35 and 59 for the two chainages and the side combo.
		' The slope rows sit at 87, 111, 165 and 189 for the start values and at 266, 290, 314 and
		' 338 for the end values.
		Me.txtD018EndChainage_x2.Location = New System.Drawing.Point(178, 35)
		Me.txtD018EndChainage_x2.MaxLength = 0
		Me.txtD018EndChainage_x2.Name = "txtD018EndChainage_x2"
		Me.txtD018EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtD018EndChainage_x2.Size = New System.Drawing.Size(192, 21)
		Me.txtD018EndChainage_x2.TabIndex = 2
		Me.cmd018EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
		Me.cmd018EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmd018EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmd018EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmd018EndChainage_x2.Location = New System.Drawing.Point(376, 33)
		Me.cmd018EndChainage_x2.Name = "cmd018EndChainage_x2"
		Me.cmd018EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmd018EndChainage_x2.Size = New System.Drawing.Size(22, 22)
		Me.cmd018EndChainage_x2.TabIndex = 3
		Me.cmd018EndChainage_x2.UseVisualStyleBackColor = False
		Me.txtS018StartLeftCutSlope1_x3.AcceptsReturn = True
		Me.txtS018StartLeftCutSlope1_x3.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018StartLeftCutSlope1_x3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018StartLeftCutSlope1_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018StartLeftCutSlope1_x3.ForeColor = System.Drawing.SystemColors.WindowText
		' The start-left slope pair sits above the left alignment combo (y 136), and the
		' start-right pair sits above the right alignment combo (y 214). Each side's slopes and
		' alignment choice are grouped together vertically.
		Me.txtS018StartLeftCutSlope1_x3.Location = New System.Drawing.Point(178, 87)
		Me.txtS018StartLeftCutSlope1_x3.MaxLength = 0
		Me.txtS018StartLeftCutSlope1_x3.Name = "txtS018StartLeftCutSlope1_x3"
		Me.txtS018StartLeftCutSlope1_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018StartLeftCutSlope1_x3.Size = New System.Drawing.Size(192, 21)
		Me.txtS018StartLeftCutSlope1_x3.TabIndex = 6
		Me.txtS018StartLeftFillSlope1_x4.AcceptsReturn = True
		Me.txtS018StartLeftFillSlope1_x4.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018StartLeftFillSlope1_x4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018StartLeftFillSlope1_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018StartLeftFillSlope1_x4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtS018StartLeftFillSlope1_x4.Location = New System.Drawing.Point(178, 111)
		Me.txtS018StartLeftFillSlope1_x4.MaxLength = 0
		Me.txtS018StartLeftFillSlope1_x4.Name = "txtS018StartLeftFillSlope1_x4"
		Me.txtS018StartLeftFillSlope1_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018StartLeftFillSlope1_x4.Size = New System.Drawing.Size(192, 21)
		Me.txtS018StartLeftFillSlope1_x4.TabIndex = 7
		Me.txtS018StartRightCutSlope1_x5.AcceptsReturn = True
		Me.txtS018StartRightCutSlope1_x5.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018StartRightCutSlope1_x5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018StartRightCutSlope1_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018StartRightCutSlope1_x5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtS018StartRightCutSlope1_x5.Location = New System.Drawing.Point(178, 165)
		Me.txtS018StartRightCutSlope1_x5.MaxLength = 0
		Me.txtS018StartRightCutSlope1_x5.Name = "txtS018StartRightCutSlope1_x5"
		Me.txtS018StartRightCutSlope1_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018StartRightCutSlope1_x5.Size = New System.Drawing.Size(192, 21)
		Me.txtS018StartRightCutSlope1_x5.TabIndex = 9
		Me.txtS018StartRightFillSlope1_x6.AcceptsReturn = True
		Me.txtS018StartRightFillSlope1_x6.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018StartRightFillSlope1_x6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018StartRightFillSlope1_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018StartRightFillSlope1_x6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtS018StartRightFillSlope1_x6.Location = New System.Drawing.Point(178, 189)
		Me.txtS018StartRightFillSlope1_x6.MaxLength = 0
		Me.txtS018StartRightFillSlope1_x6.Name = "txtS018StartRightFillSlope1_x6"
		Me.txtS018StartRightFillSlope1_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018StartRightFillSlope1_x6.Size = New System.Drawing.Size(192, 21)
		Me.txtS018StartRightFillSlope1_x6.TabIndex = 10
		Me.txtS018EndLeftCutSlope1_x8.AcceptsReturn = True
		Me.txtS018EndLeftCutSlope1_x8.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018EndLeftCutSlope1_x8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018EndLeftCutSlope1_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018EndLeftCutSlope1_x8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtS018EndLeftCutSlope1_x8.Location = New System.Drawing.Point(178, 266)
		Me.txtS018EndLeftCutSlope1_x8.MaxLength = 0
		Me.txtS018EndLeftCutSlope1_x8.Name = "txtS018EndLeftCutSlope1_x8"
		Me.txtS018EndLeftCutSlope1_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018EndLeftCutSlope1_x8.Size = New System.Drawing.Size(192, 21)
		Me.txtS018EndLeftCutSlope1_x8.TabIndex = 12
		Me.txtS018EndLeftFillSlope1_x9.AcceptsReturn = True
		Me.txtS018EndLeftFillSlope1_x9.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018EndLeftFillSlope1_x9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018EndLeftFillSlope1_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018EndLeftFillSlope1_x9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtS018EndLeftFillSlope1_x9.Location = New System.Drawing.Point(178, 290)
		Me.txtS018EndLeftFillSlope1_x9.MaxLength = 0
		Me.txtS018EndLeftFillSlope1_x9.Name = "txtS018EndLeftFillSlope1_x9"
		Me.txtS018EndLeftFillSlope1_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018EndLeftFillSlope1_x9.Size = New System.Drawing.Size(192, 21)
		Me.txtS018EndLeftFillSlope1_x9.TabIndex = 13
		Me.txtS018EndRightCutSlope1_x10.AcceptsReturn = True
		Me.txtS018EndRightCutSlope1_x10.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018EndRightCutSlope1_x10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018EndRightCutSlope1_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018EndRightCutSlope1_x10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtS018EndRightCutSlope1_x10.Location = New System.Drawing.Point(178, 314)
		Me.txtS018EndRightCutSlope1_x10.MaxLength = 0
		Me.txtS018EndRightCutSlope1_x10.Name = "txtS018EndRightCutSlope1_x10"
		Me.txtS018EndRightCutSlope1_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018EndRightCutSlope1_x10.Size = New System.Drawing.Size(192, 21)
		Me.txtS018EndRightCutSlope1_x10.TabIndex = 14
		Me.txtS018EndRightFillSlope1_x11.AcceptsReturn = True
		Me.txtS018EndRightFillSlope1_x11.BackColor = System.Drawing.SystemColors.Window
		Me.txtS018EndRightFillSlope1_x11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtS018EndRightFillSlope1_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtS018EndRightFillSlope1_x11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtS018EndRightFillSlope1_x11.Location = New System.Drawing.Point(178, 338)
		Me.txtS018EndRightFillSlope1_x11.MaxLength = 0
		Me.txtS018EndRightFillSlope1_x11.Name = "txtS018EndRightFillSlope1_x11"
		Me.txtS018EndRightFillSlope1_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtS018EndRightFillSlope1_x11.Size = New System.Drawing.Size(192, 21)
		Me.txtS018EndRightFillSlope1_x11.TabIndex = 15
		' The side combo uses the same 192-pixel width as the text boxes rather than the 220 of
		' the alignment combos, ending at x 370 like the chainage fields.
		Me.cbo018SidetoApply_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbo018SidetoApply_x14.Location = New System.Drawing.Point(178, 59)
		Me.cbo018SidetoApply_x14.Name = "cbo018SidetoApply_x14"
		Me.cbo018SidetoApply_x14.Size = New System.Drawing.Size(192, 21)
		Me.cbo018SidetoApply_x14.TabIndex = 4
		Me.chk018ConstantSlopes_x7.BackColor = System.Drawing.SystemColors.Control
		' The check box starts checked, and this is set before its CheckedChanged handler is
		' attached, so construction raises no dataEditE. Checked and CheckState are both set to
		' the same state, so they agree.
		Me.chk018ConstantSlopes_x7.Checked = True
		Me.chk018ConstantSlopes_x7.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chk018ConstantSlopes_x7.Cursor = System.Windows.Forms.Cursors.Default
		Me.chk018ConstantSlopes_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chk018ConstantSlopes_x7.ForeColor = System.Drawing.SystemColors.ControlText
		' At y 241 the check box sits between the right alignment combo (214) and the first end
		' slope (266), dividing the start-slope rows from the end-slope rows.
		Me.chk018ConstantSlopes_x7.Location = New System.Drawing.Point(178, 241)
		Me.chk018ConstantSlopes_x7.Name = "chk018ConstantSlopes_x7"
		Me.chk018ConstantSlopes_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chk018ConstantSlopes_x7.Size = New System.Drawing.Size(152, 24)
		Me.chk018ConstantSlopes_x7.TabIndex = 11
		Me.chk018ConstantSlopes_x7.Text = "Constant Slopes"
		Me.chk018ConstantSlopes_x7.UseVisualStyleBackColor = False
		Me.Label018_x1.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x1.Location = New System.Drawing.Point(8, 11)
		Me.Label018_x1.Name = "Label018_x1"
		Me.Label018_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x1.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x1.TabIndex = 16
		' Only the two chainage labels take their text from zdat.variableItems.returnString, each
		' given a number and a literal. Every other label uses a fixed literal.
		Me.Label018_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
		Me.Label018_x2.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x2.Location = New System.Drawing.Point(8, 35)
		Me.Label018_x2.Name = "Label018_x2"
		Me.Label018_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x2.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x2.TabIndex = 21
		Me.Label018_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
		Me.Label018_x14.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x14.Location = New System.Drawing.Point(8, 59)
		Me.Label018_x14.Name = "Label018_x14"
		Me.Label018_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x14.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x14.TabIndex = 44
		' Fixed literal text, unlike the two chainage labels above.
		Me.Label018_x14.Text = "Side to Apply"
		Me.Label018_x12.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x12.Location = New System.Drawing.Point(8, 141)
		Me.Label018_x12.Name = "Label018_x12"
		Me.Label018_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x12.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x12.TabIndex = 41
		Me.Label018_x12.Text = "Left Maximum Offset Alignment"
		Me.Label018_x3.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x3.Location = New System.Drawing.Point(8, 87)
		Me.Label018_x3.Name = "Label018_x3"
		Me.Label018_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x3.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x3.TabIndex = 25
		Me.Label018_x3.Text = "Start Left - Cut Slope 1:"
		Me.Label018_x4.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x4.Location = New System.Drawing.Point(8, 111)
		Me.Label018_x4.Name = "Label018_x4"
		Me.Label018_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x4.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x4.TabIndex = 27
		Me.Label018_x4.Text = "Start Left - Fill Slope 1:"
		Me.Label018_x5.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x5.Location = New System.Drawing.Point(8, 165)
		Me.Label018_x5.Name = "Label018_x5"
		Me.Label018_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x5.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x5.TabIndex = 29
		Me.Label018_x5.Text = "Start Right - Cut Slope 1:"
		Me.Label018_x6.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x6.Location = New System.Drawing.Point(8, 189)
		Me.Label018_x6.Name = "Label018_x6"
		Me.Label018_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x6.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x6.TabIndex = 31
		Me.Label018_x6.Text = "Start Right - Fill Slope 1:"
		Me.Label018_x8.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x8.Location = New System.Drawing.Point(8, 266)
		Me.Label018_x8.Name = "Label018_x8"
		Me.Label018_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x8.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x8.TabIndex = 33
		Me.Label018_x8.Text = "End Left - Cut Slope 1:"
		Me.Label018_x9.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x9.Location = New System.Drawing.Point(8, 290)
		Me.Label018_x9.Name = "Label018_x9"
		Me.Label018_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x9.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x9.TabIndex = 35
		Me.Label018_x9.Text = "End Left - Fill Slope 1:"
		Me.Label018_x10.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x10.Location = New System.Drawing.Point(8, 314)
		Me.Label018_x10.Name = "Label018_x10"
		Me.Label018_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x10.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x10.TabIndex = 37
		Me.Label018_x10.Text = "End Right - Cut Slope 1:"
		Me.Label018_x11.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x11.Location = New System.Drawing.Point(8, 338)
		Me.Label018_x11.Name = "Label018_x11"
		Me.Label018_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x11.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x11.TabIndex = 39
		Me.Label018_x11.Text = "End Right - Fill Slope 1:"
		Me.Label018_x13.BackColor = System.Drawing.SystemColors.Control
		Me.Label018_x13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label018_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label018_x13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label018_x13.Location = New System.Drawing.Point(8, 219)
		Me.Label018_x13.Name = "Label018_x13"
		Me.Label018_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label018_x13.Size = New System.Drawing.Size(171, 24)
		Me.Label018_x13.TabIndex = 43
		Me.Label018_x13.Text = "Right Maximum Offset Alignment"
		' ResumeLayout(False) re-enables layout without running a pass. PerformLayout then runs a
		' single pass over all the children added above.
		Panel1.ResumeLayout(False)
		Panel1.PerformLayout()

		' The pointer image is assigned after layout has resumed. It does not change the buttons'
		' fixed 22 by 22 size, and Center keeps it in the middle of each button.
		Me.cmd018StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
		Me.cmd018StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me.cmd018EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
		Me.cmd018EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		' Handlers are attached only after every initial value is set, so construction itself
		' raises no dataEditE. Moving any initial assignment, such as the check box's Checked,
		' below this point would make it fire during construction. VB relaxed delegate conversion
		' lets the parameterless dataEdit serve TextChanged, SelectedIndexChanged and
		' CheckedChanged alike.
		AddHandler Me.txtD018StartChainage_x1.TextChanged, AddressOf dataEdit
		AddHandler Me.cbo018LeftMaximumOffsetAlignment_x12.SelectedIndexChanged, AddressOf dataEdit
		AddHandler Me.cbo018RightMaximumOffsetAlignment_x13.SelectedIndexChanged, AddressOf dataEdit
		' Button clicks go to the button-specific subs, not to dataEdit, so a click alone does not
		' signal a data change. Only if the buttonclick listener then changes the text box's text
		' does its TextChanged handler raise dataEditE.
		AddHandler Me.cmd018StartChainage_x1.Click, AddressOf buttonStartclicked
		AddHandler Me.txtD018EndChainage_x2.TextChanged, AddressOf dataEdit
		AddHandler Me.cmd018EndChainage_x2.Click, AddressOf buttonEndclicked
		AddHandler Me.txtS018StartLeftCutSlope1_x3.TextChanged, AddressOf dataEdit
		AddHandler Me.txtS018StartLeftFillSlope1_x4.TextChanged, AddressOf dataEdit
		AddHandler Me.txtS018StartRightCutSlope1_x5.TextChanged, AddressOf dataEdit
		AddHandler Me.txtS018StartRightFillSlope1_x6.TextChanged, AddressOf dataEdit
		AddHandler Me.txtS018EndLeftCutSlope1_x8.TextChanged, AddressOf dataEdit
		AddHandler Me.txtS018EndLeftFillSlope1_x9.TextChanged, AddressOf dataEdit
		AddHandler Me.txtS018EndRightCutSlope1_x10.TextChanged, AddressOf dataEdit
		AddHandler Me.txtS018EndRightFillSlope1_x11.TextChanged, AddressOf dataEdit
		AddHandler Me.cbo018SidetoApply_x14.SelectedIndexChanged, AddressOf dataEdit
		' This is the last of fourteen change handlers: ten TextChanged, three
		' SelectedIndexChanged and one CheckedChanged, all routed to dataEdit. None are removed
		' anywhere in this class.
		AddHandler Me.chk018ConstantSlopes_x7.CheckedChanged, AddressOf dataEdit
	End Sub
	''' <summary>
	''' New works on its parameter of the same name, not on this field.
	''' </summary>
	Public WithEvents Panel1 As Global.System.Windows.Forms.Panel
	''' <summary>
	''' Every control is a public WithEvents field, so a host can read or set input values directly.
	''' No Handles clauses are used; all wiring is done with AddHandler in New.
	''' </summary>
	Public WithEvents txtD018StartChainage_x1 As Global.System.Windows.Forms.TextBox
	Public WithEvents cbo018LeftMaximumOffsetAlignment_x12 As Global.System.Windows.Forms.ComboBox
	Public WithEvents cbo018RightMaximumOffsetAlignment_x13 As Global.System.Windows.Forms.ComboBox
	Public WithEvents cmd018StartChainage_x1 As Global.System.Windows.Forms.Button
	Public WithEvents txtD018EndChainage_x2 As Global.System.Windows.Forms.TextBox
	Public WithEvents cmd018EndChainage_x2 As Global.System.Windows.Forms.Button
	Public WithEvents txtS018StartLeftCutSlope1_x3 As Global.System.Windows.Forms.TextBox
	Public WithEvents txtS018StartLeftFillSlope1_x4 As Global.System.Windows.Forms.TextBox
	Public WithEvents txtS018StartRightCutSlope1_x5 As Global.System.Windows.Forms.TextBox
	Public WithEvents txtS018StartRightFillSlope1_x6 As Global.System.Windows.Forms.TextBox
	Public WithEvents txtS018EndLeftCutSlope1_x8 As Global.System.Windows.Forms.TextBox
	Public WithEvents txtS018EndLeftFillSlope1_x9 As Global.System.Windows.Forms.TextBox
	Public WithEvents txtS018EndRightCutSlope1_x10 As Global.System.Windows.Forms.TextBox
	Public WithEvents txtS018EndRightFillSlope1_x11 As Global.System.Windows.Forms.TextBox
	Public WithEvents cbo018SidetoApply_x14 As Global.System.Windows.Forms.ComboBox
	Public WithEvents chk018ConstantSlopes_x7 As Global.System.Windows.Forms.CheckBox
	''' <summary>
	''' The labels are public like the inputs, so a host can change their text after construction,
	''' including the two chainage labels set from returnString.
	''' </summary>
	Public WithEvents Label018_x1 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x2 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x14 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x12 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x3 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x4 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x5 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x6 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x8 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x9 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x10 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x11 As Global.System.Windows.Forms.Label
	Public WithEvents Label018_x13 As Global.System.Windows.Forms.Label
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Exposes the identifier captured from classID in New.
    ''' </summary>
    Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            ' The setter replaces the stored value without any check, so Nothing or an empty
            ' string is accepted as is.
            _Fid = value
        End Set
    End Property
End Class

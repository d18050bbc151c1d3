''' <summary>
''' Editor page for one basin cross-section. The constructor builds 25 rows, each a label plus an
''' input, inside a panel supplied by the caller, with pick buttons on the two chainage rows. The
''' class reports back only through two events: dataEditE for any edit, and buttonclick for the pick
''' buttons.
''' </summary>
Public Class clsEd2Tab25
    Implements IEditor2
    ''' <summary>
    ''' Holds the classID given to New until it is replaced through fid.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' The event carries no arguments, so handlers learn only that something changed, not which
    ''' field changed or its new value.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Handlers get the chainage TextBox itself, not its text, so they can write a picked value
    ''' straight into it. That write fires TextChanged, so dataEditE is raised as well.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Hooked to the start button's Click; it always passes the starting chainage box.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' The TextBox is read from the field at the moment of the click, so it is the box the
        ' constructor placed in Panel1 unless the host later assigns a different control to the
        ' public field. The full path of a pick runs from the button's Click through this method
        ' to the host's buttonclick handler, which writes into the box; that write fires
        ' TextChanged, then dataEdit, then dataEditE. With no handler attached, RaiseEvent in VB
        ' does nothing, so the click has no effect and the box keeps its text.
        RaiseEvent buttonclick(Me.txtD023StartingChainage_x2)
    End Sub
    ''' <summary>
    ''' Hooked to the end button's Click; it always passes the ending chainage box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        ' This mirrors buttonStartclicked for the other box, and both raise the same buttonclick
        ' event. A handler therefore tells a start pick from an end pick only by the TextBox it
        ' receives, by comparing it with txtD023StartingChainage_x2 or txtD023EndingChainage_x3 or
        ' by reading its Name. The box is taken from the field when the click happens, not when
        ' New ran.
        RaiseEvent buttonclick(Me.txtD023EndingChainage_x3)
    End Sub
    ''' <summary>
    ''' This is the shared target for every TextChanged and SelectedIndexChanged handler added in
    ''' New. It raises dataEditE once per change event.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' Handlers run synchronously inside the control's own change event, before control returns
        ' to the control. Typing 12.5 into an empty box raises dataEditE four times, once per
        ' character, while pasting the same text raises it once. A handler that assigns a
        ' different value to any of these inputs re-enters dataEdit and raises dataEditE again,
        ' nested inside the first call. With no subscriber, RaiseEvent does nothing.
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' classID is stored without any check, so Nothing or a repeated value is kept exactly as
    ''' given.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        ' Nothing else in the class reads _Fid. Its value leaves the object only through the fid
        ' getter, and no step of the constructor depends on it.
        _Fid = classID
        ' Every control is created before any is added or configured, so the Controls.Add calls
        ' below never receive Nothing.
        Me.Label023_x2 = New System.Windows.Forms.Label()
        ' The page has 25 rows, with suffixes _x2 to _x26. Each row gets one Label and one input:
        ' 18 inputs are TextBoxes and 7 are ComboBoxes (rows 4, 13, 14, 17, 20, 23 and 26). Only
        ' rows 2 and 3 also get a pick Button, which makes 52 controls in all. None is held in a
        ' components container; once added to Panel1, each is disposed when the panel is disposed.
        Me.txtD023StartingChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd023StartingChainage_x2 = New System.Windows.Forms.Button()
        Me.Label023_x3 = New System.Windows.Forms.Label()
        Me.txtD023EndingChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd023EndingChainage_x3 = New System.Windows.Forms.Button()
        Me.Label023_x4 = New System.Windows.Forms.Label()
        ' A new ComboBox starts with an empty Items list and SelectedIndex −1. No member of this
        ' class adds items to any of the seven combos, so the user can pick nothing in them until
        ' the host fills Items.
        Me.cbo023AddBatterLink_x4 = New System.Windows.Forms.ComboBox()
        Me.Label023_x5 = New System.Windows.Forms.Label()
        Me.txtS023ForeslopeSlope1_x5 = New System.Windows.Forms.TextBox()
        Me.Label023_x6 = New System.Windows.Forms.Label()
        Me.txtS023ForeslopeWidth_x6 = New System.Windows.Forms.TextBox()
        Me.Label023_x7 = New System.Windows.Forms.Label()
        Me.txtS023BasinDepth_x7 = New System.Windows.Forms.TextBox()
        Me.Label023_x8 = New System.Windows.Forms.Label()
        Me.txtS023BasinSlope1_x8 = New System.Windows.Forms.TextBox()
        Me.Label023_x9 = New System.Windows.Forms.Label()
        Me.txtS023BasinWidth_x9 = New System.Windows.Forms.TextBox()
        Me.Label023_x10 = New System.Windows.Forms.Label()
        Me.txtS023BermWidth_x10 = New System.Windows.Forms.TextBox()
        Me.Label023_x11 = New System.Windows.Forms.Label()
        Me.txtS023CutSlope1_x11 = New System.Windows.Forms.TextBox()
        Me.Label023_x12 = New System.Windows.Forms.Label()
        Me.txtS023FillSlope1_x12 = New System.Windows.Forms.TextBox()
        Me.Label023_x13 = New System.Windows.Forms.Label()
        ' Like every combo on this page, this one starts empty. It cannot report a change through
        ' dataEditE until the host has given it items and a selection is made.
        Me.cbo023RoundingOption_x13 = New System.Windows.Forms.ComboBox()
        Me.Label023_x14 = New System.Windows.Forms.Label()
        Me.cbo023Roundby_x14 = New System.Windows.Forms.ComboBox()
        Me.Label023_x15 = New System.Windows.Forms.Label()
        Me.txtS023Roundingparameter_x15 = New System.Windows.Forms.TextBox()
        Me.Label023_x16 = New System.Windows.Forms.Label()
        Me.txtS023RoundingTessellation_x16 = New System.Windows.Forms.TextBox()
        Me.Label023_x17 = New System.Windows.Forms.Label()
        Me.cbo023PlaceLinedMaterials_x17 = New System.Windows.Forms.ComboBox()
        Me.Label023_x18 = New System.Windows.Forms.Label()
        Me.txtS023SlopeLimit11_x18 = New System.Windows.Forms.TextBox()
        Me.Label023_x19 = New System.Windows.Forms.Label()
        Me.txtS023Material1Thickness_x19 = New System.Windows.Forms.TextBox()
        Me.Label023_x20 = New System.Windows.Forms.Label()
        Me.cbo023Material1Type_x20 = New System.Windows.Forms.ComboBox()
        Me.Label023_x21 = New System.Windows.Forms.Label()
        Me.txtS023SlopeLimit21_x21 = New System.Windows.Forms.TextBox()
        Me.Label023_x22 = New System.Windows.Forms.Label()
        Me.txtS023Material2Thickness_x22 = New System.Windows.Forms.TextBox()
        Me.Label023_x23 = New System.Windows.Forms.Label()
        Me.cbo023Material2Type_x23 = New System.Windows.Forms.ComboBox()
        Me.Label023_x24 = New System.Windows.Forms.Label()
        Me.txtS023SlopeLimit31_x24 = New System.Windows.Forms.TextBox()
        Me.Label023_x25 = New System.Windows.Forms.Label()
        Me.txtS023Material3Thickness_x25 = New System.Windows.Forms.TextBox()
        Me.Label023_x26 = New System.Windows.Forms.Label()
        Me.cbo023Material3Type_x26 = New System.Windows.Forms.ComboBox()
        ' Inside New, Panel1 is the caller's panel passed in, and it must not be Nothing or this
        ' line throws. Nothing here clears Panel1.Controls, so calling New twice on one panel adds
        ' a second full set of controls at the same positions.
        Panel1.SuspendLayout()
        ' The rows reach well below the panel height: the last input ends at 587 + 21 = 608
        ' against a height of 440. AutoScroll is what makes the lower material rows reachable.
        Panel1.AutoScroll = True
        ' Add order only sets z-order, and the rows do not overlap, so it has no visible effect.
        ' Tab order comes from TabIndex, not from this order.
        Panel1.Controls.Add(Me.Label023_x2)
        ' Each Add makes Panel1 the control's Parent, so its Location is measured from the panel's
        ' top-left corner. After the 52 Adds, Panel1.Controls index 0 is Label023_x2 and index 51
        ' is cbo023Material3Type_x26, so a host that walks Controls by index meets them in this
        ' order.
        Panel1.Controls.Add(Me.txtD023StartingChainage_x2)
        Panel1.Controls.Add(Me.cmd023StartingChainage_x2)
        Panel1.Controls.Add(Me.Label023_x3)
        Panel1.Controls.Add(Me.txtD023EndingChainage_x3)
        Panel1.Controls.Add(Me.cmd023EndingChainage_x3)
        Panel1.Controls.Add(Me.Label023_x4)
        Panel1.Controls.Add(Me.cbo023AddBatterLink_x4)
        Panel1.Controls.Add(Me.Label023_x5)
        Panel1.Controls.Add(Me.txtS023ForeslopeSlope1_x5)
        Panel1.Controls.Add(Me.Label023_x6)
        Panel1.Controls.Add(Me.txtS023ForeslopeWidth_x6)
        Panel1.Controls.Add(Me.Label023_x7)
        Panel1.Controls.Add(Me.txtS023BasinDepth_x7)
        Panel1.Controls.Add(Me.Label023_x8)
        Panel1.Controls.Add(Me.txtS023BasinSlope1_x8)
        Panel1.Controls.Add(Me.Label023_x9)
        Panel1.Controls.Add(Me.txtS023BasinWidth_x9)
        Panel1.Controls.Add(Me.Label023_x10)
        Panel1.Controls.Add(Me.txtS023BermWidth_x10)
        Panel1.Controls.Add(Me.Label023_x11)
        Panel1.Controls.Add(Me.txtS023CutSlope1_x11)
        Panel1.Controls.Add(Me.Label023_x12)
        Panel1.Controls.Add(Me.txtS023FillSlope1_x12)
        Panel1.Controls.Add(Me.Label023_x13)
        ' The two rounding combos, rows 13 and 14, are added back to back in the same
        ' label-then-input pattern as the text rows. Nothing in the Add sequence marks a control
        ' as a combo or a textbox.
        Panel1.Controls.Add(Me.cbo023RoundingOption_x13)
        Panel1.Controls.Add(Me.Label023_x14)
        Panel1.Controls.Add(Me.cbo023Roundby_x14)
        Panel1.Controls.Add(Me.Label023_x15)
        Panel1.Controls.Add(Me.txtS023Roundingparameter_x15)
        Panel1.Controls.Add(Me.Label023_x16)
        Panel1.Controls.Add(Me.txtS023RoundingTessellation_x16)
        Panel1.Controls.Add(Me.Label023_x17)
        Panel1.Controls.Add(Me.cbo023PlaceLinedMaterials_x17)
        Panel1.Controls.Add(Me.Label023_x18)
        Panel1.Controls.Add(Me.txtS023SlopeLimit11_x18)
        Panel1.Controls.Add(Me.Label023_x19)
        Panel1.Controls.Add(Me.txtS023Material1Thickness_x19)
        Panel1.Controls.Add(Me.Label023_x20)
        Panel1.Controls.Add(Me.cbo023Material1Type_x20)
        Panel1.Controls.Add(Me.Label023_x21)
        Panel1.Controls.Add(Me.txtS023SlopeLimit21_x21)
        Panel1.Controls.Add(Me.Label023_x22)
        Panel1.Controls.Add(Me.txtS023Material2Thickness_x22)
        Panel1.Controls.Add(Me.Label023_x23)
        Panel1.Controls.Add(Me.cbo023Material2Type_x23)
        Panel1.Controls.Add(Me.Label023_x24)
        Panel1.Controls.Add(Me.txtS023SlopeLimit31_x24)
        Panel1.Controls.Add(Me.Label023_x25)
        Panel1.Controls.Add(Me.txtS023Material3Thickness_x25)
        Panel1.Controls.Add(Me.Label023_x26)
        ' After this line Panel1 holds 52 more children than it had before New ran. Any controls
        ' it already had keep their place, and because each Add puts the new control at the back
        ' of the z-order, those earlier controls sit in front of these.
        Panel1.Controls.Add(Me.cbo023Material3Type_x26)
        ' The caller's own location, font, name, size and tab index for the panel are overwritten
        ' here. Any placement the host sets before constructing this editor does not survive.
        Panel1.Location = New System.Drawing.Point(61, 35)
        ' Labels, textboxes and buttons each set their own Tahoma 8.25 font, so a later change to
        ' Panel1.Font leaves them unchanged. The seven combos set no Font, so they take the
        ' panel's font, and this line gives them the same face and size even though they were
        ' added before it ran. CType(0, Byte) is the GDI character-set argument of this Font
        ' constructor.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        ' Padding shifts only docked children, and no control here is docked. The columns at x 18
        ' and 178 are therefore measured from the panel edge itself, not from inside the 5 px
        ' padding.
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' At 440 px high, rows _x2 to _x18 fit fully, since the _x18 label ends at 395 + 24 = 419.
        ' The _x19 row, starting at 419, is cut off at 440. Rows _x20 to _x26 start at 443 or
        ' lower and show only after scrolling.
        Panel1.Size = New System.Drawing.Size(470, 440)
        ' This TabIndex orders Panel1 among its own siblings in the host. The 29 to 80 values on
        ' the controls inside form a separate sequence that applies only within Panel1.
        Panel1.TabIndex = 1

        ' Every Label gets the same block of properties: Control back color, Default cursor,
        ' Tahoma 8.25, ControlText fore color, a fixed 152 × 24 size and RightToLeft.No. Only
        ' Location, Name, TabIndex and Text change from row to row, so a new row is made by
        ' copying a block and changing those four.
        Me.Label023_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' ControlText on Control, and for the textboxes WindowText on Window, are system colors.
        ' They follow the user's Windows color scheme at run time rather than fixed RGB values.
        Me.Label023_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row tops follow 11 + 24 × (n − 2) for the _xn suffix, so _x26 sits at 11 + 24 × 24 =
        ' 587. Inserting a row means moving every later row down by 24.
        Me.Label023_x2.Location = New System.Drawing.Point(18, 11)
        ' The Name string equals the field name, so Panel1.Controls("Label023_x2") or
        ' Controls.Find with that key returns this control. A lookup by key finds it only while
        ' the string and the control stay matched.
        Me.Label023_x2.Name = "Label023_x2"
        ' RightToLeft is an ambient property. Setting No here keeps the control left-to-right even
        ' if Panel1 or the host form is switched to RightToLeft.Yes; the combos do not set it, so
        ' they would follow the panel.
        Me.Label023_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The 24 px height equals the row pitch, so label rectangles touch but never overlap: this
        ' one covers y 11 to 35, and Label023_x3 starts at 35.
        Me.Label023_x2.Size = New System.Drawing.Size(152, 24)
        ' Labels never take focus, so their TabIndex values play no part in tabbing.
        Me.Label023_x2.TabIndex = 30
        ' Each label's Text is a literal set only here; no member of the class changes any label
        ' after New.
        Me.Label023_x2.Text = "Starting Chainage"
        '
        'txtD023StartingChainage_x2
        '
        Me.txtD023StartingChainage_x2.AcceptsReturn = True
        ' Every TextBox repeats one block: Window back color, IBeam cursor, Tahoma 8.25,
        ' WindowText fore color, AcceptsReturn, MaxLength 0, RightToLeft.No and a 152 × 21 size at
        ' x 178. Only the row's y, Name and TabIndex differ between them.
        Me.txtD023StartingChainage_x2.BackColor = System.Drawing.SystemColors.Window
        ' IBeam is already the TextBox default cursor, so this line sets the usual text cursor
        ' explicitly rather than changing it.
        Me.txtD023StartingChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD023StartingChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD023StartingChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        ' The input column starts at 178, which is 8 px past the label column's right edge (18 +
        ' 152 = 170). Inputs end at 330, and the pick buttons start at 336 and end at 358. That
        ' stays inside the 470 width even after a vertical scrollbar appears.
        Me.txtD023StartingChainage_x2.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 lifts the default 32767-character limit; it does not block input.
        Me.txtD023StartingChainage_x2.MaxLength = 0
        ' The name string matches the field, which is also how a buttonclick handler can tell this
        ' box from the end box without holding a reference to either.
        Me.txtD023StartingChainage_x2.Name = "txtD023StartingChainage_x2"
        Me.txtD023StartingChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' At 21 px high the box leaves 3 px of its 24 px row free: this input ends at 11 + 21 =
        ' 32, and the next row's input begins at 35.
        Me.txtD023StartingChainage_x2.Size = New System.Drawing.Size(152, 21)
        ' Tab order follows TabIndex. The inputs run from 29 to 77 in steps of 2, top to bottom,
        ' and the two pick buttons at 32 and 36 fall between them. Tab therefore goes start box,
        ' end box, start button, batter link, foreslope slope, end button, foreslope width.
        ' Renumbering any input shifts where the buttons land.
        Me.txtD023StartingChainage_x2.TabIndex = 29
        '
        'cmd023StartingChainage_x2
        '
        Me.cmd023StartingChainage_x2.BackColor = System.Drawing.SystemColors.Control
        ' Both pick buttons reuse the label colors, cursor and font, but are 22 × 22 at x 336 with
        ' their row's y. The end button below differs from this one only in y, Name and TabIndex.
        Me.cmd023StartingChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd023StartingChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd023StartingChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' The button is 22 × 22 so it fits within one 24 px row. It has no Text; the image set
        ' after layout resumes is its only visual.
        Me.cmd023StartingChainage_x2.Location = New System.Drawing.Point(336, 11)
        ' The name is the only text the button carries, since no Text is set. A handler on
        ' buttonclick never sees the button itself, only the TextBox chosen by buttonStartclicked.
        Me.cmd023StartingChainage_x2.Name = "cmd023StartingChainage_x2"
        Me.cmd023StartingChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd023StartingChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd023StartingChainage_x2.TabIndex = 32
        ' Set to False so the Control back color assigned above is used instead of the
        ' visual-style background.
        Me.cmd023StartingChainage_x2.UseVisualStyleBackColor = False
        '
        'Label023_x3
        '
        Me.Label023_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x3 sits one pitch lower, at 11 + 24 × (3 − 2) = 35. The same y is used for its
        ' textbox and its pick button, so all three controls line up.
        Me.Label023_x3.Location = New System.Drawing.Point(18, 35)
        Me.Label023_x3.Name = "Label023_x3"
        Me.Label023_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x3.TabIndex = 34
        Me.Label023_x3.Text = "Ending Chainage"
        '
        'txtD023EndingChainage_x3
        '
        Me.txtD023EndingChainage_x3.AcceptsReturn = True
        Me.txtD023EndingChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD023EndingChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD023EndingChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD023EndingChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        ' Same x and size as the start box, one row lower. These two boxes are the only controls
        ' that buttonclick ever passes to a handler.
        Me.txtD023EndingChainage_x3.Location = New System.Drawing.Point(178, 35)
        Me.txtD023EndingChainage_x3.MaxLength = 0
        Me.txtD023EndingChainage_x3.Name = "txtD023EndingChainage_x3"
        Me.txtD023EndingChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD023EndingChainage_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtD023EndingChainage_x3.TabIndex = 31
        '
        'cmd023EndingChainage_x3
        '
        Me.cmd023EndingChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd023EndingChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd023EndingChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd023EndingChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' The end button shares column 336 with the start button; its bottom at 35 + 22 = 57
        ' leaves it 2 px clear of row _x4 at 59.
        Me.cmd023EndingChainage_x3.Location = New System.Drawing.Point(336, 35)
        Me.cmd023EndingChainage_x3.Name = "cmd023EndingChainage_x3"
        Me.cmd023EndingChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd023EndingChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd023EndingChainage_x3.TabIndex = 36
        Me.cmd023EndingChainage_x3.UseVisualStyleBackColor = False
        '
        'Label023_x4
        '
        Me.Label023_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x4.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x4 is at 11 + 24 × 2 = 59, the first row with a combo instead of a textbox.
        Me.Label023_x4.Location = New System.Drawing.Point(18, 59)
        Me.Label023_x4.Name = "Label023_x4"
        Me.Label023_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x4.TabIndex = 38
        Me.Label023_x4.Text = "Add Batter Link"
        '
        'cbo023AddBatterLink_x4
        '
        Me.cbo023AddBatterLink_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Combos set only DropDownStyle, Location, Name, Size and TabIndex. Colors, cursor, font
        ' and RightToLeft come from the ComboBox defaults or from Panel1.
        Me.cbo023AddBatterLink_x4.Location = New System.Drawing.Point(178, 59)
        Me.cbo023AddBatterLink_x4.Name = "cbo023AddBatterLink_x4"
        Me.cbo023AddBatterLink_x4.Size = New System.Drawing.Size(152, 21)
        Me.cbo023AddBatterLink_x4.TabIndex = 33
        '
        'Label023_x5
        '
        Me.Label023_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x5 is at 11 + 24 × 3 = 83.
        Me.Label023_x5.Location = New System.Drawing.Point(18, 83)
        Me.Label023_x5.Name = "Label023_x5"
        Me.Label023_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x5.TabIndex = 40
        Me.Label023_x5.Text = "Foreslope Slope 1:"
        '
        'txtS023ForeslopeSlope1_x5
        '
        Me.txtS023ForeslopeSlope1_x5.AcceptsReturn = True
        Me.txtS023ForeslopeSlope1_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023ForeslopeSlope1_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023ForeslopeSlope1_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023ForeslopeSlope1_x5.ForeColor = System.Drawing.SystemColors.WindowText
        ' The input sits in the shared column at x 178, level with its label at y 83.
        Me.txtS023ForeslopeSlope1_x5.Location = New System.Drawing.Point(178, 83)
        Me.txtS023ForeslopeSlope1_x5.MaxLength = 0
        Me.txtS023ForeslopeSlope1_x5.Name = "txtS023ForeslopeSlope1_x5"
        Me.txtS023ForeslopeSlope1_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023ForeslopeSlope1_x5.Size = New System.Drawing.Size(152, 21)
        ' Inputs step TabIndex by 2 per row, so row n has 29 + 2 × (n − 2). Here that gives 29 + 2
        ' × 3 = 35, and the last row gets 29 + 2 × 24 = 77.
        Me.txtS023ForeslopeSlope1_x5.TabIndex = 35
        '
        'Label023_x6
        '
        Me.Label023_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x6.Location = New System.Drawing.Point(18, 107)
        Me.Label023_x6.Name = "Label023_x6"
        Me.Label023_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x6.TabIndex = 42
        Me.Label023_x6.Text = "Foreslope Width"
        '
        'txtS023ForeslopeWidth_x6
        '
        Me.txtS023ForeslopeWidth_x6.AcceptsReturn = True
        Me.txtS023ForeslopeWidth_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023ForeslopeWidth_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023ForeslopeWidth_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023ForeslopeWidth_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023ForeslopeWidth_x6.Location = New System.Drawing.Point(178, 107)
        Me.txtS023ForeslopeWidth_x6.MaxLength = 0
        Me.txtS023ForeslopeWidth_x6.Name = "txtS023ForeslopeWidth_x6"
        Me.txtS023ForeslopeWidth_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023ForeslopeWidth_x6.Size = New System.Drawing.Size(152, 21)
        Me.txtS023ForeslopeWidth_x6.TabIndex = 37
        '
        'Label023_x7
        '
        Me.Label023_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x7.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x7 is at 11 + 24 × 5 = 131. Its input ends at 131 + 21 = 152, 3 px above row _x8 at
        ' 155.
        Me.Label023_x7.Location = New System.Drawing.Point(18, 131)
        Me.Label023_x7.Name = "Label023_x7"
        Me.Label023_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x7.TabIndex = 44
        Me.Label023_x7.Text = "Basin Depth"
        '
        'txtS023BasinDepth_x7
        '
        Me.txtS023BasinDepth_x7.AcceptsReturn = True
        Me.txtS023BasinDepth_x7.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023BasinDepth_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023BasinDepth_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023BasinDepth_x7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023BasinDepth_x7.Location = New System.Drawing.Point(178, 131)
        Me.txtS023BasinDepth_x7.MaxLength = 0
        Me.txtS023BasinDepth_x7.Name = "txtS023BasinDepth_x7"
        Me.txtS023BasinDepth_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023BasinDepth_x7.Size = New System.Drawing.Size(152, 21)
        Me.txtS023BasinDepth_x7.TabIndex = 39
        '
        'Label023_x8
        '
        Me.Label023_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x8.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x8 is at 11 + 24 × 6 = 155.
        Me.Label023_x8.Location = New System.Drawing.Point(18, 155)
        Me.Label023_x8.Name = "Label023_x8"
        Me.Label023_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x8.TabIndex = 46
        Me.Label023_x8.Text = "Basin Slope 1:"
        '
        'txtS023BasinSlope1_x8
        '
        Me.txtS023BasinSlope1_x8.AcceptsReturn = True
        Me.txtS023BasinSlope1_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023BasinSlope1_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023BasinSlope1_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023BasinSlope1_x8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023BasinSlope1_x8.Location = New System.Drawing.Point(178, 155)
        Me.txtS023BasinSlope1_x8.MaxLength = 0
        Me.txtS023BasinSlope1_x8.Name = "txtS023BasinSlope1_x8"
        Me.txtS023BasinSlope1_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023BasinSlope1_x8.Size = New System.Drawing.Size(152, 21)
        Me.txtS023BasinSlope1_x8.TabIndex = 41
        '
        'Label023_x9
        '
        Me.Label023_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x9.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x9 is at 11 + 24 × 7 = 179; its textbox takes TabIndex 29 + 2 × 7 = 43.
        Me.Label023_x9.Location = New System.Drawing.Point(18, 179)
        Me.Label023_x9.Name = "Label023_x9"
        Me.Label023_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x9.TabIndex = 48
        Me.Label023_x9.Text = "Basin Width"
        '
        'txtS023BasinWidth_x9
        '
        Me.txtS023BasinWidth_x9.AcceptsReturn = True
        Me.txtS023BasinWidth_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023BasinWidth_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023BasinWidth_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023BasinWidth_x9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023BasinWidth_x9.Location = New System.Drawing.Point(178, 179)
        Me.txtS023BasinWidth_x9.MaxLength = 0
        Me.txtS023BasinWidth_x9.Name = "txtS023BasinWidth_x9"
        Me.txtS023BasinWidth_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023BasinWidth_x9.Size = New System.Drawing.Size(152, 21)
        Me.txtS023BasinWidth_x9.TabIndex = 43
        '
        'Label023_x10
        '
        Me.Label023_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x10.Location = New System.Drawing.Point(18, 203)
        Me.Label023_x10.Name = "Label023_x10"
        Me.Label023_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x10.TabIndex = 50
        Me.Label023_x10.Text = "Berm Width"
        '
        'txtS023BermWidth_x10
        '
        Me.txtS023BermWidth_x10.AcceptsReturn = True
        Me.txtS023BermWidth_x10.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023BermWidth_x10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023BermWidth_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023BermWidth_x10.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row _x10 sits at 11 + 24 × 8 = 203, with its input at TabIndex 29 + 2 × 8 = 45.
        Me.txtS023BermWidth_x10.Location = New System.Drawing.Point(178, 203)
        Me.txtS023BermWidth_x10.MaxLength = 0
        Me.txtS023BermWidth_x10.Name = "txtS023BermWidth_x10"
        Me.txtS023BermWidth_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023BermWidth_x10.Size = New System.Drawing.Size(152, 21)
        Me.txtS023BermWidth_x10.TabIndex = 45
        '
        'Label023_x11
        '
        Me.Label023_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x11.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x11 is at 11 + 24 × 9 = 227.
        Me.Label023_x11.Location = New System.Drawing.Point(18, 227)
        Me.Label023_x11.Name = "Label023_x11"
        Me.Label023_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x11.TabIndex = 52
        Me.Label023_x11.Text = "Cut Slope 1:"
        '
        'txtS023CutSlope1_x11
        '
        Me.txtS023CutSlope1_x11.AcceptsReturn = True
        Me.txtS023CutSlope1_x11.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023CutSlope1_x11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023CutSlope1_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023CutSlope1_x11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023CutSlope1_x11.Location = New System.Drawing.Point(178, 227)
        Me.txtS023CutSlope1_x11.MaxLength = 0
        Me.txtS023CutSlope1_x11.Name = "txtS023CutSlope1_x11"
        Me.txtS023CutSlope1_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023CutSlope1_x11.Size = New System.Drawing.Size(152, 21)
        Me.txtS023CutSlope1_x11.TabIndex = 47
        '
        'Label023_x12
        '
        Me.Label023_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x12.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x12 is at 11 + 24 × 10 = 251. Its input's TabIndex, 49, leads straight on to the
        ' rounding combo at 51.
        Me.Label023_x12.Location = New System.Drawing.Point(18, 251)
        Me.Label023_x12.Name = "Label023_x12"
        Me.Label023_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x12.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x12.TabIndex = 54
        Me.Label023_x12.Text = "Fill Slope 1:"
        '
        'txtS023FillSlope1_x12
        '
        Me.txtS023FillSlope1_x12.AcceptsReturn = True
        Me.txtS023FillSlope1_x12.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023FillSlope1_x12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023FillSlope1_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023FillSlope1_x12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023FillSlope1_x12.Location = New System.Drawing.Point(178, 251)
        Me.txtS023FillSlope1_x12.MaxLength = 0
        Me.txtS023FillSlope1_x12.Name = "txtS023FillSlope1_x12"
        Me.txtS023FillSlope1_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023FillSlope1_x12.Size = New System.Drawing.Size(152, 21)
        Me.txtS023FillSlope1_x12.TabIndex = 49
        '
        'Label023_x13
        '
        Me.Label023_x13.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x13.Location = New System.Drawing.Point(18, 275)
        Me.Label023_x13.Name = "Label023_x13"
        Me.Label023_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x13.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x13.TabIndex = 56
        Me.Label023_x13.Text = "Rounding Option"
        '
        'cbo023RoundingOption_x13
        '
        Me.cbo023RoundingOption_x13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Row _x13 is at 11 + 24 × 11 = 275. This combo and the one in row _x14 are the only two
        ' adjacent combo rows, so Tab moves from one dropdown straight into the next.
        Me.cbo023RoundingOption_x13.Location = New System.Drawing.Point(178, 275)
        Me.cbo023RoundingOption_x13.Name = "cbo023RoundingOption_x13"
        Me.cbo023RoundingOption_x13.Size = New System.Drawing.Size(152, 21)
        Me.cbo023RoundingOption_x13.TabIndex = 51
        '
        'Label023_x14
        '
        Me.Label023_x14.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x14.Location = New System.Drawing.Point(18, 299)
        Me.Label023_x14.Name = "Label023_x14"
        Me.Label023_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x14.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x14.TabIndex = 58
        Me.Label023_x14.Text = "Round by"
        '
        'cbo023Roundby_x14
        '
        Me.cbo023Roundby_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Row _x14 is at 11 + 24 × 12 = 299, with TabIndex 29 + 2 × 12 = 53.
        Me.cbo023Roundby_x14.Location = New System.Drawing.Point(178, 299)
        Me.cbo023Roundby_x14.Name = "cbo023Roundby_x14"
        Me.cbo023Roundby_x14.Size = New System.Drawing.Size(152, 21)
        Me.cbo023Roundby_x14.TabIndex = 53
        '
        'Label023_x15
        '
        Me.Label023_x15.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x15.Location = New System.Drawing.Point(18, 323)
        Me.Label023_x15.Name = "Label023_x15"
        Me.Label023_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x15.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x15.TabIndex = 60
        Me.Label023_x15.Text = "Rounding parameter"
        '
        'txtS023Roundingparameter_x15
        '
        Me.txtS023Roundingparameter_x15.AcceptsReturn = True
        Me.txtS023Roundingparameter_x15.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023Roundingparameter_x15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023Roundingparameter_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023Roundingparameter_x15.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row _x15 is at 323 and row _x16 at 347, so these two textboxes end at 344 and 368.
        Me.txtS023Roundingparameter_x15.Location = New System.Drawing.Point(178, 323)
        Me.txtS023Roundingparameter_x15.MaxLength = 0
        Me.txtS023Roundingparameter_x15.Name = "txtS023Roundingparameter_x15"
        Me.txtS023Roundingparameter_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023Roundingparameter_x15.Size = New System.Drawing.Size(152, 21)
        Me.txtS023Roundingparameter_x15.TabIndex = 55
        '
        'Label023_x16
        '
        Me.Label023_x16.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x16.Location = New System.Drawing.Point(18, 347)
        Me.Label023_x16.Name = "Label023_x16"
        Me.Label023_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x16.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x16.TabIndex = 62
        Me.Label023_x16.Text = "Rounding Tessellation"
        '
        'txtS023RoundingTessellation_x16
        '
        Me.txtS023RoundingTessellation_x16.AcceptsReturn = True
        Me.txtS023RoundingTessellation_x16.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023RoundingTessellation_x16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023RoundingTessellation_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023RoundingTessellation_x16.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row _x16's input, at 11 + 24 × 14 = 347, has TabIndex 57 and is followed in tab order by
        ' the Place Lined Materials combo.
        Me.txtS023RoundingTessellation_x16.Location = New System.Drawing.Point(178, 347)
        Me.txtS023RoundingTessellation_x16.MaxLength = 0
        Me.txtS023RoundingTessellation_x16.Name = "txtS023RoundingTessellation_x16"
        Me.txtS023RoundingTessellation_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023RoundingTessellation_x16.Size = New System.Drawing.Size(152, 21)
        Me.txtS023RoundingTessellation_x16.TabIndex = 57
        '
        'Label023_x17
        '
        Me.Label023_x17.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x17.Location = New System.Drawing.Point(18, 371)
        Me.Label023_x17.Name = "Label023_x17"
        Me.Label023_x17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x17.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x17.TabIndex = 64
        Me.Label023_x17.Text = "Place Lined Materials"
        '
        'cbo023PlaceLinedMaterials_x17
        '
        Me.cbo023PlaceLinedMaterials_x17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Row _x17 at 371 is the last combo that lies wholly inside the unscrolled 440 px view; it
        ' ends at 371 + 21 = 392.
        Me.cbo023PlaceLinedMaterials_x17.Location = New System.Drawing.Point(178, 371)
        Me.cbo023PlaceLinedMaterials_x17.Name = "cbo023PlaceLinedMaterials_x17"
        Me.cbo023PlaceLinedMaterials_x17.Size = New System.Drawing.Size(152, 21)
        Me.cbo023PlaceLinedMaterials_x17.TabIndex = 59
        '
        'Label023_x18
        '
        Me.Label023_x18.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x18.Location = New System.Drawing.Point(18, 395)
        Me.Label023_x18.Name = "Label023_x18"
        Me.Label023_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x18.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x18.TabIndex = 66
        Me.Label023_x18.Text = "Slope Limit 1. 1:"
        '
        'txtS023SlopeLimit11_x18
        '
        Me.txtS023SlopeLimit11_x18.AcceptsReturn = True
        Me.txtS023SlopeLimit11_x18.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023SlopeLimit11_x18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023SlopeLimit11_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023SlopeLimit11_x18.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row _x18 runs from 395 to 419 and is the last row that shows in full without scrolling;
        ' its input ends at 416.
        Me.txtS023SlopeLimit11_x18.Location = New System.Drawing.Point(178, 395)
        Me.txtS023SlopeLimit11_x18.MaxLength = 0
        Me.txtS023SlopeLimit11_x18.Name = "txtS023SlopeLimit11_x18"
        Me.txtS023SlopeLimit11_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023SlopeLimit11_x18.Size = New System.Drawing.Size(152, 21)
        Me.txtS023SlopeLimit11_x18.TabIndex = 61
        '
        'Label023_x19
        '
        Me.Label023_x19.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x19.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x19 starts at 419. Its input ends exactly at 440, the panel height, while its label
        ' runs to 443, so the label's bottom 3 px stay hidden until the panel is scrolled.
        Me.Label023_x19.Location = New System.Drawing.Point(18, 419)
        Me.Label023_x19.Name = "Label023_x19"
        Me.Label023_x19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x19.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x19.TabIndex = 68
        Me.Label023_x19.Text = "Material 1 Thickness "
        '
        'txtS023Material1Thickness_x19
        '
        Me.txtS023Material1Thickness_x19.AcceptsReturn = True
        Me.txtS023Material1Thickness_x19.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023Material1Thickness_x19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023Material1Thickness_x19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023Material1Thickness_x19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023Material1Thickness_x19.Location = New System.Drawing.Point(178, 419)
        Me.txtS023Material1Thickness_x19.MaxLength = 0
        Me.txtS023Material1Thickness_x19.Name = "txtS023Material1Thickness_x19"
        Me.txtS023Material1Thickness_x19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023Material1Thickness_x19.Size = New System.Drawing.Size(152, 21)
        Me.txtS023Material1Thickness_x19.TabIndex = 63
        '
        'Label023_x20
        '
        Me.Label023_x20.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x20.ForeColor = System.Drawing.SystemColors.ControlText
        ' From row _x20 at 443 onward, every row lies wholly below the unscrolled view and is
        ' reached by scrolling or by tabbing into it.
        Me.Label023_x20.Location = New System.Drawing.Point(18, 443)
        Me.Label023_x20.Name = "Label023_x20"
        Me.Label023_x20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x20.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x20.TabIndex = 70
        Me.Label023_x20.Text = "Material 1 Type"
        '
        'cbo023Material1Type_x20
        '
        Me.cbo023Material1Type_x20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo023Material1Type_x20.Location = New System.Drawing.Point(178, 443)
        Me.cbo023Material1Type_x20.Name = "cbo023Material1Type_x20"
        Me.cbo023Material1Type_x20.Size = New System.Drawing.Size(152, 21)
        Me.cbo023Material1Type_x20.TabIndex = 65
        '
        'Label023_x21
        '
        Me.Label023_x21.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x21.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x21 is at 11 + 24 × 19 = 467, with its input at TabIndex 67.
        Me.Label023_x21.Location = New System.Drawing.Point(18, 467)
        Me.Label023_x21.Name = "Label023_x21"
        Me.Label023_x21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x21.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x21.TabIndex = 72
        Me.Label023_x21.Text = "Slope Limit 2. 1:"
        '
        'txtS023SlopeLimit21_x21
        '
        Me.txtS023SlopeLimit21_x21.AcceptsReturn = True
        Me.txtS023SlopeLimit21_x21.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023SlopeLimit21_x21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023SlopeLimit21_x21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023SlopeLimit21_x21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023SlopeLimit21_x21.Location = New System.Drawing.Point(178, 467)
        Me.txtS023SlopeLimit21_x21.MaxLength = 0
        Me.txtS023SlopeLimit21_x21.Name = "txtS023SlopeLimit21_x21"
        Me.txtS023SlopeLimit21_x21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023SlopeLimit21_x21.Size = New System.Drawing.Size(152, 21)
        Me.txtS023SlopeLimit21_x21.TabIndex = 67
        '
        'Label023_x22
        '
        Me.Label023_x22.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x22.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x22 is at 11 + 24 × 20 = 491.
        Me.Label023_x22.Location = New System.Drawing.Point(18, 491)
        Me.Label023_x22.Name = "Label023_x22"
        Me.Label023_x22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x22.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x22.TabIndex = 74
        Me.Label023_x22.Text = "Material 2 Thickness"
        '
        'txtS023Material2Thickness_x22
        '
        Me.txtS023Material2Thickness_x22.AcceptsReturn = True
        Me.txtS023Material2Thickness_x22.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023Material2Thickness_x22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023Material2Thickness_x22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023Material2Thickness_x22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023Material2Thickness_x22.Location = New System.Drawing.Point(178, 491)
        Me.txtS023Material2Thickness_x22.MaxLength = 0
        Me.txtS023Material2Thickness_x22.Name = "txtS023Material2Thickness_x22"
        Me.txtS023Material2Thickness_x22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023Material2Thickness_x22.Size = New System.Drawing.Size(152, 21)
        Me.txtS023Material2Thickness_x22.TabIndex = 69
        '
        'Label023_x23
        '
        Me.Label023_x23.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x23.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x23 is at 11 + 24 × 21 = 515; its combo has TabIndex 71.
        Me.Label023_x23.Location = New System.Drawing.Point(18, 515)
        Me.Label023_x23.Name = "Label023_x23"
        Me.Label023_x23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x23.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x23.TabIndex = 76
        Me.Label023_x23.Text = "Material 2 Type"
        '
        'cbo023Material2Type_x23
        '
        Me.cbo023Material2Type_x23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo023Material2Type_x23.Location = New System.Drawing.Point(178, 515)
        Me.cbo023Material2Type_x23.Name = "cbo023Material2Type_x23"
        Me.cbo023Material2Type_x23.Size = New System.Drawing.Size(152, 21)
        Me.cbo023Material2Type_x23.TabIndex = 71
        '
        'Label023_x24
        '
        Me.Label023_x24.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x24.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x24 is at 11 + 24 × 22 = 539.
        Me.Label023_x24.Location = New System.Drawing.Point(18, 539)
        Me.Label023_x24.Name = "Label023_x24"
        Me.Label023_x24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x24.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x24.TabIndex = 78
        Me.Label023_x24.Text = "Slope Limit 3. 1:"
        '
        'txtS023SlopeLimit31_x24
        '
        Me.txtS023SlopeLimit31_x24.AcceptsReturn = True
        Me.txtS023SlopeLimit31_x24.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023SlopeLimit31_x24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023SlopeLimit31_x24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023SlopeLimit31_x24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023SlopeLimit31_x24.Location = New System.Drawing.Point(178, 539)
        Me.txtS023SlopeLimit31_x24.MaxLength = 0
        Me.txtS023SlopeLimit31_x24.Name = "txtS023SlopeLimit31_x24"
        Me.txtS023SlopeLimit31_x24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023SlopeLimit31_x24.Size = New System.Drawing.Size(152, 21)
        Me.txtS023SlopeLimit31_x24.TabIndex = 73
        '
        'Label023_x25
        '
        Me.Label023_x25.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x25.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row _x25 is at 563, and its label ends at 587, exactly where the last row starts.
        Me.Label023_x25.Location = New System.Drawing.Point(18, 563)
        Me.Label023_x25.Name = "Label023_x25"
        Me.Label023_x25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x25.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x25.TabIndex = 79
        Me.Label023_x25.Text = "Material 3 Thickness"
        '
        'txtS023Material3Thickness_x25
        '
        Me.txtS023Material3Thickness_x25.AcceptsReturn = True
        Me.txtS023Material3Thickness_x25.BackColor = System.Drawing.SystemColors.Window
        Me.txtS023Material3Thickness_x25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS023Material3Thickness_x25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS023Material3Thickness_x25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS023Material3Thickness_x25.Location = New System.Drawing.Point(178, 563)
        Me.txtS023Material3Thickness_x25.MaxLength = 0
        Me.txtS023Material3Thickness_x25.Name = "txtS023Material3Thickness_x25"
        Me.txtS023Material3Thickness_x25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS023Material3Thickness_x25.Size = New System.Drawing.Size(152, 21)
        Me.txtS023Material3Thickness_x25.TabIndex = 75
        '
        'Label023_x26
        '
        Me.Label023_x26.BackColor = System.Drawing.SystemColors.Control
        Me.Label023_x26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label023_x26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label023_x26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label023_x26.Location = New System.Drawing.Point(18, 587)
        Me.Label023_x26.Name = "Label023_x26"
        Me.Label023_x26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label023_x26.Size = New System.Drawing.Size(152, 24)
        Me.Label023_x26.TabIndex = 80
        Me.Label023_x26.Text = "Material 3 Type"
        '
        'cbo023Material3Type_x26
        '
        Me.cbo023Material3Type_x26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The last row's label runs to 587 + 24 = 611, 3 px below this combo's bottom at 608. The
        ' panel's scroll range must therefore cover at least 611 − 440 = 171 px beyond the visible
        ' height.
        Me.cbo023Material3Type_x26.Location = New System.Drawing.Point(178, 587)
        Me.cbo023Material3Type_x26.Name = "cbo023Material3Type_x26"
        Me.cbo023Material3Type_x26.Size = New System.Drawing.Size(152, 21)
        ' 77 is the highest input TabIndex, so Tab from this combo leaves the page's inputs.
        Me.cbo023Material3Type_x26.TabIndex = 77
        ' Passing False skips the layout pass here. PerformLayout below then lays out the panel
        ' once, with all children in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both pick buttons use the same resource image. Center layout draws it at its own size,
        ' neither tiled nor stretched.
        Me.cmd023StartingChainage_x2.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd023StartingChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd023EndingChainage_x3.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd023EndingChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' Handlers are attached only after every property is set, so building the page raises no
        ' dataEditE. Any later change to Text or SelectedIndex does raise it, once for each
        ' control whose value actually changes, and that includes the host loading saved values.
        AddHandler Me.txtD023StartingChainage_x2.TextChanged, AddressOf dataEdit
        ' Click supplies (sender, e), but buttonStartclicked takes no parameters, which VB's
        ' relaxed delegate conversion allows. If parameters are added later, they must match
        ' EventHandler exactly or these AddHandler lines stop compiling.
        AddHandler Me.cmd023StartingChainage_x2.Click, AddressOf buttonStartclicked
        ' Each AddHandler here runs once per constructor call, so every control has exactly one
        ' dataEdit subscription. AddHandler does not check for duplicates; hooking the same
        ' control again would make each change raise dataEditE twice.
        AddHandler Me.txtD023EndingChainage_x3.TextChanged, AddressOf dataEdit
        ' Each button is wired to its own method. Swapping these two AddressOf targets would send
        ' picks to the opposite chainage box, since the method, not the button, chooses which
        ' TextBox is passed.
        AddHandler Me.cmd023EndingChainage_x3.Click, AddressOf buttonEndclicked
        ' DropDownList combos accept only items from their list, so they report edits through
        ' SelectedIndexChanged rather than TextChanged.
        AddHandler Me.cbo023AddBatterLink_x4.SelectedIndexChanged, AddressOf dataEdit
        ' Eighteen textboxes use TextChanged and seven combos use SelectedIndexChanged. With the
        ' two Click hooks, that makes 27 AddHandler calls, one for each input and each button, and
        ' none for the labels.
        AddHandler Me.txtS023ForeslopeSlope1_x5.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023ForeslopeWidth_x6.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023BasinDepth_x7.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023BasinSlope1_x8.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023BasinWidth_x9.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023BermWidth_x10.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023CutSlope1_x11.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023FillSlope1_x12.TextChanged, AddressOf dataEdit
        ' SelectedIndexChanged fires when the index changes, whether the user picks an item or
        ' code sets SelectedIndex or SelectedItem. Adding items to Items alone leaves the index at
        ' −1 and raises nothing.
        AddHandler Me.cbo023RoundingOption_x13.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo023Roundby_x14.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.txtS023Roundingparameter_x15.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023RoundingTessellation_x16.TextChanged, AddressOf dataEdit
        AddHandler Me.cbo023PlaceLinedMaterials_x17.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.txtS023SlopeLimit11_x18.TextChanged, AddressOf dataEdit
        ' Material thickness boxes report edits the same way as the slope boxes; dataEditE does
        ' not say which of them changed.
        AddHandler Me.txtS023Material1Thickness_x19.TextChanged, AddressOf dataEdit
        AddHandler Me.cbo023Material1Type_x20.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.txtS023SlopeLimit21_x21.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023Material2Thickness_x22.TextChanged, AddressOf dataEdit
        AddHandler Me.cbo023Material2Type_x23.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.txtS023SlopeLimit31_x24.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS023Material3Thickness_x25.TextChanged, AddressOf dataEdit
        ' This is the last hook. A row added to the page needs its own AddHandler here, or edits
        ' in it never raise dataEditE. No RemoveHandler runs anywhere in the class, so each
        ' control keeps a delegate that refers to this object for as long as the control lives.
        AddHandler Me.cbo023Material3Type_x26.SelectedIndexChanged, AddressOf dataEdit
    End Sub
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Every control field is Public and WithEvents, so the host reads and sets values directly
    ''' through them. The class has no method of its own to load or save any value.
    ''' </summary>
    Public WithEvents Label023_x2 As System.Windows.Forms.Label
    ''' <summary>
    ''' buttonStartclicked reads this field at click time. If the host assigns a different TextBox
    ''' to it, picks go to that new box, while the box already in Panel1 keeps its dataEdit hook.
    ''' </summary>
    Public WithEvents txtD023StartingChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd023StartingChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label023_x3 As System.Windows.Forms.Label
    Public WithEvents txtD023EndingChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd023EndingChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label023_x4 As System.Windows.Forms.Label
    Public WithEvents cbo023AddBatterLink_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label023_x5 As System.Windows.Forms.Label
    Public WithEvents txtS023ForeslopeSlope1_x5 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x6 As System.Windows.Forms.Label
    Public WithEvents txtS023ForeslopeWidth_x6 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x7 As System.Windows.Forms.Label
    Public WithEvents txtS023BasinDepth_x7 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x8 As System.Windows.Forms.Label
    Public WithEvents txtS023BasinSlope1_x8 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x9 As System.Windows.Forms.Label
    Public WithEvents txtS023BasinWidth_x9 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x10 As System.Windows.Forms.Label
    Public WithEvents txtS023BermWidth_x10 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x11 As System.Windows.Forms.Label
    Public WithEvents txtS023CutSlope1_x11 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x12 As System.Windows.Forms.Label
    Public WithEvents txtS023FillSlope1_x12 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x13 As System.Windows.Forms.Label
    Public WithEvents cbo023RoundingOption_x13 As System.Windows.Forms.ComboBox
    Public WithEvents Label023_x14 As System.Windows.Forms.Label
    Public WithEvents cbo023Roundby_x14 As System.Windows.Forms.ComboBox
    Public WithEvents Label023_x15 As System.Windows.Forms.Label
    Public WithEvents txtS023Roundingparameter_x15 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x16 As System.Windows.Forms.Label
    Public WithEvents txtS023RoundingTessellation_x16 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x17 As System.Windows.Forms.Label
    Public WithEvents cbo023PlaceLinedMaterials_x17 As System.Windows.Forms.ComboBox
    Public WithEvents Label023_x18 As System.Windows.Forms.Label
    Public WithEvents txtS023SlopeLimit11_x18 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x19 As System.Windows.Forms.Label
    Public WithEvents txtS023Material1Thickness_x19 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x20 As System.Windows.Forms.Label
    Public WithEvents cbo023Material1Type_x20 As System.Windows.Forms.ComboBox
    Public WithEvents Label023_x21 As System.Windows.Forms.Label
    Public WithEvents txtS023SlopeLimit21_x21 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x22 As System.Windows.Forms.Label
    Public WithEvents txtS023Material2Thickness_x22 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x23 As System.Windows.Forms.Label
    Public WithEvents cbo023Material2Type_x23 As System.Windows.Forms.ComboBox
    Public WithEvents Label023_x24 As System.Windows.Forms.Label
    Public WithEvents txtS023SlopeLimit31_x24 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x25 As System.Windows.Forms.Label
    Public WithEvents txtS023Material3Thickness_x25 As System.Windows.Forms.TextBox
    Public WithEvents Label023_x26 As System.Windows.Forms.Label
    Public WithEvents cbo023Material3Type_x26 As System.Windows.Forms.ComboBox

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Return 0
    End Function

    ''' <summary>
    ''' Implements IEditor2.fid. The getter returns whatever New or the last Set stored, with no
    ''' validation.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            ' Returns the stored string unchanged, so Nothing given to New or to the setter comes
            ' back as Nothing.
            Return _Fid
        End Get
        Set(ByVal value As String)
            ' Setting fid changes only _Fid. No control is touched and neither event is raised.
            _Fid = value
        End Set
    End Property
End Class

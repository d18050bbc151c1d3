' Builds a fixed editing layout of thirty controls into a panel supplied by the caller: twelve
' caption labels, five drop-down lists, seven text boxes, two small picker buttons and four check
' boxes. It then reports user activity back through the IEditor2 events. The constructor creates
' every control, adds it to that panel while layout is suspended, places the rows on a 24-pixel
' grid, and only then attaches handlers, so the setup itself raises nothing. Afterwards every
' change to a value-bearing control goes through dataEdit into dataEditE. Each picker button
' raises buttonclick with the chainage text box beside it. The id given at construction is kept in
' _Fid and exposed through fid.
Imports torriRia.modPublics
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' The class declares no base type, so it owns no window of its own. It only places its controls
''' into the panel passed to the constructor, and its public WithEvents fields are how outside code
''' reaches those controls and their values.
''' </summary>
Public Class clsEd2Tab4
    Implements IEditor2


#Region "Initialising a new object"

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Backing store for fid. It is seeded from the constructor's classID and replaced by every
    ''' assignment to the fid property. Any string, Nothing included, is stored as given, with no
    ''' check.
    ''' </summary>
    Private _Fid As String
#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Inside this constructor, Panel1 is the parameter, which shadows the public field of the same
    ''' name, so every Panel1 line below acts on the caller's panel. That panel is also moved to
    ''' (34, 57), resized to 470 x 417, renamed, given a font and set to scroll. Any of those
    ''' settings the caller made beforehand are overwritten.
    ''' </summary>
    Sub New(Panel1 As Panel, classID As String)
        ' style when the tab has a set fid and the elements need to be populated
        ' into a panel1 (TabPages(x)) for a propertiesmulti window
        ' the forms must be designed with the panel matching the appropriate tabpage

        '**** place functions to set fid and populate tab elements
        _Fid = classID
        ' All thirty controls exist before the first Controls.Add, so the adds below run as one
        ' batch while layout is suspended. The _xN suffix pairs each input with its caption on the
        ' same row. For example, Label002_x5 captions txtD002StartChainage_x5, and
        ' cmd002StartChainage_x5 shares that row.
        Me.Label002_x1 = New System.Windows.Forms.Label()
        Me.cbo002LeftRight_x1 = New System.Windows.Forms.ComboBox()
        Me.Label002_x2 = New System.Windows.Forms.Label()
        Me.cbo002InsertPosition_x2 = New System.Windows.Forms.ComboBox()
        Me.Label002_x3 = New System.Windows.Forms.Label()
        Me.cbo002InsertBeforeCode_x3 = New System.Windows.Forms.ComboBox()
        Me.Label002_x4 = New System.Windows.Forms.Label()
        Me.txtS002NewCode_x4 = New System.Windows.Forms.TextBox()
        Me.Label002_x5 = New System.Windows.Forms.Label()
        Me.txtD002StartChainage_x5 = New System.Windows.Forms.TextBox()
        Me.cmd002StartChainage_x5 = New System.Windows.Forms.Button()
        Me.Label002_x6 = New System.Windows.Forms.Label()
        Me.txtD002EndChainage_x6 = New System.Windows.Forms.TextBox()
        Me.cmd002EndChainage_x6 = New System.Windows.Forms.Button()
        Me.Label002_x7 = New System.Windows.Forms.Label()
        Me.txtS002StartWidth_x7 = New System.Windows.Forms.TextBox()
        Me.Label002_x8 = New System.Windows.Forms.Label()
        Me.txtS002EndWidth_x8 = New System.Windows.Forms.TextBox()
        Me.Label002_x9 = New System.Windows.Forms.Label()
        Me.cbo002SlopeVertical_x9 = New System.Windows.Forms.ComboBox()
        Me.Label002_x10 = New System.Windows.Forms.Label()
        Me.txtS002SlopeVertStart_x10 = New System.Windows.Forms.TextBox()
        Me.Label002_x11 = New System.Windows.Forms.Label()
        Me.txtS002SlopeVertEnd_x11 = New System.Windows.Forms.TextBox()
        Me.Label002_x12 = New System.Windows.Forms.Label()
        Me.cbo002PlotFlag_x12 = New System.Windows.Forms.ComboBox()
        Me.chk002AdjustStartChainage_x13 = New System.Windows.Forms.CheckBox()
        Me.chk002AdjustEndChainage_x14 = New System.Windows.Forms.CheckBox()
        Me.chk002CreateChainageatStart_x15 = New System.Windows.Forms.CheckBox()
        Me.chk002CreateChainageatEnd_x16 = New System.Windows.Forms.CheckBox()
        ' SuspendLayout stops the panel recomputing its layout after each Add and property change
        ' below. It is balanced by ResumeLayout(False) and PerformLayout further down, and an
        ' exception between the two would leave layout suspended on the caller's panel.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.AutoScroll = True
        ' The order of these adds does not decide keyboard order, which comes from the TabIndex
        ' values set on each control. Only the labels, text boxes, lists, buttons and check boxes
        ' created above are added.
        Panel1.Controls.Add(Me.Label002_x1)
        Panel1.Controls.Add(Me.cbo002LeftRight_x1)
        Panel1.Controls.Add(Me.Label002_x2)
        Panel1.Controls.Add(Me.cbo002InsertPosition_x2)
        Panel1.Controls.Add(Me.Label002_x3)
        Panel1.Controls.Add(Me.cbo002InsertBeforeCode_x3)
        Panel1.Controls.Add(Me.Label002_x4)
        Panel1.Controls.Add(Me.txtS002NewCode_x4)
        Panel1.Controls.Add(Me.Label002_x5)
        Panel1.Controls.Add(Me.txtD002StartChainage_x5)
        Panel1.Controls.Add(Me.cmd002StartChainage_x5)
        Panel1.Controls.Add(Me.Label002_x6)
        Panel1.Controls.Add(Me.txtD002EndChainage_x6)
        Panel1.Controls.Add(Me.cmd002EndChainage_x6)
        Panel1.Controls.Add(Me.Label002_x7)
        Panel1.Controls.Add(Me.txtS002StartWidth_x7)
        Panel1.Controls.Add(Me.Label002_x8)
        Panel1.Controls.Add(Me.txtS002EndWidth_x8)
        Panel1.Controls.Add(Me.Label002_x9)
        Panel1.Controls.Add(Me.cbo002SlopeVertical_x9)
        Panel1.Controls.Add(Me.Label002_x10)
        Panel1.Controls.Add(Me.txtS002SlopeVertStart_x10)
        Panel1.Controls.Add(Me.Label002_x11)
        Panel1.Controls.Add(Me.txtS002SlopeVertEnd_x11)
        Panel1.Controls.Add(Me.Label002_x12)
        Panel1.Controls.Add(Me.cbo002PlotFlag_x12)
        Panel1.Controls.Add(Me.chk002AdjustStartChainage_x13)
        Panel1.Controls.Add(Me.chk002AdjustEndChainage_x14)
        Panel1.Controls.Add(Me.chk002CreateChainageatStart_x15)
        Panel1.Controls.Add(Me.chk002CreateChainageatEnd_x16)
        ' Every label, text box, button and check box also sets this Tahoma 8.25 pt font
        ' explicitly. The five drop-down lists set none and so inherit it from the panel, which
        ' means changing this line alone changes only the lists.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(34, 57)
        Panel1.Name = "Panel1"
        ' Padding of 5 does not move children placed by absolute Location, as every control here
        ' is. The row layout below is therefore unaffected by it.
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' Height check: the last check box sits at y 371 with height 24, so the rows end at 395,
        ' inside the 417-pixel height. With AutoScroll on, no vertical bar appears at this size,
        ' but a panel shorter than about 395 pixels would scroll.
        Panel1.Size = New System.Drawing.Size(470, 417)
        Panel1.TabIndex = 1
        '
        'Label002_x1
        '
        Me.Label002_x1.BackColor = System.Drawing.SystemColors.Control
        ' Shared by all twelve captions: x 18, width 152 and height 24. Each caption therefore
        ' spans x 18 to 170, leaving an 8-pixel gap before the inputs at x 178.
        Me.Label002_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows step by 24 pixels from y 11, so row n sits at 11 + 24 × (n − 1). Row 5 is at 11 +
        ' 96 = 107 and row 16 at 11 + 360 = 371. Because the label height is also 24, each caption
        ' butts against the next.
        Me.Label002_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label002_x1.Name = "Label002_x1"
        Me.Label002_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels cannot take focus and none of these captions carries an ampersand mnemonic. Their
        ' TabIndex values (17, 20, 22 … 44) therefore play no part in keyboard navigation, and
        ' this 17 coinciding with the last check box's 17 does not change focus order.
        Me.Label002_x1.TabIndex = 17
        Me.Label002_x1.Text = "Left/Right"
        '
        'cbo002LeftRight_x1
        '
        Me.cbo002LeftRight_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' DropDownList lets the user pick only from the list's items and never type. No items are
        ' added in this class, so the list starts empty with SelectedIndex −1.
        Me.cbo002LeftRight_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo002LeftRight_x1.Name = "cbo002LeftRight_x1"
        ' Full-width inputs start at x 178 and are 198 wide, ending at 376. Every row keeps that
        ' right edge, including the chainage rows, which split it between a box and a button.
        Me.cbo002LeftRight_x1.Size = New System.Drawing.Size(198, 21)
        ' Keyboard order visits inputs first. The twelve row inputs take TabIndex 0 to 11 from top
        ' to bottom, the two picker buttons take 12 and 13, and the check boxes take 14 to 17. Tab
        ' therefore reaches the buttons only after every row input.
        Me.cbo002LeftRight_x1.TabIndex = 0
        '
        'Label002_x2
        '
        Me.Label002_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label002_x2.Name = "Label002_x2"
        Me.Label002_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x2.TabIndex = 20
        Me.Label002_x2.Text = "Insert Position"
        '
        'cbo002InsertPosition_x2
        '
        Me.cbo002InsertPosition_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo002InsertPosition_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo002InsertPosition_x2.Name = "cbo002InsertPosition_x2"
        Me.cbo002InsertPosition_x2.Size = New System.Drawing.Size(198, 21)
        Me.cbo002InsertPosition_x2.TabIndex = 1
        '
        'Label002_x3
        '
        Me.Label002_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label002_x3.Name = "Label002_x3"
        Me.Label002_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x3.TabIndex = 22
        Me.Label002_x3.Text = "Insert Before Code"
        '
        'cbo002InsertBeforeCode_x3
        '
        Me.cbo002InsertBeforeCode_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo002InsertBeforeCode_x3.Location = New System.Drawing.Point(178, 59)
        Me.cbo002InsertBeforeCode_x3.Name = "cbo002InsertBeforeCode_x3"
        Me.cbo002InsertBeforeCode_x3.Size = New System.Drawing.Size(198, 21)
        Me.cbo002InsertBeforeCode_x3.TabIndex = 2
        '
        'Label002_x4
        '
        Me.Label002_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label002_x4.Name = "Label002_x4"
        Me.Label002_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x4.TabIndex = 24
        Me.Label002_x4.Text = "New Code"
        '
        'txtS002NewCode_x4
        '
        Me.txtS002NewCode_x4.AcceptsReturn = True
        ' Text boxes use the Window and WindowText system colours and the I-beam cursor, while
        ' labels, buttons and check boxes use Control and ControlText. The two groups follow the
        ' user's system theme separately.
        Me.txtS002NewCode_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS002NewCode_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS002NewCode_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS002NewCode_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS002NewCode_x4.Location = New System.Drawing.Point(178, 83)
        ' MaxLength 0 removes the box's own character limit. The same setting appears on all seven
        ' text boxes, so none of them restricts the length or content of what is typed.
        Me.txtS002NewCode_x4.MaxLength = 0
        Me.txtS002NewCode_x4.Name = "txtS002NewCode_x4"
        Me.txtS002NewCode_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS002NewCode_x4.Size = New System.Drawing.Size(198, 21)
        Me.txtS002NewCode_x4.TabIndex = 3
        '
        'Label002_x5
        '
        Me.Label002_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x5.Location = New System.Drawing.Point(18, 107)
        Me.Label002_x5.Name = "Label002_x5"
        Me.Label002_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x5.TabIndex = 26
        ' Unlike the fixed captions, the two chainage captions come from
        ' zdat.variableItems.returnString. The call takes a numeric key (85 here, 97 for the end
        ' row) and the same literal wording the other labels use. The caption is read once, at
        ' construction, and nothing in this class refreshes it.
        Me.Label002_x5.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD002StartChainage_x5
        '
        Me.txtD002StartChainage_x5.AcceptsReturn = True
        Me.txtD002StartChainage_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtD002StartChainage_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD002StartChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD002StartChainage_x5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD002StartChainage_x5.Location = New System.Drawing.Point(178, 107)
        Me.txtD002StartChainage_x5.MaxLength = 0
        Me.txtD002StartChainage_x5.Name = "txtD002StartChainage_x5"
        Me.txtD002StartChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' Width 170 instead of 198 makes room for the picker button. The box covers 178 to 348, a
        ' 6-pixel gap follows, and the 22-pixel button at 354 ends at 376, flush with the
        ' full-width inputs.
        Me.txtD002StartChainage_x5.Size = New System.Drawing.Size(170, 21)
        Me.txtD002StartChainage_x5.TabIndex = 4
        '
        'cmd002StartChainage_x5
        '
        Me.cmd002StartChainage_x5.BackColor = System.Drawing.SystemColors.Control
        Me.cmd002StartChainage_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd002StartChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd002StartChainage_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The button is 22 x 22, one pixel taller than the 21-pixel text box beside it. It has no
        ' Text, so its face shows only the pointer image assigned after layout resumes.
        Me.cmd002StartChainage_x5.Location = New System.Drawing.Point(354, 107)
        Me.cmd002StartChainage_x5.Name = "cmd002StartChainage_x5"
        Me.cmd002StartChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd002StartChainage_x5.Size = New System.Drawing.Size(22, 22)
        ' TabIndex 12 puts this button after all twelve row inputs rather than straight after its
        ' own text box at 4.
        Me.cmd002StartChainage_x5.TabIndex = 12
        ' With UseVisualStyleBackColor off, the button paints its BackColor (Control) instead of
        ' the visual-style face, so the centred image sits on a plain background.
        Me.cmd002StartChainage_x5.UseVisualStyleBackColor = False
        '
        'Label002_x6
        '
        Me.Label002_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x6.Location = New System.Drawing.Point(18, 131)
        Me.Label002_x6.Name = "Label002_x6"
        Me.Label002_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x6.TabIndex = 30
        ' Same key-plus-wording call as the start caption, with key 97.
        Me.Label002_x6.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD002EndChainage_x6
        '
        Me.txtD002EndChainage_x6.AcceptsReturn = True
        Me.txtD002EndChainage_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtD002EndChainage_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD002EndChainage_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD002EndChainage_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD002EndChainage_x6.Location = New System.Drawing.Point(178, 131)
        Me.txtD002EndChainage_x6.MaxLength = 0
        Me.txtD002EndChainage_x6.Name = "txtD002EndChainage_x6"
        Me.txtD002EndChainage_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD002EndChainage_x6.Size = New System.Drawing.Size(170, 21)
        Me.txtD002EndChainage_x6.TabIndex = 5
        '
        'cmd002EndChainage_x6
        '
        Me.cmd002EndChainage_x6.BackColor = System.Drawing.SystemColors.Control
        Me.cmd002EndChainage_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd002EndChainage_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd002EndChainage_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd002EndChainage_x6.Location = New System.Drawing.Point(354, 131)
        Me.cmd002EndChainage_x6.Name = "cmd002EndChainage_x6"
        Me.cmd002EndChainage_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd002EndChainage_x6.Size = New System.Drawing.Size(22, 22)
        ' End picker button, TabIndex 13: it follows the start button and precedes the first check
        ' box at 14.
        Me.cmd002EndChainage_x6.TabIndex = 13
        Me.cmd002EndChainage_x6.UseVisualStyleBackColor = False
        '
        'Label002_x7
        '
        Me.Label002_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x7.Location = New System.Drawing.Point(18, 155)
        Me.Label002_x7.Name = "Label002_x7"
        Me.Label002_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x7.TabIndex = 34
        Me.Label002_x7.Text = "Start Width"
        '
        'txtS002StartWidth_x7
        '
        Me.txtS002StartWidth_x7.AcceptsReturn = True
        Me.txtS002StartWidth_x7.BackColor = System.Drawing.SystemColors.Window
        Me.txtS002StartWidth_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS002StartWidth_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS002StartWidth_x7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS002StartWidth_x7.Location = New System.Drawing.Point(178, 155)
        Me.txtS002StartWidth_x7.MaxLength = 0
        Me.txtS002StartWidth_x7.Name = "txtS002StartWidth_x7"
        Me.txtS002StartWidth_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS002StartWidth_x7.Size = New System.Drawing.Size(198, 21)
        Me.txtS002StartWidth_x7.TabIndex = 6
        '
        'Label002_x8
        '
        Me.Label002_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x8.Location = New System.Drawing.Point(18, 179)
        Me.Label002_x8.Name = "Label002_x8"
        Me.Label002_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x8.TabIndex = 36
        Me.Label002_x8.Text = "End Width"
        '
        'txtS002EndWidth_x8
        '
        Me.txtS002EndWidth_x8.AcceptsReturn = True
        Me.txtS002EndWidth_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtS002EndWidth_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS002EndWidth_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS002EndWidth_x8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS002EndWidth_x8.Location = New System.Drawing.Point(178, 179)
        Me.txtS002EndWidth_x8.MaxLength = 0
        Me.txtS002EndWidth_x8.Name = "txtS002EndWidth_x8"
        Me.txtS002EndWidth_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS002EndWidth_x8.Size = New System.Drawing.Size(198, 21)
        Me.txtS002EndWidth_x8.TabIndex = 7
        '
        'Label002_x9
        '
        Me.Label002_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x9.Location = New System.Drawing.Point(18, 203)
        Me.Label002_x9.Name = "Label002_x9"
        Me.Label002_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x9.TabIndex = 38
        Me.Label002_x9.Text = "Slope/Vertical"
        '
        'cbo002SlopeVertical_x9
        '
        Me.cbo002SlopeVertical_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo002SlopeVertical_x9.Location = New System.Drawing.Point(178, 203)
        Me.cbo002SlopeVertical_x9.Name = "cbo002SlopeVertical_x9"
        Me.cbo002SlopeVertical_x9.Size = New System.Drawing.Size(198, 21)
        Me.cbo002SlopeVertical_x9.TabIndex = 8
        '
        'Label002_x10
        '
        Me.Label002_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x10.Location = New System.Drawing.Point(18, 227)
        Me.Label002_x10.Name = "Label002_x10"
        Me.Label002_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x10.TabIndex = 40
        Me.Label002_x10.Text = "Slope/Vert Start"
        '
        'txtS002SlopeVertStart_x10
        '
        Me.txtS002SlopeVertStart_x10.AcceptsReturn = True
        Me.txtS002SlopeVertStart_x10.BackColor = System.Drawing.SystemColors.Window
        Me.txtS002SlopeVertStart_x10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS002SlopeVertStart_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS002SlopeVertStart_x10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS002SlopeVertStart_x10.Location = New System.Drawing.Point(178, 227)
        Me.txtS002SlopeVertStart_x10.MaxLength = 0
        Me.txtS002SlopeVertStart_x10.Name = "txtS002SlopeVertStart_x10"
        Me.txtS002SlopeVertStart_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS002SlopeVertStart_x10.Size = New System.Drawing.Size(198, 21)
        Me.txtS002SlopeVertStart_x10.TabIndex = 9
        '
        'Label002_x11
        '
        Me.Label002_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x11.Location = New System.Drawing.Point(18, 251)
        Me.Label002_x11.Name = "Label002_x11"
        Me.Label002_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x11.TabIndex = 42
        Me.Label002_x11.Text = "Slope/Vert End"
        '
        'txtS002SlopeVertEnd_x11
        '
        Me.txtS002SlopeVertEnd_x11.AcceptsReturn = True
        Me.txtS002SlopeVertEnd_x11.BackColor = System.Drawing.SystemColors.Window
        Me.txtS002SlopeVertEnd_x11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS002SlopeVertEnd_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS002SlopeVertEnd_x11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS002SlopeVertEnd_x11.Location = New System.Drawing.Point(178, 251)
        Me.txtS002SlopeVertEnd_x11.MaxLength = 0
        Me.txtS002SlopeVertEnd_x11.Name = "txtS002SlopeVertEnd_x11"
        Me.txtS002SlopeVertEnd_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS002SlopeVertEnd_x11.Size = New System.Drawing.Size(198, 21)
        Me.txtS002SlopeVertEnd_x11.TabIndex = 10
        '
        'Label002_x12
        '
        Me.Label002_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label002_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label002_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label002_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label002_x12.Location = New System.Drawing.Point(18, 275)
        Me.Label002_x12.Name = "Label002_x12"
        Me.Label002_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label002_x12.Size = New System.Drawing.Size(152, 24)
        Me.Label002_x12.TabIndex = 44
        Me.Label002_x12.Text = "Plot Flag"
        '
        'cbo002PlotFlag_x12
        '
        Me.cbo002PlotFlag_x12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo002PlotFlag_x12.Location = New System.Drawing.Point(178, 275)
        Me.cbo002PlotFlag_x12.Name = "cbo002PlotFlag_x12"
        Me.cbo002PlotFlag_x12.Size = New System.Drawing.Size(198, 21)
        ' Last row input; TabIndex 11 completes the run of row inputs before the buttons.
        Me.cbo002PlotFlag_x12.TabIndex = 11
        '
        'chk002AdjustStartChainage_x13
        '
        Me.chk002AdjustStartChainage_x13.BackColor = System.Drawing.SystemColors.Control
        Me.chk002AdjustStartChainage_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk002AdjustStartChainage_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk002AdjustStartChainage_x13.ForeColor = System.Drawing.SystemColors.ControlText
        ' The check boxes continue the 24-pixel grid from y 299 to 371, but sit in the caption
        ' column at x 18 and share the labels' 152-pixel width. Longer captions have no wider
        ' column to spill into.
        Me.chk002AdjustStartChainage_x13.Location = New System.Drawing.Point(18, 299)
        Me.chk002AdjustStartChainage_x13.Name = "chk002AdjustStartChainage_x13"
        Me.chk002AdjustStartChainage_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk002AdjustStartChainage_x13.Size = New System.Drawing.Size(152, 24)
        Me.chk002AdjustStartChainage_x13.TabIndex = 14
        Me.chk002AdjustStartChainage_x13.Text = "Adjust Start Chainage"
        Me.chk002AdjustStartChainage_x13.UseVisualStyleBackColor = False
        '
        'chk002AdjustEndChainage_x14
        '
        Me.chk002AdjustEndChainage_x14.BackColor = System.Drawing.SystemColors.Control
        Me.chk002AdjustEndChainage_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk002AdjustEndChainage_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk002AdjustEndChainage_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk002AdjustEndChainage_x14.Location = New System.Drawing.Point(18, 323)
        Me.chk002AdjustEndChainage_x14.Name = "chk002AdjustEndChainage_x14"
        Me.chk002AdjustEndChainage_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk002AdjustEndChainage_x14.Size = New System.Drawing.Size(152, 24)
        Me.chk002AdjustEndChainage_x14.TabIndex = 15
        Me.chk002AdjustEndChainage_x14.Text = "Adjust End Chainage"
        Me.chk002AdjustEndChainage_x14.UseVisualStyleBackColor = False
        '
        'chk002CreateChainageatStart_x15
        '
        Me.chk002CreateChainageatStart_x15.BackColor = System.Drawing.SystemColors.Control
        Me.chk002CreateChainageatStart_x15.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk002CreateChainageatStart_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk002CreateChainageatStart_x15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk002CreateChainageatStart_x15.Location = New System.Drawing.Point(18, 347)
        Me.chk002CreateChainageatStart_x15.Name = "chk002CreateChainageatStart_x15"
        Me.chk002CreateChainageatStart_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk002CreateChainageatStart_x15.Size = New System.Drawing.Size(152, 24)
        Me.chk002CreateChainageatStart_x15.TabIndex = 16
        Me.chk002CreateChainageatStart_x15.Text = "Create Chainage at Start"
        Me.chk002CreateChainageatStart_x15.UseVisualStyleBackColor = False
        '
        'chk002CreateChainageatEnd_x16
        '
        Me.chk002CreateChainageatEnd_x16.BackColor = System.Drawing.SystemColors.Control
        Me.chk002CreateChainageatEnd_x16.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk002CreateChainageatEnd_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk002CreateChainageatEnd_x16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk002CreateChainageatEnd_x16.Location = New System.Drawing.Point(18, 371)
        Me.chk002CreateChainageatEnd_x16.Name = "chk002CreateChainageatEnd_x16"
        Me.chk002CreateChainageatEnd_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk002CreateChainageatEnd_x16.Size = New System.Drawing.Size(152, 24)
        Me.chk002CreateChainageatEnd_x16.TabIndex = 17
        Me.chk002CreateChainageatEnd_x16.Text = "Create Chainage at End"
        Me.chk002CreateChainageatEnd_x16.UseVisualStyleBackColor = False
        '
        'Panel1.ResumeLayout
        Panel1.ResumeLayout(False)
        ' ResumeLayout(False) re-enables layout without running a pass. PerformLayout then runs a
        ' single pass over the finished set of controls, instead of one pass per change above.
        Panel1.PerformLayout()
        '
        'cmd002StartChainage_x5
        '
        Me.cmd002StartChainage_x5.BackgroundImage = My.Resources.Resources.pointer
        ' Center draws the image at its own size in the middle of the 22-pixel face, without
        ' stretching or tiling.
        Me.cmd002StartChainage_x5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        '
        'cmd002EndChainage_x6
        '
        Me.cmd002EndChainage_x6.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd002EndChainage_x6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center


        '
        ' hook up events 
        '
        AddHandler Me.cbo002LeftRight_x1.SelectedIndexChanged, Sub() dataEdit()
        ' Handlers are attached only after every property is set, so building the controls raises
        ' no dataEditE. Any later change, including code that fills a list or writes text, raises
        ' it once per change. Each lambda discards sender and event arguments, so a listener
        ' cannot tell which control changed.
        AddHandler Me.cbo002InsertPosition_x2.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.cbo002InsertBeforeCode_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.txtS002NewCode_x4.TextChanged, Sub() dataEdit()
        AddHandler Me.txtD002StartChainage_x5.TextChanged, Sub() dataEdit()
        ' The buttons take a different route: buttonStartclicked raises buttonclick with the
        ' start-chainage text box rather than dataEditE. Labels and buttons are never wired to
        ' dataEdit.
        AddHandler Me.cmd002StartChainage_x5.Click, Sub() buttonStartclicked()
        AddHandler Me.txtD002EndChainage_x6.TextChanged, Sub() dataEdit()
        ' Mirrors the start button, passing the end-chainage text box instead.
        AddHandler Me.cmd002EndChainage_x6.Click, Sub() buttonEndclicked()
        AddHandler Me.txtS002StartWidth_x7.TextChanged, Sub() dataEdit()
        AddHandler Me.txtS002EndWidth_x8.TextChanged, Sub() dataEdit()
        AddHandler Me.cbo002SlopeVertical_x9.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.txtS002SlopeVertStart_x10.TextChanged, Sub() dataEdit()
        AddHandler Me.txtS002SlopeVertEnd_x11.TextChanged, Sub() dataEdit()
        AddHandler Me.cbo002PlotFlag_x12.SelectedIndexChanged, Sub() dataEdit()
        ' CheckedChanged fires on both checking and unchecking, so each toggle of any of the four
        ' check boxes raises one dataEditE.
        AddHandler Me.chk002AdjustStartChainage_x13.CheckedChanged, Sub() dataEdit()
        AddHandler Me.chk002AdjustEndChainage_x14.CheckedChanged, Sub() dataEdit()
        AddHandler Me.chk002CreateChainageatStart_x15.CheckedChanged, Sub() dataEdit()
        AddHandler Me.chk002CreateChainageatEnd_x16.CheckedChanged, Sub() dataEdit()
    End Sub


    ''' <summary>
    ''' Public and part of IEditor2, so callers can raise the same buttonclick without a real click.
    ''' The text box is read from the field at call time. With no subscriber attached, RaiseEvent
    ''' does nothing.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD002StartChainage_x5)
    End Sub

    ''' <summary>
    ''' Same as buttonStartclicked, but passes the end-chainage text box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD002EndChainage_x6)
    End Sub


    ''' <summary>
    ''' Sixteen controls route here: five lists, seven text boxes and four check boxes. Because it
    ''' is public and on the interface, outside code can also raise dataEditE directly, for example
    ''' after changing values itself.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' this event is triggered by all objects
        ' which affect the data
        RaiseEvent dataEditE()
    End Sub

    Public WithEvents Panel1 As Panel
    ''' <summary>
    ''' No Handles clause in this class refers to these WithEvents fields, so all wiring comes from
    ''' the constructor's AddHandler calls. Assigning a new control to one of these fields would not
    ''' move those handlers, and would not add the new control to the panel.
    ''' </summary>
    Public WithEvents Label002_x1 As Label
    Public WithEvents cbo002LeftRight_x1 As ComboBox
    Public WithEvents Label002_x2 As Label
    Public WithEvents cbo002InsertPosition_x2 As ComboBox
    Public WithEvents Label002_x3 As Label
    Public WithEvents cbo002InsertBeforeCode_x3 As ComboBox
    Public WithEvents Label002_x4 As Label
    Public WithEvents txtS002NewCode_x4 As TextBox
    Public WithEvents Label002_x5 As Label
    ''' <summary>
    ''' The two chainage text boxes are the objects passed out through buttonclick. Reassigning
    ''' either field changes which box the button methods pass, while the panel still shows the
    ''' original.
    ''' </summary>
    Public WithEvents txtD002StartChainage_x5 As TextBox
    Public WithEvents cmd002StartChainage_x5 As Button
    Public WithEvents Label002_x6 As Label
    Public WithEvents txtD002EndChainage_x6 As TextBox
    Public WithEvents cmd002EndChainage_x6 As Button
    Public WithEvents Label002_x7 As Label
    Public WithEvents txtS002StartWidth_x7 As TextBox
    Public WithEvents Label002_x8 As Label
    Public WithEvents txtS002EndWidth_x8 As TextBox
    Public WithEvents Label002_x9 As Label
    Public WithEvents cbo002SlopeVertical_x9 As ComboBox
    Public WithEvents Label002_x10 As Label
    Public WithEvents txtS002SlopeVertStart_x10 As TextBox
    Public WithEvents Label002_x11 As Label
    Public WithEvents txtS002SlopeVertEnd_x11 As TextBox
    Public WithEvents Label002_x12 As Label
    Public WithEvents cbo002PlotFlag_x12 As ComboBox
    Public WithEvents chk002AdjustStartChainage_x13 As CheckBox
    Public WithEvents chk002AdjustEndChainage_x14 As CheckBox
    Public WithEvents chk002CreateChainageatStart_x15 As CheckBox
    Public WithEvents chk002CreateChainageatEnd_x16 As CheckBox

    ''' <summary>
    ''' Listeners receive the TextBox object itself rather than its text, so they can read it or
    ''' write into it directly. Writing into it raises TextChanged and therefore dataEditE.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Carries no arguments; raised once for each change on any of the sixteen value controls, or
    ''' by a direct call to dataEdit.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
#End Region

    ''' <summary>
    ''' The function has no Return statement, so every call yields 0, the default for Double.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        ' this is simply so that the compiler will not objectfindall functions for this Class
    End Function

    ''' <summary>
    ''' Reads and writes _Fid directly. The constructor sets the starting value from classID, and
    ''' the setter accepts any string, including Nothing, without raising dataEditE.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property

End Class

''' <summary>
''' Builds the edit fields for one road feature into a panel supplied by the caller. It reports user
''' actions through three events. Callers fill and read the fields through the public control
''' fields.
''' </summary>
Public Class clsEd2Tab28
Implements IEditor2
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each row pairs a label with its input through the shared _xN suffix. Label026_x2,
    ''' txtD026StartChainage_x2 and cmd026StartChainage_x2, for instance, all sit on the row at y
    ''' 35. Keeping that suffix tells a maintainer which label names which input when rows are
    ''' edited.
    ''' </summary>
    Public WithEvents Label026_x1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Every control field is Public and WithEvents. Callers can therefore read and write values
    ''' such as Text, SelectedIndex or Checked directly instead of going through accessor methods.
    ''' </summary>
    Public WithEvents txtS026Name_x1 As System.Windows.Forms.TextBox
    Public WithEvents Label026_x2 As System.Windows.Forms.Label
    Public WithEvents txtD026StartChainage_x2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The two cmd...Chainage buttons sit beside their chainage text boxes. A click only raises
    ''' buttonclick with the matching text box; they change no value themselves.
    ''' </summary>
    Public WithEvents cmd026StartChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label026_x3 As System.Windows.Forms.Label
    Public WithEvents txtD026EndChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd026EndChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label026_x4 As System.Windows.Forms.Label
    Public WithEvents cbo026InterpolateDataonRoad_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label026_x5 As System.Windows.Forms.Label
    Public WithEvents cbo026Alignment_x5 As System.Windows.Forms.ComboBox
    Public WithEvents Label026_x6 As System.Windows.Forms.Label
    Public WithEvents txtD026Offset_x6 As System.Windows.Forms.TextBox
    Public WithEvents Label026_x7 As System.Windows.Forms.Label
    Public WithEvents txtD026LevelAdjustment_x7 As System.Windows.Forms.TextBox
    Public WithEvents Label026_x8 As System.Windows.Forms.Label
    Public WithEvents txtD026LowerCrossfall_x8 As System.Windows.Forms.TextBox
    Public WithEvents Label026_x9 As System.Windows.Forms.Label
    Public WithEvents txtD026UpperCrossfall_x9 As System.Windows.Forms.TextBox
    Public WithEvents Label026_x10 As System.Windows.Forms.Label
    ''' <summary>
    ''' The two colour buttons hold no text. What the user sees of them is their BackColor, which
    ''' starts as SystemColors.Control.
    ''' </summary>
    Public WithEvents cmd026LowerColour_x10 As System.Windows.Forms.Button
    Public WithEvents Label026_x11 As System.Windows.Forms.Label
    Public WithEvents cmd026UpperColour_x11 As System.Windows.Forms.Button
    ''' <summary>
    ''' These two check boxes have no Label026 partner. Their own Text is the caption, which
    ''' explains why the label suffixes jump from x11 to x14.
    ''' </summary>
    Public WithEvents chk026Selectable_x12 As System.Windows.Forms.CheckBox
    Public WithEvents chk026DisplayonCrossSection_x13 As System.Windows.Forms.CheckBox
    Public WithEvents Label026_x14 As System.Windows.Forms.Label
    Public WithEvents cbo026LowerActive_x14 As System.Windows.Forms.ComboBox
    Public WithEvents Label026_x15 As System.Windows.Forms.Label
    Public WithEvents cbo026UpperActive_x15 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the identifier handed in as classID. It is read and written only by the constructor
    ''' and the fid property.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Raised for every change to a watched field. It carries no arguments.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Sends the text box paired with the clicked pick button, so a single handler can tell a start
    ''' chainage request from an end chainage request.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Sends the clicked colour button itself, so a single handler can tell lower from upper.
    ''' </summary>
    Public Event buttonColour(ByVal button As System.Windows.Forms.Button)

    ''' <summary>
    ''' Wired to the start pick button's Click. It can also be called directly to raise the same
    ''' request.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' The argument is the same txtD026StartChainage_x2 instance on every call. A listener can
        ' compare it by reference with txtD026EndChainage_x3 to know which end was requested, then
        ' read or set its Text.
        RaiseEvent buttonclick(txtD026StartChainage_x2)
    End Sub
    ''' <summary>
    ''' Mirrors buttonStartclicked for the end field and is wired to cmd026EndChainage_x3.Click. The
    ''' relaxed delegate conversion described for dataEdit is what lets it bind without sender and
    ''' event arguments.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        ' Any Text this listener writes back into the end chainage box raises TextChanged. The box
        ' is watched, so that write is also reported through dataEditE.
        RaiseEvent buttonclick(txtD026EndChainage_x3)
    End Sub
    ''' <summary>
    ''' This is attached to TextChanged, SelectedIndexChanged and CheckedChanged even though it
    ''' takes no arguments. Visual Basic's relaxed delegate conversion lets AddressOf bind it and
    ''' drops the sender and event arguments. The listener therefore learns that something changed,
    ''' not which control changed.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' In Visual Basic, RaiseEvent with no subscribers does nothing. Building the editor and
        ' changing fields before anyone handles dataEditE is therefore harmless; those changes are
        ' simply not reported.
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' This event is not part of IEditor2, because buttonColour and these two subs carry no
    ''' Implements clause. A caller holding only the interface cannot subscribe to colour clicks; it
    ''' needs a clsEd2Tab28 reference.
    ''' </summary>
    Public Sub buttonLowerColour()
        ' The button itself is sent so the listener can tell lower from upper by reference. It can
        ' also set that button's BackColor to show the chosen colour.
        RaiseEvent buttonColour(cmd026LowerColour_x10)
    End Sub
    Public Sub buttonUpperColour()
        ' Same pattern as buttonLowerColour, for the upper colour button, wired to
        ' cmd026UpperColour_x11.Click.
        RaiseEvent buttonColour(cmd026UpperColour_x11)
    End Sub

    ''' <summary>
    ''' Inside this constructor, Panel1 means the parameter, which shadows the field of the same
    ''' name. Every control is created, added to that panel and laid out here. classID is kept as
    ''' fid.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)
        MyBase.New()
        ' _Fid is stored before any control is built, so fid already returns classID by the time
        ' the constructor finishes.
        _Fid = classID
        ' All thirty controls are created first, then added to the panel, then given their
        ' properties. Properties set after Add still take effect, because the panel's layout is
        ' suspended until the end.
        Me.Label026_x1 = New System.Windows.Forms.Label()
        Me.txtS026Name_x1 = New System.Windows.Forms.TextBox()
        Me.Label026_x2 = New System.Windows.Forms.Label()
        Me.txtD026StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd026StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label026_x3 = New System.Windows.Forms.Label()
        Me.txtD026EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd026EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label026_x4 = New System.Windows.Forms.Label()
        Me.cbo026InterpolateDataonRoad_x4 = New System.Windows.Forms.ComboBox()
        Me.Label026_x5 = New System.Windows.Forms.Label()
        Me.cbo026Alignment_x5 = New System.Windows.Forms.ComboBox()
        Me.Label026_x6 = New System.Windows.Forms.Label()
        Me.txtD026Offset_x6 = New System.Windows.Forms.TextBox()
        Me.Label026_x7 = New System.Windows.Forms.Label()
        Me.txtD026LevelAdjustment_x7 = New System.Windows.Forms.TextBox()
        Me.Label026_x8 = New System.Windows.Forms.Label()
        Me.txtD026LowerCrossfall_x8 = New System.Windows.Forms.TextBox()
        Me.Label026_x9 = New System.Windows.Forms.Label()
        Me.txtD026UpperCrossfall_x9 = New System.Windows.Forms.TextBox()
        Me.Label026_x10 = New System.Windows.Forms.Label()
        Me.cmd026LowerColour_x10 = New System.Windows.Forms.Button()
        Me.Label026_x11 = New System.Windows.Forms.Label()
        Me.cmd026UpperColour_x11 = New System.Windows.Forms.Button()
        Me.chk026Selectable_x12 = New System.Windows.Forms.CheckBox()
        Me.chk026DisplayonCrossSection_x13 = New System.Windows.Forms.CheckBox()
        Me.Label026_x14 = New System.Windows.Forms.Label()
        Me.cbo026LowerActive_x14 = New System.Windows.Forms.ComboBox()
        Me.Label026_x15 = New System.Windows.Forms.Label()
        Me.cbo026UpperActive_x15 = New System.Windows.Forms.ComboBox()
        ' Layout is suspended while thirty controls are added and sized, then resumed once at the
        ' end. This stops the panel from re-laying out after each step.
        Panel1.SuspendLayout()
        ' With AutoScroll on, a caller that shrinks the panel below the content size gets scroll
        ' bars instead of clipped rows.
        Panel1.AutoScroll = True
        ' Controls.Add places each control in the panel's collection without positioning it.
        ' Location and Size come later in this constructor, and no two controls overlap, so the
        ' add order has no visible effect.
        Panel1.Controls.Add(Me.Label026_x1)
        Panel1.Controls.Add(Me.txtS026Name_x1)
        Panel1.Controls.Add(Me.Label026_x2)
        Panel1.Controls.Add(Me.txtD026StartChainage_x2)
        Panel1.Controls.Add(Me.cmd026StartChainage_x2)
        Panel1.Controls.Add(Me.Label026_x3)
        Panel1.Controls.Add(Me.txtD026EndChainage_x3)
        Panel1.Controls.Add(Me.cmd026EndChainage_x3)
        Panel1.Controls.Add(Me.Label026_x4)
        Panel1.Controls.Add(Me.cbo026InterpolateDataonRoad_x4)
        Panel1.Controls.Add(Me.Label026_x5)
        Panel1.Controls.Add(Me.cbo026Alignment_x5)
        Panel1.Controls.Add(Me.Label026_x6)
        Panel1.Controls.Add(Me.txtD026Offset_x6)
        Panel1.Controls.Add(Me.Label026_x7)
        Panel1.Controls.Add(Me.txtD026LevelAdjustment_x7)
        Panel1.Controls.Add(Me.Label026_x8)
        Panel1.Controls.Add(Me.txtD026LowerCrossfall_x8)
        Panel1.Controls.Add(Me.Label026_x9)
        Panel1.Controls.Add(Me.txtD026UpperCrossfall_x9)
        Panel1.Controls.Add(Me.Label026_x10)
        Panel1.Controls.Add(Me.cmd026LowerColour_x10)
        Panel1.Controls.Add(Me.Label026_x11)
        Panel1.Controls.Add(Me.cmd026UpperColour_x11)
        Panel1.Controls.Add(Me.chk026Selectable_x12)
        Panel1.Controls.Add(Me.chk026DisplayonCrossSection_x13)
        Panel1.Controls.Add(Me.Label026_x14)
        Panel1.Controls.Add(Me.cbo026LowerActive_x14)
        Panel1.Controls.Add(Me.Label026_x15)
        Panel1.Controls.Add(Me.cbo026UpperActive_x15)
        ' From here the caller's panel is reconfigured. Its Location becomes (68, 52), and its
        ' Font, Name, Padding, Size and TabIndex are replaced, so values the caller set on it
        ' beforehand are lost.
        Panel1.Location = New System.Drawing.Point(68, 52)
        ' Tahoma 8.25 pt is also set on the panel. The combo boxes never set Font, so they inherit
        ' this panel font, while labels, text boxes, buttons and check boxes each set the same
        ' font explicitly.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The panel's Name is overwritten with a fixed string. Two editors built on two panels
        ' would give both panels the same Name.
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' A height of 387 fits the lowest control. Upper Active sits at y 356 and is 21 high, so
        ' it ends at 377; adding the 5 pixel padding gives 382. AutoScroll adds scroll bars if the
        ' panel is made smaller than that.
        Panel1.Size = New System.Drawing.Size(443, 387)
        ' This TabIndex orders the panel among its siblings in the caller's container. The inputs'
        ' own 0 to 16 order only applies inside the panel.
        Panel1.TabIndex = 1
        'Label026_x1
        Me.Label026_x1.BackColor = System.Drawing.SystemColors.Control
        ' The labels below are configured with the same Control back colour, default cursor,
        ' Tahoma font and ControlText fore colour. A new row should copy this block to match.
        Me.Label026_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Labels start at x 18 and are 152 wide, ending at 170. Inputs start at 178, which leaves
        ' an 8 pixel gap. Text rows step down by 24 pixels: 11, 35, 59, 83.
        Me.Label026_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label026_x1.Name = "Label026_x1"
        Me.Label026_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels take TabIndex values from 18 up to 47, with gaps. A Label cannot receive focus,
        ' so these numbers never take part in the Tab walk that runs through inputs 0 to 16.
        Me.Label026_x1.TabIndex = 18
        Me.Label026_x1.Text = "Name"
        'txtS026Name_x1
        Me.txtS026Name_x1.AcceptsReturn = True
        ' Text boxes use the Window and WindowText system colours and an I-beam cursor, so they
        ' follow the user's system colour scheme rather than fixed colours.
        Me.txtS026Name_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtS026Name_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS026Name_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS026Name_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS026Name_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 removes the length limit rather than blocking input. The same holds for
        ' the other text boxes.
        Me.txtS026Name_x1.MaxLength = 0
        Me.txtS026Name_x1.Name = "txtS026Name_x1"
        Me.txtS026Name_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' Every text box is 192 wide, ending at x 370. That leaves room for a 22 pixel pick button
        ' at 376 on the chainage rows.
        Me.txtS026Name_x1.Size = New System.Drawing.Size(192, 21)
        ' The input controls carry TabIndex 0 to 16 in row order, so Tab walks down the form.
        ' Moving a row means renumbering the inputs to keep that order.
        Me.txtS026Name_x1.TabIndex = 0
        'Label026_x2
        Me.Label026_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row two sits at y 35, 24 below row one at 11, matching the label height of 24.
        Me.Label026_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label026_x2.Name = "Label026_x2"
        Me.Label026_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x2.TabIndex = 21
        ' Unlike most labels here, this text is obtained through zdat.variableItems.returnString
        ' rather than set as a literal.
        Me.Label026_x2.Text = zdat.variableItems.returnString(85, "Start Chainage")
        'txtD026StartChainage_x2
        Me.txtD026StartChainage_x2.AcceptsReturn = True
        Me.txtD026StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD026StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD026StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD026StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        ' The start chainage box shares row y 35 with its label and pick button, so all three move
        ' together if the row shifts.
        Me.txtD026StartChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD026StartChainage_x2.MaxLength = 0
        Me.txtD026StartChainage_x2.Name = "txtD026StartChainage_x2"
        Me.txtD026StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD026StartChainage_x2.Size = New System.Drawing.Size(192, 21)
        ' The pick button takes TabIndex 2, right after its text box at 1. Tab therefore reaches
        ' the button before leaving the row for the end chainage box at 3.
        Me.txtD026StartChainage_x2.TabIndex = 1
        'cmd026StartChainage_x2
        Me.cmd026StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd026StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd026StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd026StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' A text box starting at x 178 and 192 wide ends at 370. The 22 pixel pick button at 376
        ' ends at 398, the same right edge as the 220 wide combo boxes, so the input column lines
        ' up.
        Me.cmd026StartChainage_x2.Location = New System.Drawing.Point(376, 35)
        Me.cmd026StartChainage_x2.Name = "cmd026StartChainage_x2"
        Me.cmd026StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd026StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd026StartChainage_x2.TabIndex = 2
        ' Like the colour buttons, the pick button paints its own BackColor. The pointer image set
        ' near the end of the constructor is drawn over that plain face.
        Me.cmd026StartChainage_x2.UseVisualStyleBackColor = False
        'Label026_x3
        Me.Label026_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label026_x3.Name = "Label026_x3"
        Me.Label026_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x3.TabIndex = 25
        ' Same lookup as the start chainage label, with its own first argument and the literal
        ' "End Chainage".
        Me.Label026_x3.Text = zdat.variableItems.returnString(97, "End Chainage")
        'txtD026EndChainage_x3
        Me.txtD026EndChainage_x3.AcceptsReturn = True
        Me.txtD026EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD026EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD026EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD026EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD026EndChainage_x3.Location = New System.Drawing.Point(178, 59)
        Me.txtD026EndChainage_x3.MaxLength = 0
        Me.txtD026EndChainage_x3.Name = "txtD026EndChainage_x3"
        Me.txtD026EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD026EndChainage_x3.Size = New System.Drawing.Size(192, 21)
        ' TabIndex 3 follows the start chainage button at 2, and the end pick button takes 4. The
        ' two chainage rows therefore tab as box, button, box, button.
        Me.txtD026EndChainage_x3.TabIndex = 3
        'cmd026EndChainage_x3
        Me.cmd026EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd026EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd026EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd026EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd026EndChainage_x3.Location = New System.Drawing.Point(376, 59)
        Me.cmd026EndChainage_x3.Name = "cmd026EndChainage_x3"
        Me.cmd026EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd026EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd026EndChainage_x3.TabIndex = 4
        Me.cmd026EndChainage_x3.UseVisualStyleBackColor = False
        'Label026_x4
        Me.Label026_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label026_x4.Name = "Label026_x4"
        Me.Label026_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x4.TabIndex = 29
        Me.Label026_x4.Text = "Interpolate Data on Road"
        'cbo026InterpolateDataonRoad_x4
        Me.cbo026InterpolateDataonRoad_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo026InterpolateDataonRoad_x4.Location = New System.Drawing.Point(178, 83)
        Me.cbo026InterpolateDataonRoad_x4.Name = "cbo026InterpolateDataonRoad_x4"
        ' This box is 220 wide, so starting at 178 it ends at 398, flush with the right edge of
        ' the pick buttons above.
        Me.cbo026InterpolateDataonRoad_x4.Size = New System.Drawing.Size(220, 21)
        ' Any change of SelectedIndex on this box, whether by the user or by caller code, raises
        ' SelectedIndexChanged and so dataEditE once the handlers are attached.
        Me.cbo026InterpolateDataonRoad_x4.TabIndex = 5
        'Label026_x5
        Me.Label026_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows holding combo boxes step by 27 rather than 24: 83 to 110 to 137.
        Me.Label026_x5.Location = New System.Drawing.Point(18, 110)
        Me.Label026_x5.Name = "Label026_x5"
        Me.Label026_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x5.TabIndex = 31
        Me.Label026_x5.Text = "Alignment"
        'cbo026Alignment_x5
        Me.cbo026Alignment_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The open list is 290 wide against a 220 wide box, so entries up to 290 pixels wide show
        ' uncut while the list is dropped down.
        Me.cbo026Alignment_x5.DropDownWidth = 290
        Me.cbo026Alignment_x5.Location = New System.Drawing.Point(178, 110)
        Me.cbo026Alignment_x5.Name = "cbo026Alignment_x5"
        Me.cbo026Alignment_x5.Size = New System.Drawing.Size(220, 21)
        Me.cbo026Alignment_x5.TabIndex = 6
        'Label026_x6
        Me.Label026_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x6.ForeColor = System.Drawing.SystemColors.ControlText
        ' The Offset row goes back to text input at 137, which is 110 plus 27. From here the text
        ' rows again step by 24: 161, 185, 209, 233, 257.
        Me.Label026_x6.Location = New System.Drawing.Point(18, 137)
        Me.Label026_x6.Name = "Label026_x6"
        Me.Label026_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x6.TabIndex = 33
        Me.Label026_x6.Text = "Offset"
        'txtD026Offset_x6
        Me.txtD026Offset_x6.AcceptsReturn = True
        Me.txtD026Offset_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtD026Offset_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD026Offset_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD026Offset_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD026Offset_x6.Location = New System.Drawing.Point(178, 137)
        Me.txtD026Offset_x6.MaxLength = 0
        Me.txtD026Offset_x6.Name = "txtD026Offset_x6"
        Me.txtD026Offset_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD026Offset_x6.Size = New System.Drawing.Size(192, 21)
        Me.txtD026Offset_x6.TabIndex = 7
        'Label026_x7
        Me.Label026_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x7.Location = New System.Drawing.Point(18, 161)
        Me.Label026_x7.Name = "Label026_x7"
        Me.Label026_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x7.TabIndex = 35
        Me.Label026_x7.Text = "Level Adjustment"
        'txtD026LevelAdjustment_x7
        Me.txtD026LevelAdjustment_x7.AcceptsReturn = True
        Me.txtD026LevelAdjustment_x7.BackColor = System.Drawing.SystemColors.Window
        Me.txtD026LevelAdjustment_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD026LevelAdjustment_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD026LevelAdjustment_x7.ForeColor = System.Drawing.SystemColors.WindowText
        ' Level Adjustment at 161 is 24 below Offset at 137. This keeps the text-box rows evenly
        ' spaced.
        Me.txtD026LevelAdjustment_x7.Location = New System.Drawing.Point(178, 161)
        Me.txtD026LevelAdjustment_x7.MaxLength = 0
        Me.txtD026LevelAdjustment_x7.Name = "txtD026LevelAdjustment_x7"
        Me.txtD026LevelAdjustment_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD026LevelAdjustment_x7.Size = New System.Drawing.Size(192, 21)
        Me.txtD026LevelAdjustment_x7.TabIndex = 8
        'Label026_x8
        Me.Label026_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x8.Location = New System.Drawing.Point(18, 185)
        Me.Label026_x8.Name = "Label026_x8"
        Me.Label026_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x8.TabIndex = 36
        ' The label text says this value is a percentage, but the text box itself accepts any
        ' characters. Nothing in this class parses or checks what is typed.
        Me.Label026_x8.Text = "Lower Crossfall (%)"
        'txtD026LowerCrossfall_x8
        Me.txtD026LowerCrossfall_x8.AcceptsReturn = True
        Me.txtD026LowerCrossfall_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtD026LowerCrossfall_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD026LowerCrossfall_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD026LowerCrossfall_x8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD026LowerCrossfall_x8.Location = New System.Drawing.Point(178, 185)
        Me.txtD026LowerCrossfall_x8.MaxLength = 0
        Me.txtD026LowerCrossfall_x8.Name = "txtD026LowerCrossfall_x8"
        Me.txtD026LowerCrossfall_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD026LowerCrossfall_x8.Size = New System.Drawing.Size(192, 21)
        Me.txtD026LowerCrossfall_x8.TabIndex = 9
        'Label026_x9
        Me.Label026_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x9.Location = New System.Drawing.Point(18, 209)
        Me.Label026_x9.Name = "Label026_x9"
        Me.Label026_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x9.TabIndex = 37
        ' Same as the lower crossfall row, one step lower at y 209.
        Me.Label026_x9.Text = "Upper Crossfall (%)"
        'txtD026UpperCrossfall_x9
        Me.txtD026UpperCrossfall_x9.AcceptsReturn = True
        Me.txtD026UpperCrossfall_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtD026UpperCrossfall_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD026UpperCrossfall_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD026UpperCrossfall_x9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD026UpperCrossfall_x9.Location = New System.Drawing.Point(178, 209)
        Me.txtD026UpperCrossfall_x9.MaxLength = 0
        Me.txtD026UpperCrossfall_x9.Name = "txtD026UpperCrossfall_x9"
        Me.txtD026UpperCrossfall_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD026UpperCrossfall_x9.Size = New System.Drawing.Size(192, 21)
        Me.txtD026UpperCrossfall_x9.TabIndex = 10
        'Label026_x10
        Me.Label026_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x10.Location = New System.Drawing.Point(18, 233)
        Me.Label026_x10.Name = "Label026_x10"
        Me.Label026_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x10.TabIndex = 39
        Me.Label026_x10.Text = "Lower Colour"
        'cmd026LowerColour_x10
        Me.cmd026LowerColour_x10.BackColor = System.Drawing.SystemColors.Control
        Me.cmd026LowerColour_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd026LowerColour_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd026LowerColour_x10.ForeColor = System.Drawing.SystemColors.ControlText
        ' The colour buttons start in the input column at 178 and are 72 by 24. On their rows they
        ' take the place of a text box.
        Me.cmd026LowerColour_x10.Location = New System.Drawing.Point(178, 233)
        Me.cmd026LowerColour_x10.Name = "cmd026LowerColour_x10"
        Me.cmd026LowerColour_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd026LowerColour_x10.Size = New System.Drawing.Size(72, 24)
        ' TabIndex 11 and 12 keep the colour buttons in row order between the crossfall boxes (9,
        ' 10) and the check boxes (13, 14).
        Me.cmd026LowerColour_x10.TabIndex = 11
        ' With UseVisualStyleBackColor set to False, the button paints its BackColor instead of
        ' the visual-style face. Any colour assigned to BackColor is therefore what the user sees.
        Me.cmd026LowerColour_x10.UseVisualStyleBackColor = False
        'Label026_x11
        Me.Label026_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x11.Location = New System.Drawing.Point(18, 257)
        Me.Label026_x11.Name = "Label026_x11"
        Me.Label026_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x11.TabIndex = 43
        Me.Label026_x11.Text = "Upper Colour"
        'cmd026UpperColour_x11
        Me.cmd026UpperColour_x11.BackColor = System.Drawing.SystemColors.Control
        Me.cmd026UpperColour_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd026UpperColour_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd026UpperColour_x11.ForeColor = System.Drawing.SystemColors.ControlText
        ' Upper colour sits at 257, 24 below lower colour at 233, using the same size and colours.
        Me.cmd026UpperColour_x11.Location = New System.Drawing.Point(178, 257)
        Me.cmd026UpperColour_x11.Name = "cmd026UpperColour_x11"
        Me.cmd026UpperColour_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd026UpperColour_x11.Size = New System.Drawing.Size(72, 24)
        Me.cmd026UpperColour_x11.TabIndex = 12
        Me.cmd026UpperColour_x11.UseVisualStyleBackColor = False
        'chk026Selectable_x12
        Me.chk026Selectable_x12.BackColor = System.Drawing.SystemColors.Control
        ' Both check boxes start ticked. Because the handlers are attached later, this default
        ' does not count as an edit.
        Me.chk026Selectable_x12.Checked = True
        Me.chk026Selectable_x12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk026Selectable_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk026Selectable_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk026Selectable_x12.ForeColor = System.Drawing.SystemColors.ControlText
        ' The check boxes sit in the input column at x 178 rather than the label column. Their
        ' captions take the place of the missing label. The first is at 280, 23 below the colour
        ' row at 257.
        Me.chk026Selectable_x12.Location = New System.Drawing.Point(178, 280)
        Me.chk026Selectable_x12.Name = "chk026Selectable_x12"
        Me.chk026Selectable_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk026Selectable_x12.Size = New System.Drawing.Size(152, 24)
        Me.chk026Selectable_x12.TabIndex = 13
        Me.chk026Selectable_x12.Text = "Selectable"
        Me.chk026Selectable_x12.UseVisualStyleBackColor = False
        'chk026DisplayonCrossSection_x13
        Me.chk026DisplayonCrossSection_x13.BackColor = System.Drawing.SystemColors.Control
        Me.chk026DisplayonCrossSection_x13.Checked = True
        Me.chk026DisplayonCrossSection_x13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk026DisplayonCrossSection_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk026DisplayonCrossSection_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk026DisplayonCrossSection_x13.ForeColor = System.Drawing.SystemColors.ControlText
        ' The second check box is 24 lower at 304, and its 24 pixel height ends at 328, just above
        ' the next label at 329.
        Me.chk026DisplayonCrossSection_x13.Location = New System.Drawing.Point(178, 304)
        Me.chk026DisplayonCrossSection_x13.Name = "chk026DisplayonCrossSection_x13"
        Me.chk026DisplayonCrossSection_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk026DisplayonCrossSection_x13.Size = New System.Drawing.Size(152, 24)
        Me.chk026DisplayonCrossSection_x13.TabIndex = 14
        Me.chk026DisplayonCrossSection_x13.Text = "Display on Cross Section"
        Me.chk026DisplayonCrossSection_x13.UseVisualStyleBackColor = False
        'Label026_x14
        Me.Label026_x14.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x14.ForeColor = System.Drawing.SystemColors.ControlText
        ' Lower Active is at 329, 25 below the check box at 304. The next combo row is 27 lower
        ' again at 356.
        Me.Label026_x14.Location = New System.Drawing.Point(18, 329)
        Me.Label026_x14.Name = "Label026_x14"
        Me.Label026_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x14.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x14.TabIndex = 46
        Me.Label026_x14.Text = "Lower Active"
        'cbo026LowerActive_x14
        Me.cbo026LowerActive_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo026LowerActive_x14.Location = New System.Drawing.Point(178, 329)
        Me.cbo026LowerActive_x14.Name = "cbo026LowerActive_x14"
        ' The two Active combo boxes are 152 wide, not 220, so they end at 330 instead of sharing
        ' the 398 right edge of the upper combos.
        Me.cbo026LowerActive_x14.Size = New System.Drawing.Size(152, 21)
        Me.cbo026LowerActive_x14.TabIndex = 15
        'Label026_x15
        Me.Label026_x15.BackColor = System.Drawing.SystemColors.Control
        Me.Label026_x15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label026_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label026_x15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label026_x15.Location = New System.Drawing.Point(18, 356)
        Me.Label026_x15.Name = "Label026_x15"
        Me.Label026_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label026_x15.Size = New System.Drawing.Size(152, 24)
        Me.Label026_x15.TabIndex = 47
        Me.Label026_x15.Text = "Upper Active"
        'cbo026UpperActive_x15
        Me.cbo026UpperActive_x15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo026UpperActive_x15.Location = New System.Drawing.Point(178, 356)
        Me.cbo026UpperActive_x15.Name = "cbo026UpperActive_x15"
        Me.cbo026UpperActive_x15.Size = New System.Drawing.Size(152, 21)
        ' This is the last input, TabIndex 16. Seventeen inputs therefore run from 0 to 16 with no
        ' gaps: seven text boxes, four buttons, four combo boxes and two check boxes.
        Me.cbo026UpperActive_x15.TabIndex = 16
        ' ResumeLayout(False) skips the immediate pass. PerformLayout then runs a single pass over
        ' the finished set of controls.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' The pointer image is centred on the 22 by 22 pick buttons, which have no text.
        Me.cmd026StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd026StartChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd026EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd026EndChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' Handlers are attached only after every default has been set, so the Checked = True
        ' defaults above raise no dataEditE during construction. From here on, any change raises
        ' dataEditE once per changed control, including a change made by code that fills the
        ' fields.
        AddHandler txtS026Name_x1.TextChanged, AddressOf dataEdit
        ' Thirteen value controls are wired to dataEdit here: seven text boxes, four combo boxes
        ' and two check boxes. A text box's Text starts empty, so a caller that fills all seven
        ' with non-empty text raises dataEditE seven times.
        AddHandler txtD026StartChainage_x2.TextChanged, AddressOf dataEdit
        ' Pick and colour clicks go to their own events and never raise dataEditE themselves. An
        ' edit is only reported when a watched control's value actually changes.
        AddHandler cmd026StartChainage_x2.Click, AddressOf buttonStartclicked
        ' The end chainage box is watched like the start one, so text written into it after a pick
        ' request is reported as an edit.
        AddHandler txtD026EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler cmd026EndChainage_x3.Click, AddressOf buttonEndclicked
        ' SelectedIndexChanged fires only when the index really changes. Selecting the entry that
        ' is already selected raises no dataEditE.
        AddHandler cbo026InterpolateDataonRoad_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo026Alignment_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD026Offset_x6.TextChanged, AddressOf dataEdit
        AddHandler txtD026LevelAdjustment_x7.TextChanged, AddressOf dataEdit
        AddHandler txtD026LowerCrossfall_x8.TextChanged, AddressOf dataEdit
        AddHandler txtD026UpperCrossfall_x9.TextChanged, AddressOf dataEdit
        ' The colour buttons have no value-change handler. A colour change only shows up as an
        ' edit if the listener also changes a watched control.
        AddHandler cmd026LowerColour_x10.Click, AddressOf buttonLowerColour
        AddHandler cmd026UpperColour_x11.Click, AddressOf buttonUpperColour
        ' CheckedChanged fires when Checked flips, whether by a user click or by code. Assigning
        ' True to an already ticked box raises nothing.
        AddHandler chk026Selectable_x12.CheckedChanged, AddressOf dataEdit
        AddHandler chk026DisplayonCrossSection_x13.CheckedChanged, AddressOf dataEdit
        AddHandler cbo026LowerActive_x14.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo026UpperActive_x15.SelectedIndexChanged, AddressOf dataEdit
    End Sub

    ''' <summary>
    ''' The function has no Return, so in Visual Basic it returns the default Double value, 0.0, on
    ''' every call. Its body exists to satisfy the IEditor2 contract.
    ''' </summary>
    Public Function Editor2Dummy() As System.Double Implements IEditor2.Editor2Dummy

    End Function


    ''' <summary>
    ''' Starts as the classID given to the constructor. The setter replaces it without any check, so
    ''' Nothing is stored as given.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            ' Returns the value as last set, which is classID unless the setter has since replaced
            ' it.
            Return _Fid
        End Get
        Set(ByVal Value As String)
            ' The new value takes effect at once for later reads. It does not touch any control,
            ' so nothing on the panel changes and no dataEditE is raised.
            _Fid = Value
        End Set
    End Property


End Class

''' <summary>
''' Builds a fixed set of labelled inputs inside a panel supplied by the caller and turns user
''' activity on those inputs into the two IEditor2 events. The constructor creates 24 controls, lays
''' them out in a two-column grid on that panel, and then wires every combo box, text box and check
''' box to dataEdit, which raises dataEditE with no payload. The two small picker buttons instead
''' raise buttonclick, carrying the text box that sits beside them. Apart from the public control
''' fields, the only state is the string in _Fid, which is seeded from the constructor's classID and
''' exposed through fid. Handlers are attached as the last step, so nothing configured during
''' construction raises an event.
''' </summary>
Public Class clsed2Tab5  'RoadLineCode
    Implements IEditor2
#Region "declarations"
    ''' <summary>
    ''' Backing store for the fid property. The constructor sets it from classID, and it changes
    ''' only through the fid setter; no check is made on the value, so Nothing or an empty string is
    ''' stored as given.
    ''' </summary>
    Private _Fid As String
#End Region

#Region "eventhandler"
    ''' <summary>
    ''' Bound to the start picker button's Click event in the constructor. It passes the start
    ''' chainage text box itself, not its text, so a subscriber receives the control that belongs to
    ''' the pressed button and can read from it or write into it.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' If a subscriber writes into this box, its TextChanged event fires, and that in turn
        ' raises dataEditE through the handler wired in the constructor. A single button press can
        ' therefore produce both events in turn.
        RaiseEvent buttonclick(txtD003StartChainage_x2)
    End Sub

    ''' <summary>
    ''' Mirror of buttonStartclicked for the end picker button. It passes the end chainage box, so
    ''' subscribers tell the two buttons apart by which TextBox instance arrives, not by a separate
    ''' argument.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD003EndChainage_x3)
    End Sub

    ''' <summary>
    ''' Common sink for thirteen input controls, covering three combo boxes, six text boxes and four
    ''' check boxes. It has no parameters, so VB's relaxed delegate conversion lets AddressOf bind
    ''' it to both EventHandler-shaped events and sender-free calls. Subscribers learn only that
    ''' something changed, never which control changed or what its new value is.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Raised with no arguments on every edit routed through dataEdit. With TextChanged this means
    ''' once per keystroke, and also on changes made from code.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the text box paired with whichever picker button was pressed; see buttonStartclicked
    ''' and buttonEndclicked.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick

#End Region

    ''' <summary>
    ''' The Panel1 parameter shadows the Panel1 field of the same name, so every Panel1 reference
    ''' inside this constructor means the argument. The steps run in a fixed order: create the
    ''' controls, suspend layout, add them to the panel and configure them, resume layout, set the
    ''' button images, and finally attach the handlers. The controls exist only after this runs, so
    ''' the public fields stay Nothing until construction completes.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)

        ' The class has no Inherits clause, so this runs the Object constructor.
        MyBase.New()
        ' Stores the caller's identifier before any control exists. It is independent of the UI
        ' and can be replaced later through fid.
        _Fid = classID
        ' All 24 controls are instantiated before layout is suspended and before any are added to
        ' the panel. The property assignments below then configure objects that already exist.
        Me.Label003_x1 = New System.Windows.Forms.Label()
        Me.cbo003Code_x1 = New System.Windows.Forms.ComboBox()
        Me.Label003_x2 = New System.Windows.Forms.Label()
        Me.txtD003StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd003StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label003_x3 = New System.Windows.Forms.Label()
        Me.txtD003EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd003EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label003_x4 = New System.Windows.Forms.Label()
        Me.cbo003WidthVariationis_x4 = New System.Windows.Forms.ComboBox()
        Me.Label003_x5 = New System.Windows.Forms.Label()
        Me.txtS003StartWidth_x5 = New System.Windows.Forms.TextBox()
        Me.Label003_x6 = New System.Windows.Forms.Label()
        Me.txtS003EndWidth_x6 = New System.Windows.Forms.TextBox()
        Me.Label003_x7 = New System.Windows.Forms.Label()
        Me.cbo003SlopeVerticalVariationis_x7 = New System.Windows.Forms.ComboBox()
        Me.Label003_x8 = New System.Windows.Forms.Label()
        Me.txtS003StartSlopeVertical_x8 = New System.Windows.Forms.TextBox()
        Me.Label003_x9 = New System.Windows.Forms.Label()
        Me.txtS003EndSlopeVertical_x9 = New System.Windows.Forms.TextBox()
        Me.chk003AdjustStartChainage_x10 = New System.Windows.Forms.CheckBox()
        Me.chk003AdjustEndChainage_x11 = New System.Windows.Forms.CheckBox()
        Me.chk003CreateChainageatStart_x12 = New System.Windows.Forms.CheckBox()
        Me.chk003CreateChainageatEnd_x13 = New System.Windows.Forms.CheckBox()
        ' Batches the many Location and Size assignments below into one layout pass, which is
        ' released by the ResumeLayout and PerformLayout calls near the end.
        Panel1.SuspendLayout()
        '
        'tab0
        Panel1.AutoScroll = True
        ' Controls are appended in the order they appear on screen, top row first. None of them
        ' overlap in the grid, so the resulting collection order has no visible effect.
        Panel1.Controls.Add(Me.Label003_x1)
        Panel1.Controls.Add(Me.cbo003Code_x1)
        Panel1.Controls.Add(Me.Label003_x2)
        Panel1.Controls.Add(Me.txtD003StartChainage_x2)
        Panel1.Controls.Add(Me.cmd003StartChainage_x2)
        Panel1.Controls.Add(Me.Label003_x3)
        Panel1.Controls.Add(Me.txtD003EndChainage_x3)
        Panel1.Controls.Add(Me.cmd003EndChainage_x3)
        Panel1.Controls.Add(Me.Label003_x4)
        Panel1.Controls.Add(Me.cbo003WidthVariationis_x4)
        Panel1.Controls.Add(Me.Label003_x5)
        Panel1.Controls.Add(Me.txtS003StartWidth_x5)
        Panel1.Controls.Add(Me.Label003_x6)
        Panel1.Controls.Add(Me.txtS003EndWidth_x6)
        Panel1.Controls.Add(Me.Label003_x7)
        Panel1.Controls.Add(Me.cbo003SlopeVerticalVariationis_x7)
        Panel1.Controls.Add(Me.Label003_x8)
        Panel1.Controls.Add(Me.txtS003StartSlopeVertical_x8)
        Panel1.Controls.Add(Me.Label003_x9)
        Panel1.Controls.Add(Me.txtS003EndSlopeVertical_x9)
        Panel1.Controls.Add(Me.chk003AdjustStartChainage_x10)
        Panel1.Controls.Add(Me.chk003AdjustEndChainage_x11)
        Panel1.Controls.Add(Me.chk003CreateChainageatStart_x12)
        Panel1.Controls.Add(Me.chk003CreateChainageatEnd_x13)
        ' These assignments overwrite the font, location, name, padding, size and tab index of the
        ' panel the caller handed in. Any layout the caller gave that panel is replaced, not kept.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(46, 46)
        Panel1.Name = "Panel1"
        ' AutoScroll is enabled just above, so if the host later shrinks the panel below the
        ' grid's extent, scroll bars appear instead of clipping. The last row ends at 299 + 24 =
        ' 323 pixels, which fits inside the 403-pixel height set here.
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 403)
        Panel1.TabIndex = 1
        '
        'tab0.Label003_x1
        '
        Me.Label003_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The grid uses rows 24 pixels apart, starting at y = 11, so row n sits at y = 11 + 24 *
        ' (n - 1). For example, row 9 (End Slope/Vertical) gives 11 + 192 = 203, and row 13 (the
        ' last check box) gives 299. Labels occupy the left column at x = 18, and inputs occupy
        ' the right column at x = 178.
        Me.Label003_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label003_x1.Name = "Label003_x1"
        Me.Label003_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels are not tab stops by default in WinForms, so this value only matters for mnemonic
        ' focus handling. Keyboard focus moves through the input controls alone.
        Me.Label003_x1.TabIndex = 14
        ' This label text is a literal, unlike the Start and End Chainage labels, which are taken
        ' from zdat.variableItems.returnString.
        Me.Label003_x1.Text = "Code"
        '
        'tab0.cbo003Code_x1
        '
        Me.cbo003Code_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo003Code_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo003Code_x1.Name = "cbo003Code_x1"
        ' 152 is the same width used for the labels, which keeps both columns aligned: 178 = 18 +
        ' 152 + 8.
        Me.cbo003Code_x1.Size = New System.Drawing.Size(152, 21)
        Me.cbo003Code_x1.TabIndex = 15
        '
        'tab0.Label003_x2
        '
        Me.Label003_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label003_x2.Name = "Label003_x2"
        Me.Label003_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x2.TabIndex = 17
        ' The text comes from zdat.variableItems.returnString with an index and a literal as
        ' arguments, rather than being written in directly as the other labels are.
        Me.Label003_x2.Text = zdat.variableItems.returnString(85, "Start Chainage")

        'tab0.txtD003StartChainage_x2
        '
        Me.txtD003StartChainage_x2.AcceptsReturn = True
        Me.txtD003StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD003StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD003StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD003StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD003StartChainage_x2.Location = New System.Drawing.Point(178, 35)
        ' On a WinForms TextBox, MaxLength 0 removes the default 32767-character cap, so input
        ' length is bounded only by the control itself. None of these boxes restrict content to
        ' numbers.
        Me.txtD003StartChainage_x2.MaxLength = 0
        Me.txtD003StartChainage_x2.Name = "txtD003StartChainage_x2"
        Me.txtD003StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD003StartChainage_x2.Size = New System.Drawing.Size(152, 21)
        ' Tab order does not follow the visual rows here. The sequence is Code (15), Start
        ' Chainage box (16), End Chainage box (18), start picker (19), Width Variation (20), Start
        ' Width (22), end picker (23) and End Width (24). As a result, both chainage boxes are
        ' visited before either picker button.
        Me.txtD003StartChainage_x2.TabIndex = 16
        '
        'tab0.cmd003StartChainage_x2
        '
        Me.cmd003StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd003StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd003StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd003StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' The picker sits just right of its text box: 178 + 152 = 330, plus a 6-pixel gap, gives
        ' 336.
        Me.cmd003StartChainage_x2.Location = New System.Drawing.Point(336, 35)
        Me.cmd003StartChainage_x2.Name = "cmd003StartChainage_x2"
        Me.cmd003StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' A 22-by-22 square sized for the pointer image assigned after layout resumes. The button
        ' has no Text, so that image is its only visible content.
        Me.cmd003StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd003StartChainage_x2.TabIndex = 19
        ' With visual styles off for the back color, the Control system color set above is
        ' actually painted, rather than the themed button face.
        Me.cmd003StartChainage_x2.UseVisualStyleBackColor = False
        '
        'tab0.Label003_x3
        '
        Me.Label003_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label003_x3.Name = "Label003_x3"
        Me.Label003_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x3.TabIndex = 21
        ' Follows the same pattern as the Start Chainage label, with a different index passed to
        ' zdat.variableItems.returnString.
        Me.Label003_x3.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'tab0.txtD003EndChainage_x3
        '
        Me.txtD003EndChainage_x3.AcceptsReturn = True
        Me.txtD003EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD003EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD003EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD003EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        ' Same right-column slot as the start box, one row (24 pixels) lower.
        Me.txtD003EndChainage_x3.Location = New System.Drawing.Point(178, 59)
        Me.txtD003EndChainage_x3.MaxLength = 0
        Me.txtD003EndChainage_x3.Name = "txtD003EndChainage_x3"
        Me.txtD003EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD003EndChainage_x3.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 18 places this box directly after the start box (16) and before the start
        ' picker (19). See the note on the start chainage box.
        Me.txtD003EndChainage_x3.TabIndex = 18
        '
        'tab0.cmd003EndChainage_x3
        '
        Me.cmd003EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd003EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd003EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd003EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' Aligned with the start picker at x = 336, one row lower, so the two pickers form a
        ' vertical pair beside their boxes.
        Me.cmd003EndChainage_x3.Location = New System.Drawing.Point(336, 59)
        Me.cmd003EndChainage_x3.Name = "cmd003EndChainage_x3"
        Me.cmd003EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd003EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        ' TabIndex 23 puts the end picker after Start Width (22) and before End Width (24), not
        ' next to its own text box.
        Me.cmd003EndChainage_x3.TabIndex = 23
        Me.cmd003EndChainage_x3.UseVisualStyleBackColor = False
        '
        'tab0.Label003_x4
        '
        Me.Label003_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label003_x4.Name = "Label003_x4"
        Me.Label003_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x4.TabIndex = 25
        ' The trailing space is part of the displayed text; it is kept here, and on the
        ' Slope/Vertical label, as given.
        Me.Label003_x4.Text = "Width Variation is "
        '
        'tab0.cbo003WidthVariationis_x4
        '
        Me.cbo003WidthVariationis_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo003WidthVariationis_x4.Location = New System.Drawing.Point(178, 83)
        Me.cbo003WidthVariationis_x4.Name = "cbo003WidthVariationis_x4"
        Me.cbo003WidthVariationis_x4.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 20 follows the start picker (19), which resumes the top-to-bottom order after
        ' the interleaved chainage rows.
        Me.cbo003WidthVariationis_x4.TabIndex = 20
        '
        'tab0.Label003_x5
        '
        Me.Label003_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x5.Location = New System.Drawing.Point(18, 107)
        Me.Label003_x5.Name = "Label003_x5"
        Me.Label003_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x5.TabIndex = 27
        Me.Label003_x5.Text = "Start Width"
        '
        'tab0.txtS003StartWidth_x5
        '
        Me.txtS003StartWidth_x5.AcceptsReturn = True
        Me.txtS003StartWidth_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtS003StartWidth_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS003StartWidth_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS003StartWidth_x5.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row 5 of the grid: 11 + 24 * 4 = 107.
        Me.txtS003StartWidth_x5.Location = New System.Drawing.Point(178, 107)
        Me.txtS003StartWidth_x5.MaxLength = 0
        Me.txtS003StartWidth_x5.Name = "txtS003StartWidth_x5"
        Me.txtS003StartWidth_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS003StartWidth_x5.Size = New System.Drawing.Size(152, 21)
        ' From here on the text boxes take even tab indices 22, 24, 28 and 30, with the third
        ' combo box at 26 between them. This matches the visual order.
        Me.txtS003StartWidth_x5.TabIndex = 22
        '
        'tab0.Label003_x6
        '
        Me.Label003_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x6.Location = New System.Drawing.Point(18, 131)
        Me.Label003_x6.Name = "Label003_x6"
        Me.Label003_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x6.TabIndex = 29
        Me.Label003_x6.Text = "End Width"
        '
        'tab0.txtS003EndWidth_x6
        '
        Me.txtS003EndWidth_x6.AcceptsReturn = True
        Me.txtS003EndWidth_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS003EndWidth_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS003EndWidth_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS003EndWidth_x6.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row 6: 11 + 24 * 5 = 131.
        Me.txtS003EndWidth_x6.Location = New System.Drawing.Point(178, 131)
        Me.txtS003EndWidth_x6.MaxLength = 0
        Me.txtS003EndWidth_x6.Name = "txtS003EndWidth_x6"
        Me.txtS003EndWidth_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS003EndWidth_x6.Size = New System.Drawing.Size(152, 21)
        Me.txtS003EndWidth_x6.TabIndex = 24
        '
        'tab0.Label003_x7
        '
        Me.Label003_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x7.Location = New System.Drawing.Point(18, 155)
        Me.Label003_x7.Name = "Label003_x7"
        Me.Label003_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x7.TabIndex = 31
        Me.Label003_x7.Text = "Slope/Vertical Variation is "
        '
        'tab0.cbo003SlopeVerticalVariationis_x7
        '
        Me.cbo003SlopeVerticalVariationis_x7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo003SlopeVerticalVariationis_x7.Location = New System.Drawing.Point(178, 155)
        Me.cbo003SlopeVerticalVariationis_x7.Name = "cbo003SlopeVerticalVariationis_x7"
        Me.cbo003SlopeVerticalVariationis_x7.Size = New System.Drawing.Size(152, 21)
        Me.cbo003SlopeVerticalVariationis_x7.TabIndex = 26
        '
        'tab0.Label003_x8
        '
        Me.Label003_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x8.Location = New System.Drawing.Point(18, 179)
        Me.Label003_x8.Name = "Label003_x8"
        Me.Label003_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x8.TabIndex = 33
        Me.Label003_x8.Text = "Start Slope/Vertical"
        '
        'tab0.txtS003StartSlopeVertical_x8
        '
        Me.txtS003StartSlopeVertical_x8.AcceptsReturn = True
        Me.txtS003StartSlopeVertical_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtS003StartSlopeVertical_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS003StartSlopeVertical_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS003StartSlopeVertical_x8.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row 8: 11 + 24 * 7 = 179.
        Me.txtS003StartSlopeVertical_x8.Location = New System.Drawing.Point(178, 179)
        Me.txtS003StartSlopeVertical_x8.MaxLength = 0
        Me.txtS003StartSlopeVertical_x8.Name = "txtS003StartSlopeVertical_x8"
        Me.txtS003StartSlopeVertical_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS003StartSlopeVertical_x8.Size = New System.Drawing.Size(152, 21)
        Me.txtS003StartSlopeVertical_x8.TabIndex = 28
        '
        'tab0.Label003_x9
        '
        Me.Label003_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label003_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label003_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label003_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label003_x9.Location = New System.Drawing.Point(18, 203)
        Me.Label003_x9.Name = "Label003_x9"
        Me.Label003_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label003_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label003_x9.TabIndex = 35
        Me.Label003_x9.Text = "End Slope/Vertical"
        '
        'tab0.txtS003EndSlopeVertical_x9
        '
        Me.txtS003EndSlopeVertical_x9.AcceptsReturn = True
        Me.txtS003EndSlopeVertical_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtS003EndSlopeVertical_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS003EndSlopeVertical_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS003EndSlopeVertical_x9.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row 9 is the last text input row, at y = 203.
        Me.txtS003EndSlopeVertical_x9.Location = New System.Drawing.Point(178, 203)
        Me.txtS003EndSlopeVertical_x9.MaxLength = 0
        Me.txtS003EndSlopeVertical_x9.Name = "txtS003EndSlopeVertical_x9"
        Me.txtS003EndSlopeVertical_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS003EndSlopeVertical_x9.Size = New System.Drawing.Size(152, 21)
        Me.txtS003EndSlopeVertical_x9.TabIndex = 30
        '
        'tab0.chk003AdjustStartChainage_x10
        '
        Me.chk003AdjustStartChainage_x10.BackColor = System.Drawing.SystemColors.Control
        Me.chk003AdjustStartChainage_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk003AdjustStartChainage_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk003AdjustStartChainage_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk003AdjustStartChainage_x10.Location = New System.Drawing.Point(18, 227)
        Me.chk003AdjustStartChainage_x10.Name = "chk003AdjustStartChainage_x10"
        Me.chk003AdjustStartChainage_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk003AdjustStartChainage_x10.Size = New System.Drawing.Size(152, 24)
        ' The check boxes take tab indices 32, 34, 36 and 37, after the last text box (30), so
        ' focus reaches them last.
        Me.chk003AdjustStartChainage_x10.TabIndex = 32
        Me.chk003AdjustStartChainage_x10.Text = "Adjust Start Chainage"
        ' Keeps the Control back color visible instead of the themed default, as with the buttons.
        Me.chk003AdjustStartChainage_x10.UseVisualStyleBackColor = False
        '
        'tab0.chk003AdjustEndChainage_x11
        '
        Me.chk003AdjustEndChainage_x11.BackColor = System.Drawing.SystemColors.Control
        Me.chk003AdjustEndChainage_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk003AdjustEndChainage_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk003AdjustEndChainage_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk003AdjustEndChainage_x11.Location = New System.Drawing.Point(18, 251)
        Me.chk003AdjustEndChainage_x11.Name = "chk003AdjustEndChainage_x11"
        Me.chk003AdjustEndChainage_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk003AdjustEndChainage_x11.Size = New System.Drawing.Size(152, 24)
        Me.chk003AdjustEndChainage_x11.TabIndex = 34
        Me.chk003AdjustEndChainage_x11.Text = "Adjust End Chainage"
        ' Row 11: 11 + 24 * 10 = 251.
        Me.chk003AdjustEndChainage_x11.UseVisualStyleBackColor = False
        '
        'tab0.chk003CreateChainageatStart_x12
        '
        Me.chk003CreateChainageatStart_x12.BackColor = System.Drawing.SystemColors.Control
        Me.chk003CreateChainageatStart_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk003CreateChainageatStart_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk003CreateChainageatStart_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk003CreateChainageatStart_x12.Location = New System.Drawing.Point(18, 275)
        Me.chk003CreateChainageatStart_x12.Name = "chk003CreateChainageatStart_x12"
        Me.chk003CreateChainageatStart_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk003CreateChainageatStart_x12.Size = New System.Drawing.Size(152, 24)
        Me.chk003CreateChainageatStart_x12.TabIndex = 36
        Me.chk003CreateChainageatStart_x12.Text = "Create Chainage at Start"
        ' Row 12: 11 + 24 * 11 = 275.
        Me.chk003CreateChainageatStart_x12.UseVisualStyleBackColor = False
        '
        'tab0.chk003CreateChainageatEnd_x13
        '
        Me.chk003CreateChainageatEnd_x13.BackColor = System.Drawing.SystemColors.Control
        Me.chk003CreateChainageatEnd_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk003CreateChainageatEnd_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk003CreateChainageatEnd_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk003CreateChainageatEnd_x13.Location = New System.Drawing.Point(18, 299)
        Me.chk003CreateChainageatEnd_x13.Name = "chk003CreateChainageatEnd_x13"
        Me.chk003CreateChainageatEnd_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk003CreateChainageatEnd_x13.Size = New System.Drawing.Size(152, 24)
        Me.chk003CreateChainageatEnd_x13.TabIndex = 37
        Me.chk003CreateChainageatEnd_x13.Text = "Create Chainage at End"
        ' The last control is placed on row 13 at y = 299, which gives the grid its 323-pixel
        ' total height.
        Me.chk003CreateChainageatEnd_x13.UseVisualStyleBackColor = False

        ' False skips an immediate layout here; the PerformLayout call on the next line then
        ' applies all of the pending changes in one pass.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' The same resource image is assigned to both pickers. It is set after layout resumes
        ' because images do not affect layout.
        Me.cmd003StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd003StartChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        Me.cmd003EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd003EndChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Handlers are attached only after every property has been set, so configuring the
        ' controls above raises neither event. Any initial value given to a control must be set
        ' before this block, or it will raise dataEditE.
        AddHandler cbo003Code_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD003StartChainage_x2.TextChanged, AddressOf dataEdit
        ' The Click event supplies sender and EventArgs, but buttonStartclicked takes no
        ' parameters. Relaxed delegate conversion drops them, so the handler cannot tell which
        ' button fired; that is why each button has its own handler.
        AddHandler cmd003StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler txtD003EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler cmd003EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler cbo003WidthVariationis_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS003StartWidth_x5.TextChanged, AddressOf dataEdit
        AddHandler txtS003EndWidth_x6.TextChanged, AddressOf dataEdit
        AddHandler cbo003SlopeVerticalVariationis_x7.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS003StartSlopeVertical_x8.TextChanged, AddressOf dataEdit
        AddHandler txtS003EndSlopeVertical_x9.TextChanged, AddressOf dataEdit
        ' CheckedChanged fires on every toggle in either direction and also on changes made from
        ' code, so setting Checked from outside after construction also raises dataEditE.
        AddHandler chk003AdjustStartChainage_x10.CheckedChanged, AddressOf dataEdit
        AddHandler chk003AdjustEndChainage_x11.CheckedChanged, AddressOf dataEdit
        AddHandler chk003CreateChainageatStart_x12.CheckedChanged, AddressOf dataEdit
        AddHandler chk003CreateChainageatEnd_x13.CheckedChanged, AddressOf dataEdit

    End Sub
    ''' <summary>
    ''' The constructor's parameter of the same name shadows this field, so the layout above is
    ''' applied to the argument and this field is not assigned there.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The control fields are Public and declared WithEvents, but the constructor wires their
    ''' events with AddHandler instead of Handles clauses. Each field is Nothing until New has run.
    ''' </summary>
    Public WithEvents Label003_x1 As System.Windows.Forms.Label
    Public WithEvents cbo003Code_x1 As System.Windows.Forms.ComboBox
    Public WithEvents Label003_x2 As System.Windows.Forms.Label
    Public WithEvents txtD003StartChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd003StartChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label003_x3 As System.Windows.Forms.Label
    Public WithEvents txtD003EndChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd003EndChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label003_x4 As System.Windows.Forms.Label
    Public WithEvents cbo003WidthVariationis_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label003_x5 As System.Windows.Forms.Label
    Public WithEvents txtS003StartWidth_x5 As System.Windows.Forms.TextBox
    Public WithEvents Label003_x6 As System.Windows.Forms.Label
    Public WithEvents txtS003EndWidth_x6 As System.Windows.Forms.TextBox
    Public WithEvents Label003_x7 As System.Windows.Forms.Label
    Public WithEvents cbo003SlopeVerticalVariationis_x7 As System.Windows.Forms.ComboBox
    Public WithEvents Label003_x8 As System.Windows.Forms.Label
    Public WithEvents txtS003StartSlopeVertical_x8 As System.Windows.Forms.TextBox
    Public WithEvents Label003_x9 As System.Windows.Forms.Label
    Public WithEvents txtS003EndSlopeVertical_x9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The four check boxes are wired to CheckedChanged. Their Checked state is read only through
    ''' these public fields, because dataEditE carries no values.
    ''' </summary>
    Public WithEvents chk003AdjustStartChainage_x10 As System.Windows.Forms.CheckBox

    Public WithEvents chk003AdjustEndChainage_x11 As System.Windows.Forms.CheckBox

    Public WithEvents chk003CreateChainageatStart_x12 As System.Windows.Forms.CheckBox

    Public WithEvents chk003CreateChainageatEnd_x13 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The body is empty, so the function returns the default Double value of 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Exposes _Fid for IEditor2. It starts as the constructor's classID and is not linked to any
    ''' control on the panel.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            ' Assigning this replaces the stored identifier without raising dataEditE or any other
            ' event.
            _Fid = value
        End Set
    End Property

End Class

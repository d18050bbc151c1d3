''' <summary>
''' Builds a fixed editor into a panel that the caller supplies and raises events so the hosting
''' options form can react. Controls are public so the host can read and fill them directly.
''' IEditor2 is the contract the host talks through.
''' </summary>
Public Class clsEd2Tab68
    Implements IEditor2

    ''' <summary>
    ''' Holds the identifier that fid reads and writes. The constructor seeds it from classID, and
    ''' afterwards only the fid setter changes it. No control reads this field, so changing it does
    ''' not alter anything the panel shows.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Carries no arguments, so a listener cannot tell which control changed. It has to re-read
    ''' whatever values it needs.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Passes the chainage text box the pick is for, so the host can write the picked value into
    ''' the right box.
    ''' </summary>
    Public Event buttonclick(textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Everything is placed into the Panel1 argument, not into the Panel1 field of the same name.
    ''' The panel's location, size, font, padding, name and tab index are overwritten here, so any
    ''' values the caller set before are lost. classID is kept as the initial fid.
    ''' </summary>
    Public Sub New(Panel1 As System.Windows.Forms.Panel,
               classID As String)
        ' classID is stored as given, with no check, whether it is Nothing or any other string.
        ' The same value comes back from fid until the setter replaces it.
        _Fid = classID
        ' Every control field gets a fresh instance here, before any property is set, because the
        ' layout code below refers to each of these fields and would fail on one left as Nothing.
        ' Within this class only this constructor assigns the control fields, so each instance
        ' owns its own separate set of controls.
        Me.Label068_x1 = New System.Windows.Forms.Label()
        ' The chainage controls come in two rows, start and end. Each row is a text box plus a
        ' pick button, and clicking the button reports that row's text box through buttonclick.
        Me.txtD068StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd068StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label068_x2 = New System.Windows.Forms.Label()
        Me.txtD068EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd068EndChainage_x2 = New System.Windows.Forms.Button()
        Me.Label068_x3 = New System.Windows.Forms.Label()
        Me.cbo068MultiRule1 = New System.Windows.Forms.ComboBox()
        Me.Label068_x4 = New System.Windows.Forms.Label()
        Me.cbo068Side_x4 = New System.Windows.Forms.ComboBox()
        Me.Label068_x5 = New System.Windows.Forms.Label()
        Me.cbo068Alignment1_x5 = New System.Windows.Forms.ComboBox()
        Me.Label068_x6 = New System.Windows.Forms.Label()
        Me.cbo068Alignment2_x6 = New System.Windows.Forms.ComboBox()
        Me.Label068_x7 = New System.Windows.Forms.Label()
        Me.cbo068Alignment3_x7 = New System.Windows.Forms.ComboBox()
        Me.Label068_x8 = New System.Windows.Forms.Label()
        Me.cbo068Alignment4_x8 = New System.Windows.Forms.ComboBox()
        Me.Label068_x9 = New System.Windows.Forms.Label()
        Me.cbo068Alignment5_x9 = New System.Windows.Forms.ComboBox()
        Me.Label068_x10 = New System.Windows.Forms.Label()
        Me.cbo068String1_x10 = New System.Windows.Forms.ComboBox()
        Me.Label068_x11 = New System.Windows.Forms.Label()
        Me.cbo068String2_x11 = New System.Windows.Forms.ComboBox()
        Me.Label068_x12 = New System.Windows.Forms.Label()
        Me.cbo068String3_x12 = New System.Windows.Forms.ComboBox()
        Me.Label068_x13 = New System.Windows.Forms.Label()
        Me.cbo068String4_x13 = New System.Windows.Forms.ComboBox()
        Me.Label068_x14 = New System.Windows.Forms.Label()
        Me.cbo068String5_x14 = New System.Windows.Forms.ComboBox()
        ' Label068_x3 pairs with cbo068MultiRule1, Label1 to Label4 pair with templates 2 to 5,
        ' and Label5 to Label9 pair with surfaces 1 to 5. A label's name therefore does not tell
        ' which row it captions; the Text values assigned below do.
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbo068MultiRule2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbo068MultiRule3 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbo068MultiRule4 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbo068MultiRule5 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbo068Surface1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbo068Surface2 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbo068Surface3 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbo068Surface4 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbo068Surface5 = New System.Windows.Forms.ComboBox()
        ' The four group boxes hold the twenty repeated rows in blocks of five. GroupBox1 takes
        ' the templates, GroupBox2 the surfaces, GroupBox3 the alignments and GroupBox4 the
        ' strings. The Controls.Add calls further down decide which box holds which rows, not the
        ' box names.
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        ' Layout is suspended on the panel and all four group boxes before any control is added or
        ' sized. Without this, each Add and property set could trigger its own layout pass. The
        ' matching ResumeLayout calls come after all controls are configured.
        Panel1.SuspendLayout()
        ' Layout suspension is per control, so suspending the panel does not hold back layout
        ' inside a child container. Each group box needs its own call because its rows are added
        ' and positioned while the box already sits in the panel.
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        '
        'Panel1
        '
        Panel1.AutoScroll = True
        ' Add order sets z-order: the first control added is on top. Group boxes come first so
        ' they draw above anything they overlap. Equal TabIndex values are also ordered by this
        ' sequence.
        Panel1.Controls.Add(Me.GroupBox4)
        Panel1.Controls.Add(Me.GroupBox1)
        Panel1.Controls.Add(Me.GroupBox3)
        ' Only twelve controls go straight into the panel: the four group boxes, the two chainage
        ' rows and the side row. The twenty grouped rows are added to their boxes further down, so
        ' a walk over Panel1.Controls alone does not reach those combos.
        Panel1.Controls.Add(Me.Label068_x1)
        Panel1.Controls.Add(Me.GroupBox2)
        Panel1.Controls.Add(Me.txtD068StartChainage_x1)
        Panel1.Controls.Add(Me.cmd068StartChainage_x1)
        Panel1.Controls.Add(Me.Label068_x2)
        Panel1.Controls.Add(Me.txtD068EndChainage_x2)
        Panel1.Controls.Add(Me.cmd068EndChainage_x2)
        ' Label068_x4 spans y 59 to 83 (59 + 24), which reaches two pixels into GroupBox1 starting
        ' at 81. Because the group box was added earlier it stays above the label, so the bottom
        ' two pixels of the label's area are covered by the box.
        Panel1.Controls.Add(Me.Label068_x4)
        Panel1.Controls.Add(Me.cbo068Side_x4)
        ' The combo boxes and group boxes set no font of their own, so they take this Tahoma 8.25
        ' from the panel through ambient font inheritance. The labels, text boxes and buttons set
        ' the same font explicitly, so changing only this line restyles the combos and leaves
        ' those controls as they are.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' This position is relative to whatever container already holds the panel. If the host
        ' docks the panel in that container, docking controls its bounds instead of this location
        ' and the size below.
        Panel1.Location = New System.Drawing.Point(228, 37)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' At 470 by 669 the content fits without scrolling. The lowest group ends at y 655 (513 +
        ' 142) and the widest control ends at x 405 (8 + 397). AutoScroll only shows scroll bars
        ' once the host makes the panel smaller than that.
        Panel1.Size = New System.Drawing.Size(470, 669)
        ' This index orders the panel among its own siblings in the host container. The indexes of
        ' the controls inside are a separate sequence that starts again at 0 with the start
        ' chainage box.
        Panel1.TabIndex = 2
        '
        'Label068_x1
        '
        Me.Label068_x1.BackColor = System.Drawing.SystemColors.Control
        ' Every label below repeats the same explicit settings: system Control back colour,
        ' default cursor, Tahoma 8.25, ControlText fore colour and RightToLeft.No. Explicit values
        ' are not inherited from the parent, so a label keeps this look even if the host restyles
        ' the panel.
        Me.Label068_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Top-level rows are 24 px apart: start at y 11, end at 35, side at 59. The first group
        ' box starts at 81, just below the side row.
        Me.Label068_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label068_x1.Name = "Label068_x1"
        ' RightToLeft defaults to Inherit, and setting No overrides that. These captions stay laid
        ' out left to right even if the host form or panel is switched to right-to-left.
        Me.Label068_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The label runs from x 18 to 170 (18 + 152), leaving an 8 px gap before the text box at
        ' 178. The grouped rows keep the same gap: their labels end at 162 (10 + 152) and their
        ' combos start at 170.
        Me.Label068_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels cannot take focus, so their tab indexes (17, 22, 26, 28 and upward) never change
        ' where Tab goes. Only the text boxes, buttons and combos take part in the tab sequence.
        Me.Label068_x1.TabIndex = 17
        ' Only the two chainage labels go through returnString with a number and a literal. The
        ' other label captions are plain literals.
        Me.Label068_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD068StartChainage_x1
        '
        Me.txtD068StartChainage_x1.AcceptsReturn = True
        Me.txtD068StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        ' The I-beam cursor signals typed input over the two chainage boxes. Every combo keeps its
        ' default cursor because DropDownList combos only allow picking.
        Me.txtD068StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD068StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD068StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row geometry: the box spans x 178 to 370 (178 + 192). The pick button starts at 376,
        ' leaving a 6 px gap, and ends at 398. That matches the right edge of the side combo, 178
        ' + 220.
        Me.txtD068StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' 0 gives the box no explicit character limit of its own.
        Me.txtD068StartChainage_x1.MaxLength = 0
        Me.txtD068StartChainage_x1.Name = "txtD068StartChainage_x1"
        Me.txtD068StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' At 21 px tall the text box matches the combos, so the chainage rows and the side row
        ' share one control height. The 22 px buttons are one pixel taller and share the same top
        ' edge.
        Me.txtD068StartChainage_x1.Size = New System.Drawing.Size(192, 21)
        ' Index 0 makes the start chainage box the first control Tab reaches inside the panel. Its
        ' pick button follows at 1, then the end box at 2 and the end pick button at 3.
        Me.txtD068StartChainage_x1.TabIndex = 0
        '
        'cmd068StartChainage_x1
        '
        Me.cmd068StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd068StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd068StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd068StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' At 22x22 the button holds only the pointer image assigned after layout resumes, with no
        ' caption.
        Me.cmd068StartChainage_x1.Location = New System.Drawing.Point(376, 11)
        Me.cmd068StartChainage_x1.Name = "cmd068StartChainage_x1"
        Me.cmd068StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd068StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd068StartChainage_x1.TabIndex = 1
        ' False makes the button paint with the BackColor set above rather than the visual-style
        ' background.
        Me.cmd068StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label068_x2
        '
        Me.Label068_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' This row is one step below the start label: 11 + 24 = 35. The same 24 px step is used
        ' between every pair of rows in this editor, both on the panel and inside the boxes.
        Me.Label068_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label068_x2.Name = "Label068_x2"
        Me.Label068_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x2.TabIndex = 22
        ' The caption shown is whatever zdat.variableItems.returnString returns for these
        ' arguments, so the displayed text depends on that method and not only on this literal.
        Me.Label068_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD068EndChainage_x2
        '
        Me.txtD068EndChainage_x2.AcceptsReturn = True
        Me.txtD068EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD068EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD068EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD068EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        ' The end box uses the same x and width as the start box, 24 px lower, so both chainage
        ' inputs line up in one column above the side combo.
        Me.txtD068EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD068EndChainage_x2.MaxLength = 0
        Me.txtD068EndChainage_x2.Name = "txtD068EndChainage_x2"
        Me.txtD068EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD068EndChainage_x2.Size = New System.Drawing.Size(192, 21)
        Me.txtD068EndChainage_x2.TabIndex = 2
        '
        'cmd068EndChainage_x2
        '
        Me.cmd068EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd068EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd068EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd068EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Like the start button, this one sits at 376, six pixels right of its text box's edge at
        ' 370. It ends at 398, the right edge shared with the side combo.
        Me.cmd068EndChainage_x2.Location = New System.Drawing.Point(376, 35)
        Me.cmd068EndChainage_x2.Name = "cmd068EndChainage_x2"
        Me.cmd068EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd068EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        ' Shares tab index 3 with GroupBox1 and GroupBox2 on the same panel. Among equal indexes,
        ' tab order falls back to z-order, which comes from the Add sequence.
        Me.cmd068EndChainage_x2.TabIndex = 3
        Me.cmd068EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label068_x3
        '
        Me.Label068_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' The label's position is relative to its group box, not the panel. All four groups use
        ' the same inner grid: labels at x 10, combos at x 170, rows 24 px apart.
        Me.Label068_x3.Location = New System.Drawing.Point(10, 16)
        Me.Label068_x3.Name = "Label068_x3"
        Me.Label068_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x3.Size = New System.Drawing.Size(152, 24)
        ' Like the other group labels, this index has no effect on focus. Only the combo's index,
        ' set below, places the row in the tab sequence of GroupBox1.
        Me.Label068_x3.TabIndex = 26
        Me.Label068_x3.Text = "Multi Rule Batter Template 1"
        '
        'cbo068MultiRule1
        '
        Me.cbo068MultiRule1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Inside the box, x 170 plus the group's own x of 8 puts this combo at 178 on the panel.
        ' That is the same column as the chainage boxes and the side combo, and its right edge
        ' lands at 398 (8 + 170 + 220), matching theirs. Likewise the label at 10 lands on 18,
        ' matching the top-row labels.
        Me.cbo068MultiRule1.Location = New System.Drawing.Point(170, 16)
        Me.cbo068MultiRule1.Name = "cbo068MultiRule1"
        ' 170 + 220 = 390, which fits inside the 397 px group box with 7 px to spare.
        Me.cbo068MultiRule1.Size = New System.Drawing.Size(220, 21)
        Me.cbo068MultiRule1.TabIndex = 4
        '
        'Label068_x4
        '
        Me.Label068_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x4.Location = New System.Drawing.Point(18, 59)
        Me.Label068_x4.Name = "Label068_x4"
        Me.Label068_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x4.TabIndex = 28
        Me.Label068_x4.Text = "Side"
        '
        'cbo068Side_x4
        '
        Me.cbo068Side_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The side combo is 21 px high, so it ends at y 80, one pixel above GroupBox1 at 81. Its
        ' 24 px label, by contrast, reaches under the group box.
        Me.cbo068Side_x4.Location = New System.Drawing.Point(178, 59)
        Me.cbo068Side_x4.Name = "cbo068Side_x4"
        Me.cbo068Side_x4.Size = New System.Drawing.Size(220, 21)
        ' Index 5 is higher than every group box's 3 or 4 on the panel. Tab therefore reaches the
        ' side combo only after all four groups, even though it sits above them on screen.
        Me.cbo068Side_x4.TabIndex = 5
        '
        'Label068_x5
        '
        Me.Label068_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' This location is relative to GroupBox3, so the first alignment row appears at panel y
        ' 381 (365 + 16).
        Me.Label068_x5.Location = New System.Drawing.Point(10, 16)
        Me.Label068_x5.Name = "Label068_x5"
        Me.Label068_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x5.TabIndex = 30
        Me.Label068_x5.Text = "Alignment 1"
        '
        'cbo068Alignment1_x5
        '
        Me.cbo068Alignment1_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Alignment1_x5.Location = New System.Drawing.Point(170, 16)
        Me.cbo068Alignment1_x5.Name = "cbo068Alignment1_x5"
        Me.cbo068Alignment1_x5.Size = New System.Drawing.Size(220, 21)
        ' The alignment combos take 6 to 10 and the string combos 11 to 15, each rising by one per
        ' row. Tab order inside each of those two boxes therefore follows the rows from top to
        ' bottom.
        Me.cbo068Alignment1_x5.TabIndex = 6
        '
        'Label068_x6
        '
        Me.Label068_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x6.Location = New System.Drawing.Point(10, 40)
        Me.Label068_x6.Name = "Label068_x6"
        Me.Label068_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x6.TabIndex = 32
        Me.Label068_x6.Text = "Alignment 2"
        '
        'cbo068Alignment2_x6
        '
        Me.cbo068Alignment2_x6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Alignment2_x6.Location = New System.Drawing.Point(170, 40)
        Me.cbo068Alignment2_x6.Name = "cbo068Alignment2_x6"
        Me.cbo068Alignment2_x6.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Alignment2_x6.TabIndex = 7
        '
        'Label068_x7
        '
        Me.Label068_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x7.Location = New System.Drawing.Point(10, 64)
        Me.Label068_x7.Name = "Label068_x7"
        Me.Label068_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x7.TabIndex = 34
        Me.Label068_x7.Text = "Alignment 3"
        '
        'cbo068Alignment3_x7
        '
        Me.cbo068Alignment3_x7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Alignment3_x7.Location = New System.Drawing.Point(170, 64)
        Me.cbo068Alignment3_x7.Name = "cbo068Alignment3_x7"
        Me.cbo068Alignment3_x7.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Alignment3_x7.TabIndex = 8
        '
        'Label068_x8
        '
        Me.Label068_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x8.Location = New System.Drawing.Point(10, 88)
        Me.Label068_x8.Name = "Label068_x8"
        Me.Label068_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x8.TabIndex = 36
        Me.Label068_x8.Text = "Alignment 4"
        '
        'cbo068Alignment4_x8
        '
        Me.cbo068Alignment4_x8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Alignment4_x8.Location = New System.Drawing.Point(170, 88)
        Me.cbo068Alignment4_x8.Name = "cbo068Alignment4_x8"
        Me.cbo068Alignment4_x8.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Alignment4_x8.TabIndex = 9
        '
        'Label068_x9
        '
        Me.Label068_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x9.ForeColor = System.Drawing.SystemColors.ControlText
        ' The fifth row sits at 112 (16 + 4 × 24). Its 24 px label ends at 136, leaving 6 px above
        ' the group's 142 px bottom edge.
        Me.Label068_x9.Location = New System.Drawing.Point(10, 112)
        Me.Label068_x9.Name = "Label068_x9"
        Me.Label068_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x9.TabIndex = 38
        Me.Label068_x9.Text = "Alignment 5"
        '
        'cbo068Alignment5_x9
        '
        Me.cbo068Alignment5_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Alignment5_x9.Location = New System.Drawing.Point(170, 112)
        Me.cbo068Alignment5_x9.Name = "cbo068Alignment5_x9"
        Me.cbo068Alignment5_x9.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Alignment5_x9.TabIndex = 10
        '
        'Label068_x10
        '
        Me.Label068_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x10.ForeColor = System.Drawing.SystemColors.ControlText
        ' This location is relative to GroupBox4, so the first string row appears at panel y 529
        ' (513 + 16).
        Me.Label068_x10.Location = New System.Drawing.Point(10, 16)
        Me.Label068_x10.Name = "Label068_x10"
        Me.Label068_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x10.TabIndex = 40
        Me.Label068_x10.Text = "String 1"
        '
        'cbo068String1_x10
        '
        Me.cbo068String1_x10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068String1_x10.Location = New System.Drawing.Point(170, 16)
        Me.cbo068String1_x10.Name = "cbo068String1_x10"
        Me.cbo068String1_x10.Size = New System.Drawing.Size(220, 21)
        Me.cbo068String1_x10.TabIndex = 11
        '
        'Label068_x11
        '
        Me.Label068_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x11.Location = New System.Drawing.Point(10, 40)
        Me.Label068_x11.Name = "Label068_x11"
        Me.Label068_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x11.TabIndex = 41
        Me.Label068_x11.Text = "String 2"
        '
        'cbo068String2_x11
        '
        Me.cbo068String2_x11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068String2_x11.Location = New System.Drawing.Point(170, 40)
        Me.cbo068String2_x11.Name = "cbo068String2_x11"
        Me.cbo068String2_x11.Size = New System.Drawing.Size(220, 21)
        Me.cbo068String2_x11.TabIndex = 12
        '
        'Label068_x12
        '
        Me.Label068_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x12.Location = New System.Drawing.Point(10, 64)
        Me.Label068_x12.Name = "Label068_x12"
        Me.Label068_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x12.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x12.TabIndex = 44
        Me.Label068_x12.Text = "String 3"
        '
        'cbo068String3_x12
        '
        Me.cbo068String3_x12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068String3_x12.Location = New System.Drawing.Point(170, 64)
        Me.cbo068String3_x12.Name = "cbo068String3_x12"
        Me.cbo068String3_x12.Size = New System.Drawing.Size(220, 21)
        Me.cbo068String3_x12.TabIndex = 13
        '
        'Label068_x13
        '
        Me.Label068_x13.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x13.Location = New System.Drawing.Point(10, 88)
        Me.Label068_x13.Name = "Label068_x13"
        Me.Label068_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x13.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x13.TabIndex = 45
        Me.Label068_x13.Text = "String 4"
        '
        'cbo068String4_x13
        '
        Me.cbo068String4_x13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068String4_x13.Location = New System.Drawing.Point(170, 88)
        Me.cbo068String4_x13.Name = "cbo068String4_x13"
        Me.cbo068String4_x13.Size = New System.Drawing.Size(220, 21)
        Me.cbo068String4_x13.TabIndex = 14
        '
        'Label068_x14
        '
        Me.Label068_x14.BackColor = System.Drawing.SystemColors.Control
        Me.Label068_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label068_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label068_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label068_x14.Location = New System.Drawing.Point(10, 112)
        Me.Label068_x14.Name = "Label068_x14"
        Me.Label068_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label068_x14.Size = New System.Drawing.Size(152, 24)
        Me.Label068_x14.TabIndex = 46
        Me.Label068_x14.Text = "String 5"
        '
        'cbo068String5_x14
        '
        Me.cbo068String5_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068String5_x14.Location = New System.Drawing.Point(170, 112)
        Me.cbo068String5_x14.Name = "cbo068String5_x14"
        Me.cbo068String5_x14.Size = New System.Drawing.Size(220, 21)
        Me.cbo068String5_x14.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(152, 24)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Multi Rule Batter Template 2"
        '
        'cbo068MultiRule2
        '
        Me.cbo068MultiRule2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068MultiRule2.Location = New System.Drawing.Point(170, 40)
        Me.cbo068MultiRule2.Name = "cbo068MultiRule2"
        Me.cbo068MultiRule2.Size = New System.Drawing.Size(220, 21)
        ' Tab indexes inside a group box only order the controls within that box. So 47, 49, 51
        ' and 53 still come after template 1's 4 because they are larger, not because of their
        ' absolute value.
        Me.cbo068MultiRule2.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(152, 24)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Multi Rule Batter Template 3"
        '
        'cbo068MultiRule3
        '
        Me.cbo068MultiRule3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068MultiRule3.Location = New System.Drawing.Point(170, 64)
        Me.cbo068MultiRule3.Name = "cbo068MultiRule3"
        Me.cbo068MultiRule3.Size = New System.Drawing.Size(220, 21)
        Me.cbo068MultiRule3.TabIndex = 49
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(152, 24)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Multi Rule Batter Template 4"
        '
        'cbo068MultiRule4
        '
        Me.cbo068MultiRule4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068MultiRule4.Location = New System.Drawing.Point(170, 88)
        Me.cbo068MultiRule4.Name = "cbo068MultiRule4"
        Me.cbo068MultiRule4.Size = New System.Drawing.Size(220, 21)
        Me.cbo068MultiRule4.TabIndex = 51
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(152, 24)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Multi Rule Batter Template 5"
        '
        'cbo068MultiRule5
        '
        Me.cbo068MultiRule5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068MultiRule5.Location = New System.Drawing.Point(170, 112)
        Me.cbo068MultiRule5.Name = "cbo068MultiRule5"
        Me.cbo068MultiRule5.Size = New System.Drawing.Size(220, 21)
        Me.cbo068MultiRule5.TabIndex = 53
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The surface rows start at y 19 instead of 16 as in the other groups. This shifts every
        ' row in this box 3 px lower: 19, 43, 67, 91, 115.
        Me.Label5.Location = New System.Drawing.Point(10, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(152, 24)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Surface 1"
        '
        'cbo068Surface1
        '
        Me.cbo068Surface1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Surface1.Location = New System.Drawing.Point(170, 19)
        Me.cbo068Surface1.Name = "cbo068Surface1"
        Me.cbo068Surface1.Size = New System.Drawing.Size(220, 21)
        ' The surface combos use odd indexes 55 to 63, and their labels use the even ones from 56
        ' to 64. Only the combos' order matters for Tab, and it runs from top to bottom.
        Me.cbo068Surface1.TabIndex = 55
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(152, 24)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Surface 2"
        '
        'cbo068Surface2
        '
        Me.cbo068Surface2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Surface2.Location = New System.Drawing.Point(170, 43)
        Me.cbo068Surface2.Name = "cbo068Surface2"
        Me.cbo068Surface2.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Surface2.TabIndex = 57
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(10, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(152, 24)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Surface 3"
        '
        'cbo068Surface3
        '
        Me.cbo068Surface3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Surface3.Location = New System.Drawing.Point(170, 67)
        Me.cbo068Surface3.Name = "cbo068Surface3"
        Me.cbo068Surface3.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Surface3.TabIndex = 59
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(152, 24)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = "Surface 4"
        '
        'cbo068Surface4
        '
        Me.cbo068Surface4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Surface4.Location = New System.Drawing.Point(170, 91)
        Me.cbo068Surface4.Name = "cbo068Surface4"
        Me.cbo068Surface4.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Surface4.TabIndex = 61
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        ' With the 3 px shift, the fifth surface label ends at 139 (115 + 24), 3 px above the
        ' group's 142 px bottom edge.
        Me.Label9.Location = New System.Drawing.Point(10, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(152, 24)
        Me.Label9.TabIndex = 64
        Me.Label9.Text = "Surface 5"
        '
        'cbo068Surface5
        '
        Me.cbo068Surface5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo068Surface5.Location = New System.Drawing.Point(170, 115)
        Me.cbo068Surface5.Name = "cbo068Surface5"
        Me.cbo068Surface5.Size = New System.Drawing.Size(220, 21)
        Me.cbo068Surface5.TabIndex = 63
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label068_x3)
        Me.GroupBox1.Controls.Add(Me.cbo068MultiRule1)
        Me.GroupBox1.Controls.Add(Me.cbo068MultiRule2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cbo068MultiRule3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbo068MultiRule4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cbo068MultiRule5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        ' The groups are stacked vertically: templates at 81, surfaces at 223, alignments at 365,
        ' strings at 513. Each is 142 px high, so the first three touch edge to edge (81 + 142 =
        ' 223, 223 + 142 = 365). The last group leaves a 6 px gap (365 + 142 = 507, then 513).
        Me.GroupBox1.Location = New System.Drawing.Point(8, 81)
        Me.GroupBox1.Name = "GroupBox1"
        ' 142 px holds five 24 px rows starting at 16, with the last row ending at 136 and room
        ' left for the frame. All four boxes use this same size, so they stack as one regular
        ' column.
        Me.GroupBox1.Size = New System.Drawing.Size(397, 142)
        Me.GroupBox1.TabIndex = 3
        ' A group box is only a container, so it takes no focus itself. Tabbing goes straight to
        ' its combos.
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.cbo068Surface1)
        Me.GroupBox2.Controls.Add(Me.cbo068Surface5)
        Me.GroupBox2.Controls.Add(Me.cbo068Surface2)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cbo068Surface4)
        Me.GroupBox2.Controls.Add(Me.cbo068Surface3)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 223)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(397, 142)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label068_x5)
        Me.GroupBox3.Controls.Add(Me.cbo068Alignment5_x9)
        Me.GroupBox3.Controls.Add(Me.Label068_x9)
        Me.GroupBox3.Controls.Add(Me.cbo068Alignment4_x8)
        Me.GroupBox3.Controls.Add(Me.Label068_x8)
        Me.GroupBox3.Controls.Add(Me.cbo068Alignment3_x7)
        Me.GroupBox3.Controls.Add(Me.Label068_x7)
        Me.GroupBox3.Controls.Add(Me.cbo068Alignment2_x6)
        Me.GroupBox3.Controls.Add(Me.Label068_x6)
        Me.GroupBox3.Controls.Add(Me.cbo068Alignment1_x5)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 365)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(397, 142)
        ' GroupBox3 and GroupBox4 both use 4. Both therefore come after the three panel controls
        ' at index 3 and before the side combo at 5.
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label068_x10)
        Me.GroupBox4.Controls.Add(Me.cbo068String5_x14)
        Me.GroupBox4.Controls.Add(Me.Label068_x14)
        Me.GroupBox4.Controls.Add(Me.cbo068String4_x13)
        Me.GroupBox4.Controls.Add(Me.Label068_x13)
        Me.GroupBox4.Controls.Add(Me.cbo068String3_x12)
        Me.GroupBox4.Controls.Add(Me.Label068_x12)
        Me.GroupBox4.Controls.Add(Me.cbo068String2_x11)
        Me.GroupBox4.Controls.Add(Me.Label068_x11)
        Me.GroupBox4.Controls.Add(Me.cbo068String1_x10)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 513)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(397, 142)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        '
        'clsEd2Tab68
        '
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' The group boxes are resumed with False and get no PerformLayout of their own. This code
        ' sets no docking or anchoring on their children, so the rows keep their fixed locations.
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)

        ' Center keeps the image at its own size in the middle of the 22x22 button instead of
        ' stretching or tiling it.
        Me.cmd068EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Both pick buttons show the same pointer image from the project's resources. Setting it
        ' after layout has resumed moves nothing, because the buttons keep their fixed 22 by 22
        ' size.
        Me.cmd068EndChainage_x2.BackgroundImage = Global.torriRia.My.Resources.pointer

        Me.cmd068StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        Me.cmd068StartChainage_x1.BackgroundImage = Global.torriRia.My.Resources.pointer

        ' Handlers are attached only after all properties are set. That way, the initial
        ' configuration raises no dataEditE. A handler attached earlier would fire during setup.
        AddHandler txtD068StartChainage_x1.TextChanged, AddressOf dataEdit
        ' The button Click events go to the parameterless interface methods through relaxed
        ' delegate conversion. Each method fixes which text box is reported.
        AddHandler cmd068StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler cmd068EndChainage_x2.Click, AddressOf buttonEndclicked
        ' TextChanged fires on every change, whether typed or set from code, so each keystroke in
        ' either chainage box raises dataEditE once. A host that writes a picked value into the
        ' box it received through buttonclick also triggers this.
        AddHandler txtD068EndChainage_x2.TextChanged, AddressOf dataEdit
        ' SelectedIndexChanged also fires when code sets the selection or clears the items in a
        ' way that changes the index. Filling the combos from code can raise dataEditE.
        AddHandler cbo068MultiRule1.SelectedIndexChanged, AddressOf dataEdit
        ' The side combo is the only combo outside the group boxes, and it reports edits through
        ' the same handler as all the grouped combos.
        AddHandler cbo068Side_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Alignment1_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Alignment2_x6.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Alignment3_x7.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Alignment4_x8.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Alignment5_x9.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068String1_x10.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068String2_x11.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068String3_x12.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068String4_x13.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068String5_x14.SelectedIndexChanged, AddressOf dataEdit
        ' All 22 editable inputs are wired: two chainage boxes, side, and five each of templates,
        ' surfaces, alignments and strings. A new input needs its own AddHandler here to be
        ' reported to the host.
        AddHandler cbo068Surface5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Surface4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Surface3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Surface2.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068Surface1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068MultiRule5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068MultiRule4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo068MultiRule3.SelectedIndexChanged, AddressOf dataEdit
        ' Each control gets dataEdit attached exactly once here. Attaching it a second time to the
        ' same event would raise dataEditE twice for a single change.
        AddHandler cbo068MultiRule2.SelectedIndexChanged, AddressOf dataEdit

    End Sub
    ''' <summary>
    ''' Setting ThrowException to False makes a DataGridView drop the data error instead of raising
    ''' it as an exception.
    ''' </summary>
    Private Sub flex53Drains_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        ' Neither the sender nor the error details in e are examined, so every data error routed
        ' to this method is handled the same way.
        e.ThrowException = False
    End Sub
    ''' <summary>
    ''' Nothing in this class assigns this field, so it holds Nothing until the host sets it. The
    ''' panel that actually contains the controls can be reached through the Parent of any top-level
    ''' control, such as GroupBox1.Parent.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These fields are declared WithEvents, but no Handles clause uses them; all event wiring is
    ''' the AddHandler calls in New, which stay attached to the original control objects. If the
    ''' host assigns a different control to one of these public fields, that control is neither
    ''' inside the panel nor connected to dataEdit.
    ''' </summary>
    Public WithEvents Label068_x1 As System.Windows.Forms.Label
    Public WithEvents txtD068StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd068StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label068_x2 As System.Windows.Forms.Label
    Public WithEvents txtD068EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd068EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label068_x3 As System.Windows.Forms.Label
    Public WithEvents cbo068MultiRule1 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x4 As System.Windows.Forms.Label
    Public WithEvents cbo068Side_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x5 As System.Windows.Forms.Label
    Public WithEvents cbo068Alignment1_x5 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x6 As System.Windows.Forms.Label
    Public WithEvents cbo068Alignment2_x6 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x7 As System.Windows.Forms.Label
    Public WithEvents cbo068Alignment3_x7 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x8 As System.Windows.Forms.Label
    Public WithEvents cbo068Alignment4_x8 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x9 As System.Windows.Forms.Label
    Public WithEvents cbo068Alignment5_x9 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x10 As System.Windows.Forms.Label
    Public WithEvents cbo068String1_x10 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x11 As System.Windows.Forms.Label
    Public WithEvents cbo068String2_x11 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x12 As System.Windows.Forms.Label
    Public WithEvents cbo068String3_x12 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x13 As System.Windows.Forms.Label
    Public WithEvents cbo068String4_x13 As System.Windows.Forms.ComboBox
    Public WithEvents Label068_x14 As System.Windows.Forms.Label
    Public WithEvents cbo068String5_x14 As System.Windows.Forms.ComboBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents cbo068Surface5 As System.Windows.Forms.ComboBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents cbo068Surface4 As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cbo068Surface3 As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents cbo068Surface2 As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents cbo068Surface1 As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cbo068MultiRule5 As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents cbo068MultiRule4 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents cbo068MultiRule3 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cbo068MultiRule2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The group boxes are public like the rows, so the host can reach a whole block of five rows
    ''' through the box's own Controls collection.
    ''' </summary>
    Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Reports the start chainage box. The host receives the box itself, not its text, so it can
    ''' write into it.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        'this is to hook the button click event and pass back via a custom event to the option form.
        RaiseEvent buttonclick(txtD068StartChainage_x1)

    End Sub
    ''' <summary>
    ''' Reports the end chainage box, in the same way as buttonStartclicked.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        'this is to hook the button click event and pass back via a custom event to the option form.
        RaiseEvent buttonclick(txtD068EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Nothing is assigned to the function name, so it returns 0, the default for Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        'this is to get over the error of the interface not being just a function.
    End Function

    ''' <summary>
    ''' Public so the host can raise dataEditE itself. It also serves as the shared handler for
    ''' every input above.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit

        ' Listeners run synchronously on the calling thread, before control returns to the control
        ' that changed. A host handler that sets another control's value from inside dataEditE
        ' comes back here through that control's TextChanged or SelectedIndexChanged whenever the
        ' value actually changes.
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' The array is copied into a local list. No combo's items are changed by this method.
    ''' </summary>
    Public Sub fillcombos(data() As String)
        Dim astrings As New List(Of String)
        ' Passing Nothing makes AddRange throw an ArgumentNullException. An empty array leaves the
        ' list with no entries.
        astrings.AddRange(data)

    End Sub

    ''' <summary>
    ''' Starts as the classID passed to the constructor. The setter replaces it without touching any
    ''' control.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            ' Returns whatever was last stored, either the constructor's classID or a later value
            ' from the setter.
            Return _Fid

        End Get
        Set(value As String)
            ' Any string, including Nothing, is stored as given. No event is raised here, so
            ' listeners to dataEditE are not told when fid changes.
            _Fid = value
        End Set
    End Property
End Class

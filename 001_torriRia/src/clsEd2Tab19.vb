Imports System.Windows.Forms
''' <summary>
''' Editor panel for one element, built in code rather than by a designer file. It places its
''' controls onto a Panel supplied by the host and exposes them as public fields. The host reads and
''' writes values directly on the controls. This class only announces that something changed, or
''' that a chainage pick was requested.
''' </summary>
Public Class clsEd2Tab19
    Implements IEditor2
    ''' <summary>
    ''' Backing store for fid, set from the constructor's classID.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Carries no arguments, and every handler drops its sender. A subscriber cannot tell which of
    ''' the 23 inputs changed and has to reread all of them.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Passes the exact TextBox the pick belongs to, so the host can write the picked chainage
    ''' straight into it. That write raises TextChanged, and so dataEditE, like typing would.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Target is always the start chainage box; wired to cmd017StartChainage_x1.Click.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' RaiseEvent runs every subscribed handler synchronously on the UI thread before this Sub
        ' returns. A host that writes the picked chainage into the box therefore does so inside
        ' the Click, and the nested TextChanged raises dataEditE before buttonStartclicked ends.
        ' With no subscriber, RaiseEvent does nothing and the click has no effect.
        RaiseEvent buttonclick(txtD017StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Target is always the end chainage box; wired to cmd017EndChainage_x2.Click.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        ' Mirrors buttonStartclicked, with the end box at y 35 as the target. Both events carry
        ' the TextBox itself, so one host handler can serve both buttons and needs no flag to know
        ' which row asked.
        RaiseEvent buttonclick(txtD017EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Single funnel for all 23 change handlers. Any filtering of edit notifications, such as
    ''' during a load, would go here.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' RaiseEvent does nothing when no handler is attached. The host can only subscribe after
        ' New returns, and New wires its handlers only after every property is set, so
        ' construction itself sends no notification. The first dataEditE comes from the host's own
        ' writes or from the user.
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Builds every control, adds them all to the caller's panel and then wires the change
    ''' handlers. The panel becomes the parent of each control, so they are disposed with it. The
    ''' constructor also overwrites the panel's Location, Font, Name, Padding, Size, TabIndex and
    ''' AutoScroll. Any values the host set on it beforehand are lost.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)

        ' classID is kept as the initial fid; it is not checked for Nothing or empty here.
        _Fid = classID
        ' Every field must exist before the Add calls and property settings below, which all
        ' dereference these fields; they stay Nothing until this block runs. The order of creation
        ' has no effect on layout or drawing; the Add order below decides the stacking.
        Me.txtD017StartChainage_x1 = New TextBox
        Me.cmd017StartChainage_x1 = New Button
        Me.txtD017EndChainage_x2 = New TextBox
        Me.cmd017EndChainage_x2 = New Button
        Me.txtS017StartLeftSection1Horizontal_x3 = New TextBox
        Me.txtS017StartLeftSection1Vertical_x4 = New TextBox
        Me.txtS017StartLeftSection2Horizontal_x5 = New TextBox
        Me.txtS017StartLeftSection2Vertical_x6 = New TextBox
        ' The combo is created between text boxes because the fields are numbered by row: the _xN
        ' suffix of each input matches the Label017_xN that captions it.
        Me.cbo017LeftInsertionCondition_x7 = New ComboBox
        Me.txtS017DepthTolerance_x8 = New TextBox
        Me.txtS017StartRightSection1Horizontal_x9 = New TextBox
        Me.txtS017StartRightSection1Vertical_x10 = New TextBox
        Me.txtS017StartRightSection2Horizontal_x11 = New TextBox
        Me.txtS017StartRightSection2Vertical_x12 = New TextBox
        Me.cbo017RightInsertionCondition_x13 = New ComboBox
        Me.txtS017EndLeftSection1Horizontal_x15 = New TextBox
        Me.txtS017EndLeftSection1Vertical_x16 = New TextBox
        Me.txtS017EndLeftSection2Horizontal_x17 = New TextBox
        Me.txtS017EndLeftSection2Vertical_x18 = New TextBox
        Me.txtS017EndRightSection1Horizontal_x19 = New TextBox
        Me.txtS017EndRightSection1Vertical_x20 = New TextBox
        Me.txtS017EndRightSection2Horizontal_x21 = New TextBox
        Me.txtS017EndRightSection2Vertical_x22 = New TextBox
        Me.cbo017PlotFlagsOn_x23 = New ComboBox
        Me.Label017_x1 = New Label
        Me.Label017_x2 = New Label
        Me.Label017_x3 = New Label
        Me.Label017_x4 = New Label
        Me.Label017_x5 = New Label
        Me.Label017_x6 = New Label
        Me.Label017_x7 = New Label
        Me.Label017_x8 = New Label
        Me.Label017_x9 = New Label
        Me.Label017_x10 = New Label
        Me.Label017_x11 = New Label
        Me.Label017_x12 = New Label
        Me.Label017_x13 = New Label
        ' The checkbox takes suffix _x14 in the row numbering, which is why there is no
        ' Label017_x14; its own Text serves as its caption.
        Me.chk017ConstantWidth_x14 = New CheckBox
        Me.Label017_x15 = New Label
        Me.Label017_x16 = New Label
        Me.Label017_x17 = New Label
        Me.Label017_x18 = New Label
        Me.Label017_x19 = New Label
        Me.Label017_x20 = New Label
        Me.Label017_x21 = New Label
        Me.Label017_x22 = New Label
        Me.Label017_x23 = New Label
        ' Layout is held off while 48 controls are added and sized, so the panel lays out once
        ' instead of after each Add.
        Panel1.SuspendLayout()
        ' Rows run below the panel's height: the last row starts at y 539 and is 21 high, ending
        ' at 560, while the panel is 447 high. AutoScroll is what makes the lower rows reachable;
        ' turning it off hides them.
        Panel1.AutoScroll = True
        ' Controls.Add appends, and the control at index 0 is at the top of the z-order, so
        ' controls added earlier are drawn above those added later. As a result, where a caption
        ' overlaps an input, the input is drawn on top.
        Panel1.Controls.Add(Me.txtD017StartChainage_x1)
        Panel1.Controls.Add(Me.cmd017StartChainage_x1)
        Panel1.Controls.Add(Me.txtD017EndChainage_x2)
        Panel1.Controls.Add(Me.cmd017EndChainage_x2)
        Panel1.Controls.Add(Me.txtS017StartLeftSection1Horizontal_x3)
        Panel1.Controls.Add(Me.txtS017StartLeftSection1Vertical_x4)
        Panel1.Controls.Add(Me.txtS017StartLeftSection2Horizontal_x5)
        Panel1.Controls.Add(Me.txtS017StartLeftSection2Vertical_x6)
        Panel1.Controls.Add(Me.cbo017LeftInsertionCondition_x7)
        Panel1.Controls.Add(Me.txtS017DepthTolerance_x8)
        Panel1.Controls.Add(Me.txtS017StartRightSection1Horizontal_x9)
        Panel1.Controls.Add(Me.txtS017StartRightSection1Vertical_x10)
        Panel1.Controls.Add(Me.txtS017StartRightSection2Horizontal_x11)
        Panel1.Controls.Add(Me.txtS017StartRightSection2Vertical_x12)
        Panel1.Controls.Add(Me.cbo017RightInsertionCondition_x13)
        Panel1.Controls.Add(Me.txtS017EndLeftSection1Horizontal_x15)
        Panel1.Controls.Add(Me.txtS017EndLeftSection1Vertical_x16)
        Panel1.Controls.Add(Me.txtS017EndLeftSection2Horizontal_x17)
        Panel1.Controls.Add(Me.txtS017EndLeftSection2Vertical_x18)
        Panel1.Controls.Add(Me.txtS017EndRightSection1Horizontal_x19)
        Panel1.Controls.Add(Me.txtS017EndRightSection1Vertical_x20)
        Panel1.Controls.Add(Me.txtS017EndRightSection2Horizontal_x21)
        Panel1.Controls.Add(Me.txtS017EndRightSection2Vertical_x22)
        Panel1.Controls.Add(Me.cbo017PlotFlagsOn_x23)
        ' Captions are added from here on, after every input, so each label sits beneath the
        ' inputs in the z-order. A label at x 8 with width 174 ends at 182, 4 px into the input
        ' column that starts at 178; the text box or combo on the same row covers that strip.
        Panel1.Controls.Add(Me.Label017_x1)
        Panel1.Controls.Add(Me.Label017_x2)
        Panel1.Controls.Add(Me.Label017_x3)
        Panel1.Controls.Add(Me.Label017_x4)
        Panel1.Controls.Add(Me.Label017_x5)
        Panel1.Controls.Add(Me.Label017_x6)
        Panel1.Controls.Add(Me.Label017_x7)
        Panel1.Controls.Add(Me.Label017_x8)
        Panel1.Controls.Add(Me.Label017_x9)
        Panel1.Controls.Add(Me.Label017_x10)
        Panel1.Controls.Add(Me.Label017_x11)
        Panel1.Controls.Add(Me.Label017_x12)
        Panel1.Controls.Add(Me.Label017_x13)
        ' The checkbox is added after Label017_x13 and before Label017_x15, so it sits beneath the
        ' label added before it and above those added after it. Moving this line changes which of
        ' them is drawn on top where their bounds meet.
        Panel1.Controls.Add(Me.chk017ConstantWidth_x14)
        Panel1.Controls.Add(Me.Label017_x15)
        Panel1.Controls.Add(Me.Label017_x16)
        Panel1.Controls.Add(Me.Label017_x17)
        Panel1.Controls.Add(Me.Label017_x18)
        Panel1.Controls.Add(Me.Label017_x19)
        Panel1.Controls.Add(Me.Label017_x20)
        Panel1.Controls.Add(Me.Label017_x21)
        Panel1.Controls.Add(Me.Label017_x22)
        ' Nothing in the panel is cleared first. Any children the host placed there before calling
        ' New stay beside these controls and share the same coordinate space and tab sequence.
        Panel1.Controls.Add(Me.Label017_x23)
        ' Fixed position inside the host's container. A different host layout needs this and Size
        ' changed together.
        Panel1.Location = New System.Drawing.Point(60, 13)
        ' Panel font is ambient. The three combo boxes set no Font of their own and get Tahoma
        ' 8.25 only through the panel. The other controls set it explicitly and ignore the
        ' panel's. The last argument is the GDI character set, 0 being ANSI_CHARSET.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Name is overwritten with a fixed string. After construction, a lookup by key in the
        ' parent's Controls collection finds the panel under "Panel1", whatever it was called
        ' before.
        Panel1.Name = "Panel1"
        ' No child here is docked; each is placed by an absolute Location, so the 5 px padding
        ' does not shift any of them. The first row's x 8 and y 11 are set explicitly on each
        ' control.
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' The widest right edge among the children is 398 (the buttons and the two wide combos).
        ' That is well inside the 470 width even after a vertical scrollbar takes its system
        ' width, so only vertical scrolling is needed. The 447 height against rows reaching y 539
        ' is what produces that scrollbar.
        Panel1.Size = New System.Drawing.Size(470, 447)
        ' This TabIndex orders the panel among its siblings in the host's container. The
        ' children's TabIndex values below are counted separately, within the panel.
        Panel1.TabIndex = 1
        ' Multiline is never set, so every box stays single-line and holds its value as one
        ' string.
        txtD017StartChainage_x1.AcceptsReturn = True
        ' System colours follow the Windows theme, so the boxes pick up a changed theme without
        ' code here.
        txtD017StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD017StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        ' Each control builds its own Font object with the same Tahoma 8.25 point Regular
        ' settings. Changing one control's font later does not affect the others.
        txtD017StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD017StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        ' The input column starts at x 178. Rows step 24 px from y 11: 11, 35, 59, 83, 107, 131
        ' and 155. The two larger steps, at 182 and 347, are explained at those rows.
        Me.txtD017StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' MaxLength 0 lifts the 32767-character default, so no length limit is enforced on these
        ' boxes; any bound on the value has to be checked by whoever reads the text.
        txtD017StartChainage_x1.MaxLength = 0
        ' The Name matches the field name, so code that does not hold this class can still find
        ' the control by key, for example Panel1.Controls("txtD017StartChainage_x1").
        txtD017StartChainage_x1.Name = "txtD017StartChainage_x1"
        ' Fixed left-to-right instead of inheriting, so the layout stays the same under a
        ' right-to-left parent.
        txtD017StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' A height of 21 inside a 24 px row step leaves 3 px between stacked boxes. The 192 px
        ' width puts the right edge at 370, which the button column below builds on.
        Me.txtD017StartChainage_x1.Size = New System.Drawing.Size(192, 21)
        ' Input TabIndex values run 0 to 23 in top-to-bottom order; tab order follows the visual
        ' rows.
        Me.txtD017StartChainage_x1.TabIndex = 0
        ' The buttons get the same system colour pair as the labels. These colours show only
        ' because UseVisualStyleBackColor is switched off a few lines down.
        Me.cmd017StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        ' The default arrow cursor over the buttons, against the IBeam on the text boxes, marks
        ' where typing is possible.
        Me.cmd017StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd017StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd017StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Button column: text box 178 plus width 192 ends at 370, leaving a 6 px gap before the 22
        ' px button at 376, which ends at 398.
        Me.cmd017StartChainage_x1.Location = New System.Drawing.Point(376, 11)
        Me.cmd017StartChainage_x1.Name = "cmd017StartChainage_x1"
        Me.cmd017StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The square 22 px button is 1 px taller than the box beside it. From y 11 it ends at 33,
        ' 2 px above the next row at 35.
        Me.cmd017StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        ' TabIndex 1 places the button between the start box (0) and the end box (2), so Tab moves
        ' from a box to its pick button and then to the next box. A focused button can be pressed
        ' with Space, so a pick can be requested from the keyboard.
        Me.cmd017StartChainage_x1.TabIndex = 1
        ' With visual styles on, the button would be drawn by the theme. False lets the explicit
        ' Control back colour and the centred background image show as set.
        Me.cmd017StartChainage_x1.UseVisualStyleBackColor = False
        ' The end chainage row repeats the start row's settings, with y 35 and the next two tab
        ' stops.
        Me.txtD017EndChainage_x2.AcceptsReturn = True
        Me.txtD017EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD017EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD017EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD017EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        ' 35 = 11 + 24, the regular row step.
        Me.txtD017EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD017EndChainage_x2.MaxLength = 0
        Me.txtD017EndChainage_x2.Name = "txtD017EndChainage_x2"
        Me.txtD017EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD017EndChainage_x2.Size = New System.Drawing.Size(192, 21)
        ' TabIndex 2, with 3 on its button, keeps the box-then-button pattern of the first row.
        Me.txtD017EndChainage_x2.TabIndex = 2
        Me.cmd017EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd017EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd017EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd017EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' The end button uses the same x 376 column as the start button, so the two pick buttons
        ' line up one under the other.
        Me.cmd017EndChainage_x2.Location = New System.Drawing.Point(376, 35)
        Me.cmd017EndChainage_x2.Name = "cmd017EndChainage_x2"
        Me.cmd017EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd017EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd017EndChainage_x2.TabIndex = 3
        Me.cmd017EndChainage_x2.UseVisualStyleBackColor = False
        ' The four start-left section boxes at y 59, 83, 107 and 131 take tab stops 4 to 7. None
        ' of them has a pick button, so their tab stops are consecutive.
        Me.txtS017StartLeftSection1Horizontal_x3.AcceptsReturn = True
        Me.txtS017StartLeftSection1Horizontal_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartLeftSection1Horizontal_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartLeftSection1Horizontal_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartLeftSection1Horizontal_x3.ForeColor = System.Drawing.SystemColors.WindowText
        ' 59 = 35 + 24.
        Me.txtS017StartLeftSection1Horizontal_x3.Location = New System.Drawing.Point(178, 59)
        Me.txtS017StartLeftSection1Horizontal_x3.MaxLength = 0
        Me.txtS017StartLeftSection1Horizontal_x3.Name = "txtS017StartLeftSection1Horizontal_x3"
        Me.txtS017StartLeftSection1Horizontal_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartLeftSection1Horizontal_x3.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartLeftSection1Horizontal_x3.TabIndex = 4
        Me.txtS017StartLeftSection1Vertical_x4.AcceptsReturn = True
        Me.txtS017StartLeftSection1Vertical_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartLeftSection1Vertical_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartLeftSection1Vertical_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartLeftSection1Vertical_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS017StartLeftSection1Vertical_x4.Location = New System.Drawing.Point(178, 83)
        Me.txtS017StartLeftSection1Vertical_x4.MaxLength = 0
        Me.txtS017StartLeftSection1Vertical_x4.Name = "txtS017StartLeftSection1Vertical_x4"
        Me.txtS017StartLeftSection1Vertical_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartLeftSection1Vertical_x4.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartLeftSection1Vertical_x4.TabIndex = 5
        Me.txtS017StartLeftSection2Horizontal_x5.AcceptsReturn = True
        Me.txtS017StartLeftSection2Horizontal_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartLeftSection2Horizontal_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartLeftSection2Horizontal_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartLeftSection2Horizontal_x5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS017StartLeftSection2Horizontal_x5.Location = New System.Drawing.Point(178, 107)
        Me.txtS017StartLeftSection2Horizontal_x5.MaxLength = 0
        Me.txtS017StartLeftSection2Horizontal_x5.Name = "txtS017StartLeftSection2Horizontal_x5"
        Me.txtS017StartLeftSection2Horizontal_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartLeftSection2Horizontal_x5.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartLeftSection2Horizontal_x5.TabIndex = 6
        Me.txtS017StartLeftSection2Vertical_x6.AcceptsReturn = True
        Me.txtS017StartLeftSection2Vertical_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartLeftSection2Vertical_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartLeftSection2Vertical_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartLeftSection2Vertical_x6.ForeColor = System.Drawing.SystemColors.WindowText
        ' 131 is the last start-left row. The combo below follows at 155, one regular 24 px step
        ' down.
        Me.txtS017StartLeftSection2Vertical_x6.Location = New System.Drawing.Point(178, 131)
        Me.txtS017StartLeftSection2Vertical_x6.MaxLength = 0
        Me.txtS017StartLeftSection2Vertical_x6.Name = "txtS017StartLeftSection2Vertical_x6"
        Me.txtS017StartLeftSection2Vertical_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartLeftSection2Vertical_x6.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartLeftSection2Vertical_x6.TabIndex = 7
        ' DropDownList allows only entries from Items, and no items are added in this class. Until
        ' the host fills the list, nothing can be selected and SelectedIndex stays -1.
        Me.cbo017LeftInsertionCondition_x7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Unlike the text boxes, the combos set no BackColor, Cursor, ForeColor or RightToLeft.
        ' RightToLeft therefore stays at Inherit and follows the panel, while every text box,
        ' button, label and the checkbox is pinned to No.
        Me.cbo017LeftInsertionCondition_x7.Location = New System.Drawing.Point(178, 155)
        Me.cbo017LeftInsertionCondition_x7.Name = "cbo017LeftInsertionCondition_x7"
        ' Width 220 from x 178 ends at 398, the same right edge as the pick buttons.
        ' Insertion-condition combos span both the text box and the button column.
        Me.cbo017LeftInsertionCondition_x7.Size = New System.Drawing.Size(220, 21)
        ' TabIndex 8 follows the last start-left box (7), so the condition is chosen right after
        ' its section values.
        Me.cbo017LeftInsertionCondition_x7.TabIndex = 8
        ' The depth tolerance box sits between the two insertion combos and uses the same settings
        ' as the section boxes.
        Me.txtS017DepthTolerance_x8.AcceptsReturn = True
        Me.txtS017DepthTolerance_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017DepthTolerance_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017DepthTolerance_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017DepthTolerance_x8.ForeColor = System.Drawing.SystemColors.WindowText
        ' Rows are normally 24 px apart. This row is 27 below the combo above, at 182 against 155
        ' plus 24 = 179, to clear the combo's height.
        Me.txtS017DepthTolerance_x8.Location = New System.Drawing.Point(178, 182)
        Me.txtS017DepthTolerance_x8.MaxLength = 0
        Me.txtS017DepthTolerance_x8.Name = "txtS017DepthTolerance_x8"
        Me.txtS017DepthTolerance_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017DepthTolerance_x8.Size = New System.Drawing.Size(192, 21)
        Me.txtS017DepthTolerance_x8.TabIndex = 9
        Me.txtS017StartRightSection1Horizontal_x9.AcceptsReturn = True
        Me.txtS017StartRightSection1Horizontal_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartRightSection1Horizontal_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartRightSection1Horizontal_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartRightSection1Horizontal_x9.ForeColor = System.Drawing.SystemColors.WindowText
        ' 206 = 182 + 24. From here the regular step resumes for the four start-right section
        ' boxes, which take tab stops 10 to 13.
        Me.txtS017StartRightSection1Horizontal_x9.Location = New System.Drawing.Point(178, 206)
        Me.txtS017StartRightSection1Horizontal_x9.MaxLength = 0
        Me.txtS017StartRightSection1Horizontal_x9.Name = "txtS017StartRightSection1Horizontal_x9"
        Me.txtS017StartRightSection1Horizontal_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartRightSection1Horizontal_x9.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartRightSection1Horizontal_x9.TabIndex = 10
        Me.txtS017StartRightSection1Vertical_x10.AcceptsReturn = True
        Me.txtS017StartRightSection1Vertical_x10.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartRightSection1Vertical_x10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartRightSection1Vertical_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartRightSection1Vertical_x10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS017StartRightSection1Vertical_x10.Location = New System.Drawing.Point(178, 230)
        Me.txtS017StartRightSection1Vertical_x10.MaxLength = 0
        Me.txtS017StartRightSection1Vertical_x10.Name = "txtS017StartRightSection1Vertical_x10"
        Me.txtS017StartRightSection1Vertical_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartRightSection1Vertical_x10.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartRightSection1Vertical_x10.TabIndex = 11
        Me.txtS017StartRightSection2Horizontal_x11.AcceptsReturn = True
        Me.txtS017StartRightSection2Horizontal_x11.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartRightSection2Horizontal_x11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartRightSection2Horizontal_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartRightSection2Horizontal_x11.ForeColor = System.Drawing.SystemColors.WindowText
        ' 254 = 230 + 24.
        Me.txtS017StartRightSection2Horizontal_x11.Location = New System.Drawing.Point(178, 254)
        Me.txtS017StartRightSection2Horizontal_x11.MaxLength = 0
        Me.txtS017StartRightSection2Horizontal_x11.Name = "txtS017StartRightSection2Horizontal_x11"
        Me.txtS017StartRightSection2Horizontal_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartRightSection2Horizontal_x11.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartRightSection2Horizontal_x11.TabIndex = 12
        Me.txtS017StartRightSection2Vertical_x12.AcceptsReturn = True
        Me.txtS017StartRightSection2Vertical_x12.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017StartRightSection2Vertical_x12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017StartRightSection2Vertical_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017StartRightSection2Vertical_x12.ForeColor = System.Drawing.SystemColors.WindowText
        ' 278 = 254 + 24. This is the last start-right row before the right condition combo at
        ' 302.
        Me.txtS017StartRightSection2Vertical_x12.Location = New System.Drawing.Point(178, 278)
        Me.txtS017StartRightSection2Vertical_x12.MaxLength = 0
        Me.txtS017StartRightSection2Vertical_x12.Name = "txtS017StartRightSection2Vertical_x12"
        Me.txtS017StartRightSection2Vertical_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017StartRightSection2Vertical_x12.Size = New System.Drawing.Size(192, 21)
        Me.txtS017StartRightSection2Vertical_x12.TabIndex = 13
        ' Same DropDownList rule as the left condition: the list is empty until the host adds
        ' items.
        Me.cbo017RightInsertionCondition_x13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' 302 = 278 + 24. With a 21 px height the combo ends at 323, the exact y where the
        ' Constant Width checkbox begins.
        Me.cbo017RightInsertionCondition_x13.Location = New System.Drawing.Point(178, 302)
        Me.cbo017RightInsertionCondition_x13.Name = "cbo017RightInsertionCondition_x13"
        Me.cbo017RightInsertionCondition_x13.Size = New System.Drawing.Size(220, 21)
        ' TabIndex 14 leads straight from the right condition to the first end-left box at 15,
        ' passing over the checkbox drawn between them.
        Me.cbo017RightInsertionCondition_x13.TabIndex = 14
        Me.txtS017EndLeftSection1Horizontal_x15.AcceptsReturn = True
        Me.txtS017EndLeftSection1Horizontal_x15.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndLeftSection1Horizontal_x15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndLeftSection1Horizontal_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndLeftSection1Horizontal_x15.ForeColor = System.Drawing.SystemColors.WindowText
        ' End sections start 45 px below the right insertion combo at 302. The gap leaves room for
        ' the Constant Width checkbox at 323.
        Me.txtS017EndLeftSection1Horizontal_x15.Location = New System.Drawing.Point(178, 347)
        Me.txtS017EndLeftSection1Horizontal_x15.MaxLength = 0
        Me.txtS017EndLeftSection1Horizontal_x15.Name = "txtS017EndLeftSection1Horizontal_x15"
        Me.txtS017EndLeftSection1Horizontal_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndLeftSection1Horizontal_x15.Size = New System.Drawing.Size(192, 21)
        ' TabIndex 15 to 22 run through the eight end-section boxes in row order.
        Me.txtS017EndLeftSection1Horizontal_x15.TabIndex = 15
        Me.txtS017EndLeftSection1Vertical_x16.AcceptsReturn = True
        Me.txtS017EndLeftSection1Vertical_x16.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndLeftSection1Vertical_x16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndLeftSection1Vertical_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndLeftSection1Vertical_x16.ForeColor = System.Drawing.SystemColors.WindowText
        ' 371 = 347 + 24. The end rows keep the regular step down to 539.
        Me.txtS017EndLeftSection1Vertical_x16.Location = New System.Drawing.Point(178, 371)
        Me.txtS017EndLeftSection1Vertical_x16.MaxLength = 0
        Me.txtS017EndLeftSection1Vertical_x16.Name = "txtS017EndLeftSection1Vertical_x16"
        Me.txtS017EndLeftSection1Vertical_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndLeftSection1Vertical_x16.Size = New System.Drawing.Size(192, 21)
        Me.txtS017EndLeftSection1Vertical_x16.TabIndex = 16
        Me.txtS017EndLeftSection2Horizontal_x17.AcceptsReturn = True
        Me.txtS017EndLeftSection2Horizontal_x17.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndLeftSection2Horizontal_x17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndLeftSection2Horizontal_x17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndLeftSection2Horizontal_x17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS017EndLeftSection2Horizontal_x17.Location = New System.Drawing.Point(178, 395)
        Me.txtS017EndLeftSection2Horizontal_x17.MaxLength = 0
        Me.txtS017EndLeftSection2Horizontal_x17.Name = "txtS017EndLeftSection2Horizontal_x17"
        Me.txtS017EndLeftSection2Horizontal_x17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndLeftSection2Horizontal_x17.Size = New System.Drawing.Size(192, 21)
        Me.txtS017EndLeftSection2Horizontal_x17.TabIndex = 17
        Me.txtS017EndLeftSection2Vertical_x18.AcceptsReturn = True
        Me.txtS017EndLeftSection2Vertical_x18.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndLeftSection2Vertical_x18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndLeftSection2Vertical_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndLeftSection2Vertical_x18.ForeColor = System.Drawing.SystemColors.WindowText
        ' 419 + 21 = 440, which still fits inside the 447 px panel height, so all four end-left
        ' rows are visible without scrolling.
        Me.txtS017EndLeftSection2Vertical_x18.Location = New System.Drawing.Point(178, 419)
        Me.txtS017EndLeftSection2Vertical_x18.MaxLength = 0
        Me.txtS017EndLeftSection2Vertical_x18.Name = "txtS017EndLeftSection2Vertical_x18"
        Me.txtS017EndLeftSection2Vertical_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndLeftSection2Vertical_x18.Size = New System.Drawing.Size(192, 21)
        Me.txtS017EndLeftSection2Vertical_x18.TabIndex = 18
        Me.txtS017EndRightSection1Horizontal_x19.AcceptsReturn = True
        Me.txtS017EndRightSection1Horizontal_x19.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndRightSection1Horizontal_x19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndRightSection1Horizontal_x19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndRightSection1Horizontal_x19.ForeColor = System.Drawing.SystemColors.WindowText
        ' Row 443 starts 4 px above the panel's 447 bottom and ends at 464. It is the first row
        ' cut off at the panel edge and is shown fully only after scrolling.
        Me.txtS017EndRightSection1Horizontal_x19.Location = New System.Drawing.Point(178, 443)
        Me.txtS017EndRightSection1Horizontal_x19.MaxLength = 0
        Me.txtS017EndRightSection1Horizontal_x19.Name = "txtS017EndRightSection1Horizontal_x19"
        Me.txtS017EndRightSection1Horizontal_x19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndRightSection1Horizontal_x19.Size = New System.Drawing.Size(192, 21)
        Me.txtS017EndRightSection1Horizontal_x19.TabIndex = 19
        Me.txtS017EndRightSection1Vertical_x20.AcceptsReturn = True
        Me.txtS017EndRightSection1Vertical_x20.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndRightSection1Vertical_x20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndRightSection1Vertical_x20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndRightSection1Vertical_x20.ForeColor = System.Drawing.SystemColors.WindowText
        ' 467 lies entirely below the 447 px panel height, as do all rows after it. These rows are
        ' visible only through the AutoScroll range.
        Me.txtS017EndRightSection1Vertical_x20.Location = New System.Drawing.Point(178, 467)
        Me.txtS017EndRightSection1Vertical_x20.MaxLength = 0
        Me.txtS017EndRightSection1Vertical_x20.Name = "txtS017EndRightSection1Vertical_x20"
        Me.txtS017EndRightSection1Vertical_x20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndRightSection1Vertical_x20.Size = New System.Drawing.Size(192, 21)
        Me.txtS017EndRightSection1Vertical_x20.TabIndex = 20
        Me.txtS017EndRightSection2Horizontal_x21.AcceptsReturn = True
        Me.txtS017EndRightSection2Horizontal_x21.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndRightSection2Horizontal_x21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndRightSection2Horizontal_x21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndRightSection2Horizontal_x21.ForeColor = System.Drawing.SystemColors.WindowText
        ' 491 = 467 + 24.
        Me.txtS017EndRightSection2Horizontal_x21.Location = New System.Drawing.Point(178, 491)
        Me.txtS017EndRightSection2Horizontal_x21.MaxLength = 0
        Me.txtS017EndRightSection2Horizontal_x21.Name = "txtS017EndRightSection2Horizontal_x21"
        Me.txtS017EndRightSection2Horizontal_x21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndRightSection2Horizontal_x21.Size = New System.Drawing.Size(192, 21)
        Me.txtS017EndRightSection2Horizontal_x21.TabIndex = 21
        Me.txtS017EndRightSection2Vertical_x22.AcceptsReturn = True
        Me.txtS017EndRightSection2Vertical_x22.BackColor = System.Drawing.SystemColors.Window
        Me.txtS017EndRightSection2Vertical_x22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS017EndRightSection2Vertical_x22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS017EndRightSection2Vertical_x22.ForeColor = System.Drawing.SystemColors.WindowText
        ' 515 = 491 + 24.
        Me.txtS017EndRightSection2Vertical_x22.Location = New System.Drawing.Point(178, 515)
        Me.txtS017EndRightSection2Vertical_x22.MaxLength = 0
        Me.txtS017EndRightSection2Vertical_x22.Name = "txtS017EndRightSection2Vertical_x22"
        Me.txtS017EndRightSection2Vertical_x22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS017EndRightSection2Vertical_x22.Size = New System.Drawing.Size(192, 21)
        ' Tab stop 22 belongs to the last text box. Among the inputs, only the plot flags combo
        ' (23) follows.
        Me.txtS017EndRightSection2Vertical_x22.TabIndex = 22
        ' Also DropDownList with no items added here. A plot flag value can only be one the host
        ' has put in the list.
        Me.cbo017PlotFlagsOn_x23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' 539 = 347 + 8 × 24, the eighth step below the first end row.
        Me.cbo017PlotFlagsOn_x23.Location = New System.Drawing.Point(178, 539)
        Me.cbo017PlotFlagsOn_x23.Name = "cbo017PlotFlagsOn_x23"
        ' Width 192, not 220: this combo lines up with the text boxes (178 to 370) because there
        ' is no button column on this row.
        Me.cbo017PlotFlagsOn_x23.Size = New System.Drawing.Size(192, 21)
        ' This is the highest input tab stop; the checkbox at 51 comes after it.
        Me.cbo017PlotFlagsOn_x23.TabIndex = 23
        ' The labels paint an explicit Control back colour instead of taking the panel's. Their
        ' 174 by 24 blocks keep that colour even if the host gives the panel another background.
        Me.Label017_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The caption column is at x 8. With width 174 a caption ends at 182, overlapping the
        ' input column at 178 by 4 px; the input, added to the panel earlier, covers that strip.
        Me.Label017_x1.Location = New System.Drawing.Point(8, 11)
        Me.Label017_x1.Name = "Label017_x1"
        Me.Label017_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' A height of 24 equals the row step, so stacked captions touch with no gap. Label
        ' AutoSize is left at its default False, so a caption too long for 174 px wraps inside the
        ' label instead of widening it.
        Me.Label017_x1.Size = New System.Drawing.Size(174, 24)
        ' Label TabIndex values only fix ordering; labels take no focus, so they never appear in
        ' the tab sequence.
        Me.Label017_x1.TabIndex = 25
        ' The first two captions are looked up through zdat.variableItems.returnString, while the
        ' rest are fixed literals. Changing the number or string here changes which caption is
        ' requested.
        Me.Label017_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        Me.Label017_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' y 35 lines this caption up with the end chainage box and its button.
        Me.Label017_x2.Location = New System.Drawing.Point(8, 35)
        Me.Label017_x2.Name = "Label017_x2"
        Me.Label017_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x2.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x2.TabIndex = 30
        ' Both looked-up captions are computed once, when New runs. A later change in what
        ' zdat.variableItems.returnString would return reaches the panel only when a new editor is
        ' constructed.
        Me.Label017_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        Me.Label017_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x3.Location = New System.Drawing.Point(8, 59)
        Me.Label017_x3.Name = "Label017_x3"
        Me.Label017_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x3.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x3.TabIndex = 34
        ' From here on the captions are fixed literals and are not passed through returnString, so
        ' they read the same whatever that lookup returns.
        Me.Label017_x3.Text = "Start Left Section 1 - Horizontal"
        Me.Label017_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x4.Location = New System.Drawing.Point(8, 83)
        Me.Label017_x4.Name = "Label017_x4"
        Me.Label017_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x4.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x4.TabIndex = 36
        Me.Label017_x4.Text = "Start Left Section 1 - Vertical"
        Me.Label017_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x5.Location = New System.Drawing.Point(8, 107)
        Me.Label017_x5.Name = "Label017_x5"
        Me.Label017_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x5.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x5.TabIndex = 38
        Me.Label017_x5.Text = "Start Left Section 2 - Horizontal"
        Me.Label017_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x6.Location = New System.Drawing.Point(8, 131)
        Me.Label017_x6.Name = "Label017_x6"
        Me.Label017_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x6.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x6.TabIndex = 40
        Me.Label017_x6.Text = "Start Left Section 2 - Vertical"
        Me.Label017_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x7.Location = New System.Drawing.Point(8, 155)
        Me.Label017_x7.Name = "Label017_x7"
        Me.Label017_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x7.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x7.TabIndex = 42
        ' Caption for the combo at y 155, on the same row as the combo.
        Me.Label017_x7.Text = "Left Insertion Condition"
        Me.Label017_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x8.ForeColor = System.Drawing.SystemColors.ControlText
        ' y 182 repeats the 27 px shift of the depth tolerance box, keeping the caption and the
        ' box on one row.
        Me.Label017_x8.Location = New System.Drawing.Point(8, 182)
        Me.Label017_x8.Name = "Label017_x8"
        Me.Label017_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x8.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x8.TabIndex = 44
        Me.Label017_x8.Text = "Depth Tolerance"
        Me.Label017_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x9.Location = New System.Drawing.Point(8, 206)
        Me.Label017_x9.Name = "Label017_x9"
        Me.Label017_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x9.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x9.TabIndex = 46
        Me.Label017_x9.Text = "Start Right Section 1 - Horizontal"
        Me.Label017_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x10.Location = New System.Drawing.Point(8, 230)
        Me.Label017_x10.Name = "Label017_x10"
        Me.Label017_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x10.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x10.TabIndex = 48
        Me.Label017_x10.Text = "Start Right Section 1 - Vertical"
        Me.Label017_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x11.Location = New System.Drawing.Point(8, 254)
        Me.Label017_x11.Name = "Label017_x11"
        Me.Label017_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x11.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x11.TabIndex = 50
        Me.Label017_x11.Text = "Start Right Section 2 - Horizontal"
        Me.Label017_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x12.Location = New System.Drawing.Point(8, 278)
        Me.Label017_x12.Name = "Label017_x12"
        Me.Label017_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x12.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x12.TabIndex = 52
        Me.Label017_x12.Text = "Start Right Section 2 - Vertical"
        Me.Label017_x13.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x13.Location = New System.Drawing.Point(8, 302)
        Me.Label017_x13.Name = "Label017_x13"
        Me.Label017_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x13.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x13.TabIndex = 54
        ' y 302 pairs with the right insertion combo. 302 + 24 = 326 is where this label ends.
        Me.Label017_x13.Text = "Right Insertion Condition"
        Me.chk017ConstantWidth_x14.BackColor = System.Drawing.SystemColors.Control
        Me.chk017ConstantWidth_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk017ConstantWidth_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk017ConstantWidth_x14.ForeColor = System.Drawing.SystemColors.ControlText
        ' The checkbox sits in the label column (x 8), not the input column, with no caption label
        ' of its own. Its Text is the caption.
        Me.chk017ConstantWidth_x14.Location = New System.Drawing.Point(8, 323)
        Me.chk017ConstantWidth_x14.Name = "chk017ConstantWidth_x14"
        Me.chk017ConstantWidth_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' 323 + 24 = 347, so the checkbox ends exactly where the first end-section row starts.
        Me.chk017ConstantWidth_x14.Size = New System.Drawing.Size(174, 24)
        ' TabIndex 51 is above every input (0 to 23), so keyboard focus reaches the checkbox after
        ' Plot Flags, although it is drawn above the end-section rows.
        Me.chk017ConstantWidth_x14.TabIndex = 51
        ' Checked is never set here, so the box starts unchecked. Setting Checked to True later
        ' raises CheckedChanged and so dataEditE. Assigning False while it is already False
        ' changes nothing and raises no event.
        Me.chk017ConstantWidth_x14.Text = "Constant Width"
        ' As with the buttons, False keeps the explicit Control back colour instead of the
        ' theme's.
        Me.chk017ConstantWidth_x14.UseVisualStyleBackColor = False
        Me.Label017_x15.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x15.ForeColor = System.Drawing.SystemColors.ControlText
        ' End-section captions resume at Label017_x15, matching the suffix of the box on their
        ' row. y 347 lines up with txtS017EndLeftSection1Horizontal_x15.
        Me.Label017_x15.Location = New System.Drawing.Point(8, 347)
        Me.Label017_x15.Name = "Label017_x15"
        Me.Label017_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x15.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x15.TabIndex = 56
        Me.Label017_x15.Text = "End Left Section 1 - Horizontal"
        Me.Label017_x16.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x16.Location = New System.Drawing.Point(8, 371)
        Me.Label017_x16.Name = "Label017_x16"
        Me.Label017_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x16.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x16.TabIndex = 58
        Me.Label017_x16.Text = "End Left Section 1 - Vertical"
        Me.Label017_x17.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x17.Location = New System.Drawing.Point(8, 395)
        Me.Label017_x17.Name = "Label017_x17"
        Me.Label017_x17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x17.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x17.TabIndex = 60
        Me.Label017_x17.Text = "End Left Section 2 - Horizontal"
        Me.Label017_x18.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x18.Location = New System.Drawing.Point(8, 419)
        Me.Label017_x18.Name = "Label017_x18"
        Me.Label017_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x18.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x18.TabIndex = 62
        Me.Label017_x18.Text = "End Left Section 2 - Vertical"
        Me.Label017_x19.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x19.Location = New System.Drawing.Point(8, 443)
        Me.Label017_x19.Name = "Label017_x19"
        Me.Label017_x19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x19.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x19.TabIndex = 64
        Me.Label017_x19.Text = "End Right Section 1 - Horizontal"
        Me.Label017_x20.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x20.Location = New System.Drawing.Point(8, 467)
        Me.Label017_x20.Name = "Label017_x20"
        Me.Label017_x20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x20.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x20.TabIndex = 66
        Me.Label017_x20.Text = "End Right Section 1 - Vertical"
        Me.Label017_x21.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x21.Location = New System.Drawing.Point(8, 491)
        Me.Label017_x21.Name = "Label017_x21"
        Me.Label017_x21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x21.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x21.TabIndex = 68
        Me.Label017_x21.Text = "End Right Section 2 - Horizontal"
        Me.Label017_x22.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x22.Location = New System.Drawing.Point(8, 515)
        Me.Label017_x22.Name = "Label017_x22"
        Me.Label017_x22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x22.Size = New System.Drawing.Size(174, 24)
        Me.Label017_x22.TabIndex = 70
        Me.Label017_x22.Text = "End Right Section 2 - Vertical"
        Me.Label017_x23.BackColor = System.Drawing.SystemColors.Control
        Me.Label017_x23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label017_x23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label017_x23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label017_x23.Location = New System.Drawing.Point(8, 539)
        Me.Label017_x23.Name = "Label017_x23"
        Me.Label017_x23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label017_x23.Size = New System.Drawing.Size(174, 24)
        ' This is the last caption, at tab index 71. Label TabIndex values run from 25 to 71, and
        ' the checkbox's 51 falls among them.
        Me.Label017_x23.TabIndex = 71
        Me.Label017_x23.Text = "Plot Flags On"
        ' False skips the pending layout on resume; the next line forces exactly one pass with all
        ' controls in place.
        Panel1.ResumeLayout(False)
        ' With AutoScroll on, this pass also works out the scroll range from the children's
        ' bounds. Once it has run, the rows below 447 can be reached by scrolling.
        Panel1.PerformLayout()
        ' Button images are set after layout resumes. A background image does not change size or
        ' position, so it needs no layout pass.
        Me.cmd017StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        ' Center draws the image at its own size in the middle of the 22 px button, without
        ' scaling. An image larger than 22 px would be cut off at the edges.
        Me.cmd017StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' The end button shows the same pointer resource, so the two pick buttons look alike and
        ' are told apart only by their row.
        Me.cmd017EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd017EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' TextChanged fires on every keystroke and also whenever code assigns Text. When the host
        ' loads an element into these boxes, it therefore receives one dataEditE per box it fills.
        ' It must tolerate or suppress those before treating the data as user-edited.
        AddHandler txtD017StartChainage_x1.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        ' The buttons never write a chainage themselves. They only ask the host to pick one into
        ' the paired text box.
        AddHandler cmd017StartChainage_x1.Click, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) buttonStartclicked()
        ' The end row mirrors the start row: text edits report through dataEdit, and the click
        ' asks for a pick into the end box.
        AddHandler txtD017EndChainage_x2.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler cmd017EndChainage_x2.Click, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) buttonEndclicked()
        ' These handlers are lambdas that are not stored anywhere, so RemoveHandler given a new
        ' lambda would not match them. They stay attached for as long as the controls live.
        AddHandler txtS017StartLeftSection1Horizontal_x3.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017StartLeftSection1Vertical_x4.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017StartLeftSection2Horizontal_x5.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017StartLeftSection2Vertical_x6.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        ' SelectedIndexChanged also fires when code sets SelectedIndex or SelectedItem, so filling
        ' a combo from stored data reports an edit like a user choice does.
        AddHandler cbo017LeftInsertionCondition_x7.SelectedIndexChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        ' Wiring order does not affect the order of notifications, because each control raises
        ' only its own change event as it changes.
        AddHandler txtS017DepthTolerance_x8.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017StartRightSection1Horizontal_x9.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017StartRightSection1Vertical_x10.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017StartRightSection2Horizontal_x11.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017StartRightSection2Vertical_x12.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        ' The right condition combo reports edits the same way as the left one, including
        ' selections made by code.
        AddHandler cbo017RightInsertionCondition_x13.SelectedIndexChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndLeftSection1Horizontal_x15.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndLeftSection1Vertical_x16.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndLeftSection2Horizontal_x17.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndLeftSection2Vertical_x18.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndRightSection1Horizontal_x19.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndRightSection1Vertical_x20.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndRightSection2Horizontal_x21.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        AddHandler txtS017EndRightSection2Vertical_x22.TextChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        ' The plot flags combo reports through the same funnel. The host receives the same
        ' argument-less dataEditE whether a flag, a condition or a number changed.
        AddHandler cbo017PlotFlagsOn_x23.SelectedIndexChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()
        ' CheckedChanged fires for programmatic changes to Checked too, not only for clicks.
        AddHandler chk017ConstantWidth_x14.CheckedChanged, Sub(ByVal s1 As Object, ByVal e1 As System.EventArgs) dataEdit()


    End Sub
    ''' <summary>
    ''' Declared WithEvents, but the constructor uses its own Panel1 parameter and all events are
    ''' wired with AddHandler. No Handles clauses depend on these fields.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Public so the host can load and read values directly. Assigning Text through this field
    ''' raises the same dataEditE as typing.
    ''' </summary>
    Public WithEvents txtD017StartChainage_x1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The pick button has no caption. It shows only the pointer image, centred by
    ''' BackgroundImageLayout.
    ''' </summary>
    Public WithEvents cmd017StartChainage_x1 As System.Windows.Forms.Button
    ''' <summary>
    ''' buttonEndclicked passes this box as its target. The host receives this exact instance and
    ''' may write into it directly.
    ''' </summary>
    Public WithEvents txtD017EndChainage_x2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Wired only to buttonEndclicked. Like the start button, it has no Text and shows only the
    ''' centred pointer image.
    ''' </summary>
    Public WithEvents cmd017EndChainage_x2 As System.Windows.Forms.Button
    ''' <summary>
    ''' The section boxes hold free text. Nothing in this class parses or range-checks them, so the
    ''' host must convert Text itself and cope with an empty string or non-numeric input.
    ''' </summary>
    Public WithEvents txtS017StartLeftSection1Horizontal_x3 As System.Windows.Forms.TextBox
    Public WithEvents txtS017StartLeftSection1Vertical_x4 As System.Windows.Forms.TextBox
    Public WithEvents txtS017StartLeftSection2Horizontal_x5 As System.Windows.Forms.TextBox
    Public WithEvents txtS017StartLeftSection2Vertical_x6 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' While SelectedIndex is -1, SelectedItem is Nothing, so code that reads the chosen condition
    ''' must handle the case where nothing has been chosen.
    ''' </summary>
    Public WithEvents cbo017LeftInsertionCondition_x7 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Depth tolerance text box at y 182, tab stop 9, read and parsed by the host like the section
    ''' boxes.
    ''' </summary>
    Public WithEvents txtS017DepthTolerance_x8 As System.Windows.Forms.TextBox
    Public WithEvents txtS017StartRightSection1Horizontal_x9 As System.Windows.Forms.TextBox
    Public WithEvents txtS017StartRightSection1Vertical_x10 As System.Windows.Forms.TextBox
    Public WithEvents txtS017StartRightSection2Horizontal_x11 As System.Windows.Forms.TextBox
    Public WithEvents txtS017StartRightSection2Vertical_x12 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The same empty-list rule applies as for the left condition: reads return Nothing until the
    ''' host fills Items and a choice is made.
    ''' </summary>
    Public WithEvents cbo017RightInsertionCondition_x13 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The end-section boxes sit at y 347 to 515; the lower ones are reached only by scrolling the
    ''' panel.
    ''' </summary>
    Public WithEvents txtS017EndLeftSection1Horizontal_x15 As System.Windows.Forms.TextBox
    Public WithEvents txtS017EndLeftSection1Vertical_x16 As System.Windows.Forms.TextBox
    Public WithEvents txtS017EndLeftSection2Horizontal_x17 As System.Windows.Forms.TextBox
    Public WithEvents txtS017EndLeftSection2Vertical_x18 As System.Windows.Forms.TextBox
    Public WithEvents txtS017EndRightSection1Horizontal_x19 As System.Windows.Forms.TextBox
    Public WithEvents txtS017EndRightSection1Vertical_x20 As System.Windows.Forms.TextBox
    Public WithEvents txtS017EndRightSection2Horizontal_x21 As System.Windows.Forms.TextBox
    Public WithEvents txtS017EndRightSection2Vertical_x22 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Narrower than the insertion combos (192 against 220), and last among the inputs in tab order
    ''' at 23.
    ''' </summary>
    Public WithEvents cbo017PlotFlagsOn_x23 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Its caption text comes from zdat.variableItems.returnString at construction, as does
    ''' Label017_x2's; the other labels use literals.
    ''' </summary>
    Public WithEvents Label017_x1 As System.Windows.Forms.Label
    Public WithEvents Label017_x2 As System.Windows.Forms.Label
    Public WithEvents Label017_x3 As System.Windows.Forms.Label
    Public WithEvents Label017_x4 As System.Windows.Forms.Label
    Public WithEvents Label017_x5 As System.Windows.Forms.Label
    Public WithEvents Label017_x6 As System.Windows.Forms.Label
    Public WithEvents Label017_x7 As System.Windows.Forms.Label
    Public WithEvents Label017_x8 As System.Windows.Forms.Label
    Public WithEvents Label017_x9 As System.Windows.Forms.Label
    Public WithEvents Label017_x10 As System.Windows.Forms.Label
    Public WithEvents Label017_x11 As System.Windows.Forms.Label
    Public WithEvents Label017_x12 As System.Windows.Forms.Label
    ''' <summary>
    ''' The last caption before the checkbox row, paired with the right insertion combo.
    ''' </summary>
    Public WithEvents Label017_x13 As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckedChanged on this box is the only change event here that is not TextChanged or
    ''' SelectedIndexChanged.
    ''' </summary>
    Public WithEvents chk017ConstantWidth_x14 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The label numbering skips x14 here because that suffix belongs to the checkbox.
    ''' </summary>
    Public WithEvents Label017_x15 As System.Windows.Forms.Label
    Public WithEvents Label017_x16 As System.Windows.Forms.Label
    Public WithEvents Label017_x17 As System.Windows.Forms.Label
    Public WithEvents Label017_x18 As System.Windows.Forms.Label
    Public WithEvents Label017_x19 As System.Windows.Forms.Label
    Public WithEvents Label017_x20 As System.Windows.Forms.Label
    Public WithEvents Label017_x21 As System.Windows.Forms.Label
    Public WithEvents Label017_x22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Caption for the plot flags combo; at y 539 it is the lowest caption.
    ''' </summary>
    Public WithEvents Label017_x23 As System.Windows.Forms.Label
    ''' <summary>
    ''' Required by IEditor2. No value is assigned, so a call returns 0.0, the Double default.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function

    ''' <summary>
    ''' Identifier given at construction; it can be replaced later. The value is stored as given,
    ''' including Nothing or an empty string.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            ' Returns whatever was last stored: the constructor's classID until the setter runs,
            ' with no check on the value.
            Return _Fid
        End Get
        Set(value As String)
            ' The setter raises neither dataEditE nor any other event. Changing fid is not
            ' reported as an edit, and nothing here is notified of the new value.
            _Fid = value
        End Set
    End Property
End Class

' Builds a fixed form of eight labelled input rows inside a panel the caller supplies, and relays
' what the user does there as events of the IEditor2 interface. The constructor creates each
' label, text box and button, adds them to the panel, places them in a two-column grid, and only
' then wires their events. Any text change in the eight boxes is funnelled through dataEdit into
' the dataEditE event. The two pointer buttons raise buttonclick carrying the text box beside
' them. The fid property exposes the identifier passed in as classID, and the host can later
' replace it.
Imports System.Windows.Forms

''' <summary>
''' Keeps no copy of the entered values; they live only in the public text box fields, so a host
''' reads and writes them directly through those fields.
''' </summary>
Public Class clsEd2Tab22
    Implements IEditor2
    ''' <summary>
    ''' Backing store for fid; set first from the classID argument of New and afterwards only
    ''' through the fid setter.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Carries the text box that belongs to the pressed button, so one handler in the host can
    ''' serve both the start and end rows and write a picked value straight into the right box.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Hooked to the start button's Click in New; Visual Basic's relaxed delegate conversion lets
    ''' this parameterless method stand in for the usual sender and EventArgs handler.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD020StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Same relay as the start button, but hands over the end text box, so listeners tell the two
    ''' buttons apart only by which box arrives.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD020EndChainage_x2)
    End Sub

    ''' <summary>
    ''' Raised without arguments, so a listener learns that something changed but not which box or
    ''' what value; it must read the text box fields itself.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Shared target of all eight TextChanged handlers, and public, so the host may also call it to
    ''' raise dataEditE by hand. Setting a box's Text from code fires TextChanged too, so a host
    ''' loading values receives one dataEditE for each box whose text actually changes.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    ''' <summary>
    ''' The panel comes from outside and is filled and resized here; the parameter shares its name
    ''' with the Panel1 field, so throughout this constructor Panel1 means the argument, not the
    ''' field.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)
        _Fid = classID
        ' Every control is created before any is added or configured, so the Add calls below never
        ' receive Nothing.
        Label020_x1 = New System.Windows.Forms.Label
        txtD020StartChainage_x1 = New System.Windows.Forms.TextBox
        cmd020StartChainage_x1 = New System.Windows.Forms.Button
        Label020_x2 = New System.Windows.Forms.Label
        txtD020EndChainage_x2 = New System.Windows.Forms.TextBox
        cmd020EndChainage_x2 = New System.Windows.Forms.Button
        Label020_x3 = New System.Windows.Forms.Label
        txtS020LeftWidth_x3 = New System.Windows.Forms.TextBox
        Label020_x4 = New System.Windows.Forms.Label
        txtS020RightWidth_x4 = New System.Windows.Forms.TextBox
        Label020_x5 = New System.Windows.Forms.Label
        txtS020MinimumSlope1_x5 = New System.Windows.Forms.TextBox
        Label020_x6 = New System.Windows.Forms.Label
        txtS020MaximumSlope1_x6 = New System.Windows.Forms.TextBox
        Label020_x7 = New System.Windows.Forms.Label
        txtS020CutSlope1_x7 = New System.Windows.Forms.TextBox
        Label020_x8 = New System.Windows.Forms.Label
        txtS020FillSlope1_x8 = New System.Windows.Forms.TextBox

        ' Suspending layout keeps the panel from recalculating after each of the eighteen Add
        ' calls and each property change below; it is paired with the ResumeLayout call at the end
        ' of the setup.
        Panel1.SuspendLayout()
        ' Controls are added row by row in label, box, button order; this sets their z-order and
        ' position in Panel1.Controls but not their tab order, which the TabIndex values below
        ' decide.
        Panel1.Controls.Add(Label020_x1)
        Panel1.Controls.Add(txtD020StartChainage_x1)
        Panel1.Controls.Add(cmd020StartChainage_x1)
        Panel1.Controls.Add(Label020_x2)
        Panel1.Controls.Add(txtD020EndChainage_x2)
        Panel1.Controls.Add(cmd020EndChainage_x2)
        Panel1.Controls.Add(Label020_x3)
        Panel1.Controls.Add(txtS020LeftWidth_x3)
        Panel1.Controls.Add(Label020_x4)
        Panel1.Controls.Add(txtS020RightWidth_x4)
        Panel1.Controls.Add(Label020_x5)
        Panel1.Controls.Add(txtS020MinimumSlope1_x5)
        Panel1.Controls.Add(Label020_x6)
        Panel1.Controls.Add(txtS020MaximumSlope1_x6)
        Panel1.Controls.Add(Label020_x7)
        Panel1.Controls.Add(txtS020CutSlope1_x7)
        Panel1.Controls.Add(Label020_x8)
        Panel1.Controls.Add(txtS020FillSlope1_x8)
        ' Location and size are forced here, so any placement the caller gave the panel is
        ' overwritten; 470 by 231 holds the eight rows, the last label ending at 179 + 24 = 203.
        Panel1.Location = New System.Drawing.Point(30, 108)
        ' Each child below sets its own Font to the same Tahoma 8.25 point face, so the look stays
        ' uniform whether or not they inherit this one; CType(0, Byte) fills the GDI character set
        ' argument of the Font constructor.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        ' The padding only influences docked or automatically laid out children; every child here
        ' gets an absolute Location, so it does not move them.
        Panel1.Padding = New Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        ' This index places the panel in its parent's tab order; the indices 0 to 28 given to the
        ' children are counted within this panel.
        Panel1.TabIndex = 1
        '
        'Label020_x1
        '
        Label020_x1.BackColor = System.Drawing.SystemColors.Control
        Label020_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are 24 pixels apart from y 11: row n sits at 11 + 24 × (n − 1), so row 8 lands at
        ' 11 + 168 = 179, matching Label020_x8 below. A new row must follow this step or shift the
        ' rows under it.
        Label020_x1.Location = New System.Drawing.Point(18, 11)
        Label020_x1.Name = "Label020_x1"
        Label020_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x1.Size = New System.Drawing.Size(152, 24)
        ' Label indices (11, 16, 20, 22, 23, 26, 27, 28) all lie above the inputs' 0 to 9, and
        ' labels cannot take focus, so they never interrupt tabbing through the boxes and buttons.
        Label020_x1.TabIndex = 11
        ' Only the first two captions come from zdat.variableItems.returnString, each with a
        ' numeric key and the English wording passed alongside; the other six captions are fixed
        ' English strings.
        Label020_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD020StartChainage_x1
        '
        txtD020StartChainage_x1.AcceptsReturn = True
        txtD020StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD020StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD020StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD020StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        ' Text boxes start at x 178, after the 152-pixel label column that begins at 18 plus an
        ' 8-pixel gap (18 + 152 + 8 = 178).
        txtD020StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 lifts the box's own length cap; no parsing or range check happens in
        ' this class, so any text is accepted as typed.
        txtD020StartChainage_x1.MaxLength = 0
        txtD020StartChainage_x1.Name = "txtD020StartChainage_x1"
        txtD020StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD020StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Tab order runs start box 0, start button 1, end box 2, end button 3, then the six
        ' remaining boxes 4 through 9 from top to bottom.
        txtD020StartChainage_x1.TabIndex = 0
        '
        'cmd020StartChainage_x1
        '
        cmd020StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd020StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd020StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd020StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The box is 152 wide and ends at 178 + 152 = 330, so the button at 336 leaves a 6-pixel
        ' gap; its right edge at 358 stays inside the 470-pixel panel.
        cmd020StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        cmd020StartChainage_x1.Name = "cmd020StartChainage_x1"
        cmd020StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' A 22-pixel square, one pixel taller than the 21-pixel box beside it; it has no Text and
        ' shows only the pointer image assigned after layout.
        cmd020StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd020StartChainage_x1.TabIndex = 1
        ' With visual-style back colour turned off, the button paints the Control system colour
        ' set above instead of the themed face.
        cmd020StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label020_x2
        '
        Label020_x2.BackColor = System.Drawing.SystemColors.Control
        Label020_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label020_x2.Location = New System.Drawing.Point(18, 35)
        Label020_x2.Name = "Label020_x2"
        Label020_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x2.Size = New System.Drawing.Size(152, 24)
        Label020_x2.TabIndex = 16
        ' Same lookup pattern as the start caption, with its own numeric key.
        Label020_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD020EndChainage_x2
        '
        txtD020EndChainage_x2.AcceptsReturn = True
        txtD020EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD020EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD020EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD020EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD020EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD020EndChainage_x2.MaxLength = 0
        txtD020EndChainage_x2.Name = "txtD020EndChainage_x2"
        txtD020EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD020EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        ' Index 2 follows the start button's 1, so Tab moves from the start pointer straight to
        ' the end box.
        txtD020EndChainage_x2.TabIndex = 2
        '
        'cmd020EndChainage_x2
        '
        cmd020EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd020EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd020EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd020EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Sits one row below the start button, at y 35 = 11 + 24, keeping the same x of 336.
        cmd020EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        cmd020EndChainage_x2.Name = "cmd020EndChainage_x2"
        cmd020EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd020EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd020EndChainage_x2.TabIndex = 3
        cmd020EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label020_x3
        '
        Label020_x3.BackColor = System.Drawing.SystemColors.Control
        Label020_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label020_x3.Location = New System.Drawing.Point(18, 59)
        Label020_x3.Name = "Label020_x3"
        Label020_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x3.Size = New System.Drawing.Size(152, 24)
        Label020_x3.TabIndex = 20
        ' From this row on, each row gets only a text box and no pointer button, so these six
        ' values are typed in and never delivered through buttonclick.
        Label020_x3.Text = "Left Width"
        '
        'txtS020LeftWidth_x3
        '
        txtS020LeftWidth_x3.AcceptsReturn = True
        txtS020LeftWidth_x3.BackColor = System.Drawing.SystemColors.Window
        txtS020LeftWidth_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS020LeftWidth_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS020LeftWidth_x3.ForeColor = System.Drawing.SystemColors.WindowText
        txtS020LeftWidth_x3.Location = New System.Drawing.Point(178, 59)
        txtS020LeftWidth_x3.MaxLength = 0
        txtS020LeftWidth_x3.Name = "txtS020LeftWidth_x3"
        txtS020LeftWidth_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS020LeftWidth_x3.Size = New System.Drawing.Size(152, 21)
        ' The two width boxes take tab indices 4 and 5 and the four slope boxes take 6 to 9,
        ' continuing the top-to-bottom order.
        txtS020LeftWidth_x3.TabIndex = 4
        '
        'Label020_x4
        '
        Label020_x4.BackColor = System.Drawing.SystemColors.Control
        Label020_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label020_x4.Location = New System.Drawing.Point(18, 83)
        Label020_x4.Name = "Label020_x4"
        Label020_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x4.Size = New System.Drawing.Size(152, 24)
        Label020_x4.TabIndex = 22
        Label020_x4.Text = "Right Width"
        '
        'txtS020RightWidth_x4
        '
        txtS020RightWidth_x4.AcceptsReturn = True
        txtS020RightWidth_x4.BackColor = System.Drawing.SystemColors.Window
        txtS020RightWidth_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS020RightWidth_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS020RightWidth_x4.ForeColor = System.Drawing.SystemColors.WindowText
        txtS020RightWidth_x4.Location = New System.Drawing.Point(178, 83)
        txtS020RightWidth_x4.MaxLength = 0
        txtS020RightWidth_x4.Name = "txtS020RightWidth_x4"
        txtS020RightWidth_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS020RightWidth_x4.Size = New System.Drawing.Size(152, 21)
        txtS020RightWidth_x4.TabIndex = 5
        '
        'Label020_x5
        '
        Label020_x5.BackColor = System.Drawing.SystemColors.Control
        Label020_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Label020_x5.Location = New System.Drawing.Point(18, 107)
        Label020_x5.Name = "Label020_x5"
        Label020_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x5.Size = New System.Drawing.Size(152, 24)
        Label020_x5.TabIndex = 23
        Label020_x5.Text = "Minimum Slope 1:"
        '
        'txtS020MinimumSlope1_x5
        '
        txtS020MinimumSlope1_x5.AcceptsReturn = True
        txtS020MinimumSlope1_x5.BackColor = System.Drawing.SystemColors.Window
        txtS020MinimumSlope1_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS020MinimumSlope1_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS020MinimumSlope1_x5.ForeColor = System.Drawing.SystemColors.WindowText
        txtS020MinimumSlope1_x5.Location = New System.Drawing.Point(178, 107)
        txtS020MinimumSlope1_x5.MaxLength = 0
        txtS020MinimumSlope1_x5.Name = "txtS020MinimumSlope1_x5"
        txtS020MinimumSlope1_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS020MinimumSlope1_x5.Size = New System.Drawing.Size(152, 21)
        txtS020MinimumSlope1_x5.TabIndex = 6
        '
        'Label020_x6
        '
        Label020_x6.BackColor = System.Drawing.SystemColors.Control
        Label020_x6.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Label020_x6.Location = New System.Drawing.Point(18, 131)
        Label020_x6.Name = "Label020_x6"
        Label020_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x6.Size = New System.Drawing.Size(152, 24)
        Label020_x6.TabIndex = 26
        Label020_x6.Text = "Maximum Slope 1:"
        '
        'txtS020MaximumSlope1_x6
        '
        txtS020MaximumSlope1_x6.AcceptsReturn = True
        txtS020MaximumSlope1_x6.BackColor = System.Drawing.SystemColors.Window
        txtS020MaximumSlope1_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS020MaximumSlope1_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS020MaximumSlope1_x6.ForeColor = System.Drawing.SystemColors.WindowText
        txtS020MaximumSlope1_x6.Location = New System.Drawing.Point(178, 131)
        txtS020MaximumSlope1_x6.MaxLength = 0
        txtS020MaximumSlope1_x6.Name = "txtS020MaximumSlope1_x6"
        txtS020MaximumSlope1_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS020MaximumSlope1_x6.Size = New System.Drawing.Size(152, 21)
        txtS020MaximumSlope1_x6.TabIndex = 7
        '
        'Label020_x7
        '
        Label020_x7.BackColor = System.Drawing.SystemColors.Control
        Label020_x7.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Label020_x7.Location = New System.Drawing.Point(18, 155)
        Label020_x7.Name = "Label020_x7"
        Label020_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x7.Size = New System.Drawing.Size(152, 24)
        Label020_x7.TabIndex = 27
        Label020_x7.Text = "Cut Slope 1:"
        '
        'txtS020CutSlope1_x7
        '
        txtS020CutSlope1_x7.AcceptsReturn = True
        txtS020CutSlope1_x7.BackColor = System.Drawing.SystemColors.Window
        txtS020CutSlope1_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS020CutSlope1_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS020CutSlope1_x7.ForeColor = System.Drawing.SystemColors.WindowText
        txtS020CutSlope1_x7.Location = New System.Drawing.Point(178, 155)
        txtS020CutSlope1_x7.MaxLength = 0
        txtS020CutSlope1_x7.Name = "txtS020CutSlope1_x7"
        txtS020CutSlope1_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS020CutSlope1_x7.Size = New System.Drawing.Size(152, 21)
        txtS020CutSlope1_x7.TabIndex = 8
        '
        'Label020_x8
        '
        Label020_x8.BackColor = System.Drawing.SystemColors.Control
        Label020_x8.Cursor = System.Windows.Forms.Cursors.Default
        Label020_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label020_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Label020_x8.Location = New System.Drawing.Point(18, 179)
        Label020_x8.Name = "Label020_x8"
        Label020_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label020_x8.Size = New System.Drawing.Size(152, 24)
        Label020_x8.TabIndex = 28
        Label020_x8.Text = "Fill Slope 1:"
        '
        'txtS020FillSlope1_x8
        '
        txtS020FillSlope1_x8.AcceptsReturn = True
        txtS020FillSlope1_x8.BackColor = System.Drawing.SystemColors.Window
        txtS020FillSlope1_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS020FillSlope1_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS020FillSlope1_x8.ForeColor = System.Drawing.SystemColors.WindowText
        txtS020FillSlope1_x8.Location = New System.Drawing.Point(178, 179)
        txtS020FillSlope1_x8.MaxLength = 0
        txtS020FillSlope1_x8.Name = "txtS020FillSlope1_x8"
        txtS020FillSlope1_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS020FillSlope1_x8.Size = New System.Drawing.Size(152, 21)
        ' The last box closes the sequence at index 9; an input added after it can take 10, which
        ' no label uses.
        txtS020FillSlope1_x8.TabIndex = 9
        ' Passing False resumes without forcing an immediate layout pass; the PerformLayout call
        ' that follows then runs one pass covering every change made while suspended.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The images do not change any size or position, so setting them after ResumeLayout needs
        ' no new layout pass. Both buttons share My.Resources.pointer, and Center draws it
        ' unscaled in the middle of the 22-pixel square.
        cmd020StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd020StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        cmd020EndChainage_x2.BackgroundImage = My.Resources.pointer
        cmd020EndChainage_x2.BackgroundImageLayout = ImageLayout.Center
        ' Handlers are attached last, once every control is configured, so the setup above raises
        ' no dataEditE; the host only hears changes made after it subscribes to this object's
        ' events.
        AddHandler txtD020StartChainage_x1.TextChanged, AddressOf dataEdit
        ' The start button's Click goes through buttonStartclicked, which raises buttonclick with
        ' the start box; the end button below follows the same path with the end box.
        AddHandler cmd020StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD020EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd020EndChainage_x2.Click, AddressOf buttonEndclicked

        ' These six boxes have no button, so TextChanged into dataEdit is their only event path.
        AddHandler txtS020LeftWidth_x3.TextChanged, AddressOf dataEdit
        AddHandler txtS020RightWidth_x4.TextChanged, AddressOf dataEdit
        AddHandler txtS020MinimumSlope1_x5.TextChanged, AddressOf dataEdit
        AddHandler txtS020MaximumSlope1_x6.TextChanged, AddressOf dataEdit
        AddHandler txtS020CutSlope1_x7.TextChanged, AddressOf dataEdit
        AddHandler txtS020FillSlope1_x8.TextChanged, AddressOf dataEdit


    End Sub

    ''' <summary>
    ''' Public, so a host can reach the panel and the controls below directly; the controls' events
    ''' are wired with AddHandler in New rather than Handles clauses.
    ''' </summary>
    Public WithEvents Panel1 As Panel

    ''' <summary>
    ''' Each control field below is assigned once in New and stays public, so a host reads and sets
    ''' entered values by touching the text boxes themselves.
    ''' </summary>
    Public WithEvents Label020_x1 As Label

    Public WithEvents txtD020StartChainage_x1 As TextBox

    Public WithEvents cmd020StartChainage_x1 As Button

    Public WithEvents Label020_x2 As Label

    Public WithEvents txtD020EndChainage_x2 As TextBox

    Public WithEvents cmd020EndChainage_x2 As Button

    Public WithEvents Label020_x3 As Label

    Public WithEvents txtS020LeftWidth_x3 As TextBox

    Public WithEvents Label020_x4 As Label

    Public WithEvents txtS020RightWidth_x4 As TextBox

    Public WithEvents Label020_x5 As Label

    Public WithEvents txtS020MinimumSlope1_x5 As TextBox

    Public WithEvents Label020_x6 As Label

    Public WithEvents txtS020MaximumSlope1_x6 As TextBox

    Public WithEvents Label020_x7 As Label

    Public WithEvents txtS020CutSlope1_x7 As TextBox

    Public WithEvents Label020_x8 As Label

    Public WithEvents txtS020FillSlope1_x8 As TextBox

    ''' <summary>
    ''' Required by IEditor2; the body is empty, so by Visual Basic rules it returns the Double
    ''' default of 0 to every caller.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Lets the host read or replace the identifier first given as classID; inside this class only
    ''' the getter reads _Fid.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Set(value As String)
            _Fid = value
        End Set
        Get
            Return _Fid
        End Get
    End Property
End Class

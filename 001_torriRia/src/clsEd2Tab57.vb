Imports modUI
Imports drainage1
Imports rallavioPropertyPanel

''' <summary>
''' Lays out ten inputs, eight labels and two pick buttons on a panel the caller supplies, and
''' reports activity through the two IEditor2 events: dataEditE when any input changes and
''' buttonclick when a pick button is pressed. After the defaults are set, no input value is read or
''' written here; callers reach the values through the public control fields.
''' </summary>
Public Class clsEd2Tab57
    Implements IEditor2

    ''' <summary>
    ''' Backing store for fid. It is set from classID at the start of the constructor and otherwise
    ''' changes only through the fid setter; nothing else in the class reads it.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' Raised with no arguments for an edit to any of the ten input controls, so a listener cannot
    ''' tell which field changed. TextChanged, SelectedIndexChanged and CheckedChanged also fire for
    ''' changes made from code, so loading values into the fields raises this too.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    Public WithEvents Panel1 As Panel
    ''' <summary>
    ''' Each control field is Public and declared WithEvents, yet no method here has a Handles
    ''' clause; all wiring is done with AddHandler at the end of New, so a Handles clause added
    ''' later would run in addition to those handlers.
    ''' </summary>
    Public WithEvents txtd057EndGradeAdjust As TextBox
    Public WithEvents txtd057StartGradeAdjust As TextBox
    Public WithEvents cbo057OptionalAlign As ComboBox
    Public WithEvents cbo057Code2 As ComboBox
    Public WithEvents cbo057Code1 As ComboBox
    Public WithEvents cbo057AdjustCodeInside As ComboBox
    Public WithEvents Label15 As Label
    Public WithEvents Label16 As Label
    Public WithEvents Label17 As Label
    Public WithEvents Label18 As Label
    Public WithEvents Label19 As Label
    Public WithEvents Label20 As Label
    Public WithEvents Label21 As Label
    ''' <summary>
    ''' The start and end chainage fields each sit beside a pick button at x=326 on the same row,
    ''' and they are the only text boxes that buttonclick ever passes out.
    ''' </summary>
    Public WithEvents txtD057StartChainage_x1 As TextBox
    Public WithEvents cmd057StartChainage_x1 As Button
    Public WithEvents Label22 As Label
    Public WithEvents txtD057EndChainage_x2 As TextBox
    Public WithEvents cmd057EndChainage_x2 As Button
    ''' <summary>
    ''' The two check boxes are the only inputs reported through CheckedChanged. Checked is never
    ''' set in this class, so both start unchecked.
    ''' </summary>
    Public WithEvents chk057CreateChainageatStart_x5 As CheckBox
    Public WithEvents chk057CreateChainageatEnd_x6 As CheckBox
    ''' <summary>
    ''' Raised when a chainage pick button is clicked, carrying the text box the picked value
    ''' belongs in. The start button always passes txtD057StartChainage_x1 and the end button
    ''' txtD057EndChainage_x2. The button Tag strings are not read in this class.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Attached to the start button's Click in New and public through IEditor2, so a caller can
    ''' also trigger the same pick request from code without a click. RaiseEvent has no effect when
    ''' no listener is attached, so calling this before anyone subscribes does nothing.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD057StartChainage_x1)
    End Sub
    ''' <summary>
    ''' The end counterpart of buttonStartclicked; the only difference is the text box passed,
    ''' txtD057EndChainage_x2, which is how a listener knows which chainage field to fill.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD057EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Shared target of the ten TextChanged, SelectedIndexChanged and CheckedChanged subscriptions
    ''' made in New. It takes no parameters, so the sender and event arguments are dropped before
    ''' dataEditE is raised.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Builds the controls on the caller's panel rather than on a panel of its own. The panel's
    ''' location, size, font, padding, name, tab index and back colour are overwritten to suit the
    ''' layout below. classID becomes the initial fid.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)

        ' The id is kept exactly as given; an empty or Nothing classID is stored without any
        ' check.
        _Fid = classID
        ' All twenty controls are created before any is added or configured, because the
        ' Controls.Add calls and property blocks below refer to every one of them.
        Me.txtd057EndGradeAdjust = New System.Windows.Forms.TextBox()
        Me.txtd057StartGradeAdjust = New System.Windows.Forms.TextBox()
        Me.cbo057OptionalAlign = New System.Windows.Forms.ComboBox()
        Me.cbo057Code2 = New System.Windows.Forms.ComboBox()
        Me.cbo057Code1 = New System.Windows.Forms.ComboBox()
        Me.cbo057AdjustCodeInside = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtD057StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd057StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtD057EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd057EndChainage_x2 = New System.Windows.Forms.Button()
        Me.chk057CreateChainageatStart_x5 = New System.Windows.Forms.CheckBox()
        Me.chk057CreateChainageatEnd_x6 = New System.Windows.Forms.CheckBox()
        ' Layout is suspended while the twenty controls are added and placed. ResumeLayout(False)
        ' followed by PerformLayout then gives a single layout pass instead of one per change.
        Panel1.SuspendLayout()
        ' With AutoScroll on, scroll bars appear only when controls reach past the panel's client
        ' area. The farthest right edge here is cbo057OptionalAlign at 168+220=388 and the lowest
        ' is the check-box row at 247+24=271, both inside 456 by 322, so bars show only if the
        ' panel is made smaller.
        Panel1.AutoScroll = True
        Panel1.BackColor = System.Drawing.SystemColors.Control
        ' Controls.Add appends to the caller's panel without removing what is already there, and
        ' the panel then owns these controls, so disposing the panel disposes them too. Building
        ' this class twice on one panel would stack two identical sets of controls at the same
        ' positions.
        Panel1.Controls.Add(Me.txtd057EndGradeAdjust)
        Panel1.Controls.Add(Me.txtd057StartGradeAdjust)
        Panel1.Controls.Add(Me.cbo057OptionalAlign)
        Panel1.Controls.Add(Me.cbo057Code2)
        Panel1.Controls.Add(Me.cbo057Code1)
        Panel1.Controls.Add(Me.cbo057AdjustCodeInside)
        Panel1.Controls.Add(Me.Label15)
        Panel1.Controls.Add(Me.Label16)
        Panel1.Controls.Add(Me.Label17)
        Panel1.Controls.Add(Me.Label18)
        Panel1.Controls.Add(Me.Label19)
        Panel1.Controls.Add(Me.Label20)
        Panel1.Controls.Add(Me.Label21)
        Panel1.Controls.Add(Me.txtD057StartChainage_x1)
        Panel1.Controls.Add(Me.cmd057StartChainage_x1)
        Panel1.Controls.Add(Me.Label22)
        Panel1.Controls.Add(Me.txtD057EndChainage_x2)
        Panel1.Controls.Add(Me.cmd057EndChainage_x2)
        Panel1.Controls.Add(Me.chk057CreateChainageatStart_x5)
        Panel1.Controls.Add(Me.chk057CreateChainageatEnd_x6)
        ' The four combo boxes set no Font of their own, so they take this Tahoma 8.25 point font
        ' from the panel as an ambient property; every other child sets the same font explicitly.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Location is relative to the panel's own parent, so this moves the caller's panel to (44,
        ' 57) within whatever container holds it.
        Panel1.Location = New System.Drawing.Point(44, 57)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(456, 322)
        ' This TabIndex orders the panel among its own siblings in the parent, separately from the
        ' indices 0 to 37 used by the controls inside it.
        Panel1.TabIndex = 3
        'txtd057EndGradeAdjust
        Me.txtd057EndGradeAdjust.AcceptsReturn = True
        Me.txtd057EndGradeAdjust.BackColor = System.Drawing.SystemColors.Window
        Me.txtd057EndGradeAdjust.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtd057EndGradeAdjust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtd057EndGradeAdjust.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtd057EndGradeAdjust.Location = New System.Drawing.Point(168, 217)
        ' A MaxLength of 0 removes the length limit on the TextBox; the same applies to the other
        ' three text fields.
        Me.txtd057EndGradeAdjust.MaxLength = 0
        ' Each Name matches its field name, so a caller can also find a control in the panel's
        ' Controls collection by that key.
        Me.txtd057EndGradeAdjust.Name = "txtd057EndGradeAdjust"
        ' RightToLeft is an ambient property; fixing it at No keeps this field left to right even
        ' if a containing control is set to Yes. The other text boxes, labels, buttons and check
        ' boxes set it the same way, while the combo boxes do not and follow the panel.
        Me.txtd057EndGradeAdjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtd057EndGradeAdjust.Size = New System.Drawing.Size(152, 21)
        Me.txtd057EndGradeAdjust.TabIndex = 37
        ' Both grade adjustments start at "0.0", and the label beside each marks the value as a
        ' percentage.
        Me.txtd057EndGradeAdjust.Text = "0.0"
        'txtd057StartGradeAdjust
        Me.txtd057StartGradeAdjust.AcceptsReturn = True
        Me.txtd057StartGradeAdjust.BackColor = System.Drawing.SystemColors.Window
        Me.txtd057StartGradeAdjust.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtd057StartGradeAdjust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtd057StartGradeAdjust.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtd057StartGradeAdjust.Location = New System.Drawing.Point(168, 189)
        Me.txtd057StartGradeAdjust.MaxLength = 0
        Me.txtd057StartGradeAdjust.Name = "txtd057StartGradeAdjust"
        Me.txtd057StartGradeAdjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtd057StartGradeAdjust.Size = New System.Drawing.Size(152, 21)
        Me.txtd057StartGradeAdjust.TabIndex = 36
        Me.txtd057StartGradeAdjust.Text = "0.0"
        'cbo057OptionalAlign
        Me.cbo057OptionalAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The DropDownList style set just above limits each list to its own items, with no typing.
        ' No items are added in this class, so each list starts with SelectedIndex -1, and
        ' SelectedIndexChanged, hence dataEditE, fires only once the index is changed, by the user
        ' or from code.
        Me.cbo057OptionalAlign.FormattingEnabled = True
        ' Inputs share a column at x=168 and labels a column at x=8. The combo rows sit at y=64,
        ' 96, 127 and 158, roughly 31 pixels apart, and the grade fields follow at 189 and 217.
        Me.cbo057OptionalAlign.Location = New System.Drawing.Point(168, 158)
        Me.cbo057OptionalAlign.Name = "cbo057OptionalAlign"
        Me.cbo057OptionalAlign.Size = New System.Drawing.Size(220, 24)
        Me.cbo057OptionalAlign.TabIndex = 35
        'cbo057Code2
        Me.cbo057Code2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo057Code2.FormattingEnabled = True
        Me.cbo057Code2.Location = New System.Drawing.Point(168, 127)
        Me.cbo057Code2.Name = "cbo057Code2"
        Me.cbo057Code2.Size = New System.Drawing.Size(121, 24)
        Me.cbo057Code2.TabIndex = 34
        'cbo057Code1
        Me.cbo057Code1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo057Code1.FormattingEnabled = True
        Me.cbo057Code1.Location = New System.Drawing.Point(168, 96)
        Me.cbo057Code1.Name = "cbo057Code1"
        Me.cbo057Code1.Size = New System.Drawing.Size(121, 24)
        Me.cbo057Code1.TabIndex = 33
        'cbo057AdjustCodeInside
        Me.cbo057AdjustCodeInside.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo057AdjustCodeInside.FormattingEnabled = True
        Me.cbo057AdjustCodeInside.Location = New System.Drawing.Point(168, 64)
        Me.cbo057AdjustCodeInside.Name = "cbo057AdjustCodeInside"
        Me.cbo057AdjustCodeInside.Size = New System.Drawing.Size(121, 24)
        Me.cbo057AdjustCodeInside.TabIndex = 32
        'Label15
        Me.Label15.AutoSize = True
        ' AutoSize, set just above for Label15 and also for Label16 to Label20, makes each of
        ' these labels take its width from its text, so the Size values given for them are
        ' replaced by the measured size.
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        ' Each label sits a few pixels below the top of its field so the text lines up visually.
        ' Label15 at y=221 against its text box at 217 is 4 pixels down, while Label17 at 164
        ' against its combo box at 158 is 6 down, matching the taller combo row.
        Me.Label15.Location = New System.Drawing.Point(8, 221)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(129, 13)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "End Grade Adjustment %"
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(8, 193)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(135, 13)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Start Grade Adjustment %"
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(8, 164)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(148, 13)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Optional Alignment for Offset"
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(8, 133)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(54, 13)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "to Code 2"
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(8, 102)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(125, 13)
        Me.Label19.TabIndex = 27
        Me.Label19.Text = "Apply Slope from Code 1"
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(8, 70)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(75, 13)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "Apply at Code"
        'Label21
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(8, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(152, 23)
        Me.Label21.TabIndex = 20
        ' The caption is fetched through modPublics.zdat.variableItems.returnString with a number
        ' and the English caption, and its result is used as is. modPublics.zdat and its
        ' variableItems must already refer to objects when the tab is built, or this line throws a
        ' NullReferenceException from the constructor.
        Me.Label21.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        'txtD057StartChainage_x1
        Me.txtD057StartChainage_x1.AcceptsReturn = True
        Me.txtD057StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD057StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD057StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD057StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD057StartChainage_x1.Location = New System.Drawing.Point(168, 8)
        Me.txtD057StartChainage_x1.MaxLength = 0
        Me.txtD057StartChainage_x1.Name = "txtD057StartChainage_x1"
        Me.txtD057StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD057StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Tab order follows TabIndex, not position. The chainage fields and buttons (0 to 3) come
        ' first, then the two check boxes (6 and 7), then the code lists and grade fields (32 to
        ' 37), even though the check boxes sit lowest on the panel.
        Me.txtD057StartChainage_x1.TabIndex = 0
        ' Both chainage fields start with this same text, set before any handler is attached; it
        ' is held as a plain string, and nothing in this class parses it.
        Me.txtD057StartChainage_x1.Text = "|||Y"
        'cmd057StartChainage_x1
        Me.cmd057StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd057StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd057StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd057StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd057StartChainage_x1.Location = New System.Drawing.Point(326, 7)
        Me.cmd057StartChainage_x1.Name = "cmd057StartChainage_x1"
        Me.cmd057StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd057StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd057StartChainage_x1.TabIndex = 1
        Me.cmd057StartChainage_x1.Tag = "pointer.bmp|txtD001StartChainage_x1"
        ' UseVisualStyleBackColor False makes the button paint with its BackColor, Control,
        ' instead of the background the visual style would supply.
        Me.cmd057StartChainage_x1.UseVisualStyleBackColor = False
        'Label22
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(8, 37)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(152, 23)
        Me.Label22.TabIndex = 25
        ' Same lookup as Label21 with a different number, so the same requirement on
        ' modPublics.zdat holds here.
        Me.Label22.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        'txtD057EndChainage_x2
        Me.txtD057EndChainage_x2.AcceptsReturn = True
        Me.txtD057EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD057EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD057EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD057EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD057EndChainage_x2.Location = New System.Drawing.Point(168, 36)
        Me.txtD057EndChainage_x2.MaxLength = 0
        Me.txtD057EndChainage_x2.Name = "txtD057EndChainage_x2"
        Me.txtD057EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD057EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD057EndChainage_x2.TabIndex = 2
        Me.txtD057EndChainage_x2.Text = "|||Y"
        'cmd057EndChainage_x2
        Me.cmd057EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd057EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd057EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd057EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd057EndChainage_x2.Location = New System.Drawing.Point(326, 35)
        Me.cmd057EndChainage_x2.Name = "cmd057EndChainage_x2"
        Me.cmd057EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd057EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd057EndChainage_x2.TabIndex = 3
        Me.cmd057EndChainage_x2.Tag = "pointer.bmp|txtD001EndChainage_x2"
        Me.cmd057EndChainage_x2.UseVisualStyleBackColor = False
        'chk057CreateChainageatStart_x5
        Me.chk057CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatStart_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The two check boxes share the row at y=247. The start box spans x=11 to 163 and the end
        ' box starts at 196, so their 152-pixel widths leave a 33-pixel gap.
        Me.chk057CreateChainageatStart_x5.Location = New System.Drawing.Point(11, 247)
        Me.chk057CreateChainageatStart_x5.Name = "chk057CreateChainageatStart_x5"
        Me.chk057CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatStart_x5.TabIndex = 6
        Me.chk057CreateChainageatStart_x5.Text = "Create Chainage at Start"
        Me.chk057CreateChainageatStart_x5.UseVisualStyleBackColor = False
        'chk057CreateChainageatEnd_x6
        Me.chk057CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatEnd_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk057CreateChainageatEnd_x6.Location = New System.Drawing.Point(196, 247)
        Me.chk057CreateChainageatEnd_x6.Name = "chk057CreateChainageatEnd_x6"
        Me.chk057CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatEnd_x6.TabIndex = 7
        Me.chk057CreateChainageatEnd_x6.Text = "Create Chainage at End"
        Me.chk057CreateChainageatEnd_x6.UseVisualStyleBackColor = False
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' The pick buttons have no Text, so the centred pointer image is their only visible
        ' content.
        Me.cmd057StartChainage_x1.BackgroundImage = My.Resources.pointer
        Me.cmd057StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' The images are assigned after layout has resumed. BackgroundImage does not resize a
        ' button, so both buttons keep the 22 by 22 size set above whatever the bitmap's size.
        Me.cmd057EndChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd057EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Handlers are attached only after every default Text and Checked value is set, so
        ' building the tab raises no dataEditE. Moving these lines above the property blocks would
        ' fire it once for each default text.
        AddHandler txtd057EndGradeAdjust.TextChanged, AddressOf dataEdit
        AddHandler txtd057StartGradeAdjust.TextChanged, AddressOf dataEdit
        AddHandler cbo057OptionalAlign.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo057Code2.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo057Code1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo057AdjustCodeInside.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD057StartChainage_x1.TextChanged, AddressOf dataEdit
        ' buttonStartclicked and buttonEndclicked take no parameters yet are attached to Click;
        ' Visual Basic relaxed delegate conversion allows this. The sender is dropped, so the
        ' target field depends only on which method runs.
        AddHandler cmd057StartChainage_x1.Click, AddressOf buttonStartclicked
        ' The AddHandler calls alternate between text boxes and buttons, but their order does not
        ' matter: each event has one subscriber here, and none fires while they are being
        ' attached.
        AddHandler txtD057EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd057EndChainage_x2.Click, AddressOf buttonEndclicked
        ' Each click on a check box toggles Checked and raises CheckedChanged once, so every
        ' toggle produces exactly one dataEditE.
        AddHandler chk057CreateChainageatStart_x5.CheckedChanged, AddressOf dataEdit
        AddHandler chk057CreateChainageatEnd_x6.CheckedChanged, AddressOf dataEdit
    End Sub

    ''' <summary>
    ''' No value is assigned, so this always returns 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Starts as the classID passed to the constructor; setting it replaces only that stored value.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            ' Setting fid only replaces the stored string. It raises neither event and touches no
            ' control, so a dataEditE listener is not told about the change.
            _Fid = value
        End Set
    End Property

End Class

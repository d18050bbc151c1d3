' Builds a data-entry page of labelled fields inside a panel supplied by the caller and reports
' user activity to the host through events. The constructor creates the controls, places them on
' that panel with fixed coordinates and tab indexes, and only then attaches their events to small
' forwarding methods. Every text, selection or check change ends in the argument-less dataEditE
' event. The two chainage pick buttons raise buttonclick with the text box beside them, and the
' two colour buttons raise buttonColour with the pressed button. Apart from the fid string, the
' class holds no field values; the host reads and writes them through the public control fields.
Imports System.Windows.Forms

''' <summary>
''' Of the members here, dataEditE, buttonclick, buttonStartclicked, buttonEndclicked, dataEdit,
''' Editor2Dummy and fid implement IEditor2. buttonColour, buttonLowerColour and buttonUpperColour
''' do not, so code that sees this object only as IEditor2 cannot subscribe to the colour event. It
''' must hold a clsEd2Tab31 reference for that.
''' </summary>
Public Class clsEd2Tab31
    Implements torriRia.IEditor2

    ''' <summary>
    ''' Holds the identifier passed to the constructor as classID, exposed unchanged through the fid
    ''' property. Nothing in this class reads it for its own work.
    ''' </summary>
    Private _Fid As String

    Public WithEvents Panel1 As Panel

    ''' <summary>
    ''' The numeric suffix pairs each label with the input on the same row, so Label029_x4 captions
    ''' txtD029StartChainage_x4 and cmd029StartChainage_x4. Fields are public so the host can fill
    ''' and read values directly. Although declared WithEvents, none of them has a Handles clause;
    ''' their events are wired with AddHandler at the end of the constructor.
    ''' </summary>
    Public WithEvents Label029_x1 As Label
    Public WithEvents txtS029Name_x1 As TextBox
    Public WithEvents Label029_x2 As Label
    Public WithEvents cbo029SurfaceName_x2 As ComboBox
    Public WithEvents Label029_x3 As Label
    Public WithEvents cbo029Alignment_x3 As ComboBox
    Public WithEvents Label029_x4 As Label
    Public WithEvents txtD029StartChainage_x4 As TextBox
    Public WithEvents cmd029StartChainage_x4 As Button
    Public WithEvents Label029_x5 As Label
    Public WithEvents txtD029EndChainage_x5 As TextBox
    Public WithEvents cmd029EndChainage_x5 As Button
    ''' <summary>
    ''' Row 6 has no separate label field because the check box carries its own caption text. The
    ''' same applies to rows 13 and 14 below.
    ''' </summary>
    Public WithEvents chk029UseMainRoadChainages_x6 As CheckBox
    Public WithEvents Label029_x7 As Label
    Public WithEvents txtD029Offset_x7 As TextBox
    Public WithEvents Label029_x8 As Label
    Public WithEvents txtD029LevelAdjustment_x8 As TextBox
    Public WithEvents Label029_x9 As Label
    Public WithEvents txtD029LowerCrossfall_x9 As TextBox
    Public WithEvents Label029_x10 As Label
    Public WithEvents txtD029UpperCrossfall_x10 As TextBox
    Public WithEvents Label029_x11 As Label
    Public WithEvents cmd029LowerColour_x11 As Button
    Public WithEvents Label029_x12 As Label
    Public WithEvents cmd029UpperColour_x12 As Button
    Public WithEvents chk029Selectable_x13 As CheckBox
    Public WithEvents chk029DisplayonCrossSection_x14 As CheckBox
    Public WithEvents Label029_x15 As Label
    Public WithEvents cbo029LowerActive_x15 As ComboBox
    Public WithEvents Label029_x16 As Label
    Public WithEvents cbo029UpperActive_x16 As ComboBox

    ''' <summary>
    ''' Raised with no arguments for any change in any wired input, so a listener learns that
    ''' something changed but not which control or what value. It must read the public fields itself
    ''' if it needs details.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the text box that sits beside the pressed pick button. This lets one listener serve
    ''' both chainage rows by writing into whichever box it is handed.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Carries the colour button itself rather than a text box, because the colour rows have no
    ''' text field and the button is the only control on them the listener can work with.
    ''' </summary>
    Public Event buttonColour(button As System.Windows.Forms.Button)

    ''' <summary>
    ''' Attached to the start pick button's Click event in the constructor. It forwards the start
    ''' chainage text box, not the button, through buttonclick.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD029StartChainage_x4)
    End Sub

    ''' <summary>
    ''' Counterpart of buttonStartclicked for the end row. It hands over txtD029EndChainage_x5 so
    ''' the listener targets the second chainage box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD029EndChainage_x5)
    End Sub

    ''' <summary>
    ''' Common sink for TextChanged, SelectedIndexChanged and CheckedChanged of the input controls.
    ''' Because it is also an IEditor2 member, the host can call it directly to raise dataEditE as
    ''' if the user had edited a field.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Clicking a colour button does not raise dataEditE here. Any change of colour must be
    ''' reported by whoever handles buttonColour.
    ''' </summary>
    Public Sub buttonLowerColour()
        RaiseEvent buttonColour(cmd029LowerColour_x11)
    End Sub

    Public Sub buttonUpperColour()
        RaiseEvent buttonColour(cmd029UpperColour_x12)
    End Sub

    ''' <summary>
    ''' Inside this constructor the name Panel1 refers to the parameter, which hides the field of
    ''' the same name, so every Controls.Add and every panel property below acts on the caller's
    ''' panel. Steps run in a required order: create controls, lay them out under suspended layout,
    ''' resume layout, then attach handlers. That last position keeps initial values such as checked
    ''' boxes from raising dataEditE during construction.
    ''' </summary>
    Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        ' Stored before any control exists, so fid already returns this value even if later setup
        ' throws.
        _Fid = classID


        'Code Added

        ' This method is used to generate the object and also to set the object
        ' tab order.

        ' Create object
        Me.Label029_x1 = New System.Windows.Forms.Label
        Me.txtS029Name_x1 = New System.Windows.Forms.TextBox
        Me.Label029_x2 = New System.Windows.Forms.Label
        Me.cbo029SurfaceName_x2 = New System.Windows.Forms.ComboBox
        Me.Label029_x3 = New System.Windows.Forms.Label
        Me.cbo029Alignment_x3 = New System.Windows.Forms.ComboBox
        Me.Label029_x4 = New System.Windows.Forms.Label
        Me.txtD029StartChainage_x4 = New System.Windows.Forms.TextBox
        Me.cmd029StartChainage_x4 = New System.Windows.Forms.Button
        Me.Label029_x5 = New System.Windows.Forms.Label
        Me.txtD029EndChainage_x5 = New System.Windows.Forms.TextBox
        Me.cmd029EndChainage_x5 = New System.Windows.Forms.Button
        Me.chk029UseMainRoadChainages_x6 = New System.Windows.Forms.CheckBox
        Me.Label029_x7 = New System.Windows.Forms.Label
        Me.txtD029Offset_x7 = New System.Windows.Forms.TextBox
        Me.Label029_x8 = New System.Windows.Forms.Label
        Me.txtD029LevelAdjustment_x8 = New System.Windows.Forms.TextBox
        Me.Label029_x9 = New System.Windows.Forms.Label
        Me.txtD029LowerCrossfall_x9 = New System.Windows.Forms.TextBox
        Me.Label029_x10 = New System.Windows.Forms.Label
        Me.txtD029UpperCrossfall_x10 = New System.Windows.Forms.TextBox
        Me.Label029_x11 = New System.Windows.Forms.Label
        Me.cmd029LowerColour_x11 = New System.Windows.Forms.Button
        Me.Label029_x12 = New System.Windows.Forms.Label
        Me.cmd029UpperColour_x12 = New System.Windows.Forms.Button
        Me.chk029Selectable_x13 = New System.Windows.Forms.CheckBox
        Me.chk029DisplayonCrossSection_x14 = New System.Windows.Forms.CheckBox
        Me.Label029_x15 = New System.Windows.Forms.Label
        Me.cbo029LowerActive_x15 = New System.Windows.Forms.ComboBox
        Me.Label029_x16 = New System.Windows.Forms.Label
        Me.cbo029UpperActive_x16 = New System.Windows.Forms.ComboBox


        ' Suspending layout stops the panel from recalculating positions for each of the many Add
        ' calls and property changes that follow. It is balanced by ResumeLayout at the end of the
        ' setup block; an early exit between the two would leave the panel suspended.
        Panel1.SuspendLayout()
        'Panel1
        Panel1.AutoScroll = True
        ' The Add order fixes the controls' z-order and their order in the Controls collection
        ' only. Keyboard tab order comes from the TabIndex values assigned further down, so
        ' reordering these calls does not change tabbing.
        Panel1.Controls.Add(Me.Label029_x1)
        Panel1.Controls.Add(Me.txtS029Name_x1)
        Panel1.Controls.Add(Me.Label029_x2)
        Panel1.Controls.Add(Me.cbo029SurfaceName_x2)
        Panel1.Controls.Add(Me.Label029_x3)
        Panel1.Controls.Add(Me.cbo029Alignment_x3)
        Panel1.Controls.Add(Me.Label029_x4)
        Panel1.Controls.Add(Me.txtD029StartChainage_x4)
        Panel1.Controls.Add(Me.cmd029StartChainage_x4)
        Panel1.Controls.Add(Me.Label029_x5)
        Panel1.Controls.Add(Me.txtD029EndChainage_x5)
        Panel1.Controls.Add(Me.cmd029EndChainage_x5)
        Panel1.Controls.Add(Me.chk029UseMainRoadChainages_x6)
        Panel1.Controls.Add(Me.Label029_x7)
        Panel1.Controls.Add(Me.txtD029Offset_x7)
        Panel1.Controls.Add(Me.Label029_x8)
        Panel1.Controls.Add(Me.txtD029LevelAdjustment_x8)
        Panel1.Controls.Add(Me.Label029_x9)
        Panel1.Controls.Add(Me.txtD029LowerCrossfall_x9)
        Panel1.Controls.Add(Me.Label029_x10)
        Panel1.Controls.Add(Me.txtD029UpperCrossfall_x10)
        Panel1.Controls.Add(Me.Label029_x11)
        Panel1.Controls.Add(Me.cmd029LowerColour_x11)
        Panel1.Controls.Add(Me.Label029_x12)
        Panel1.Controls.Add(Me.cmd029UpperColour_x12)
        Panel1.Controls.Add(Me.chk029Selectable_x13)
        Panel1.Controls.Add(Me.chk029DisplayonCrossSection_x14)
        Panel1.Controls.Add(Me.Label029_x15)
        Panel1.Controls.Add(Me.cbo029LowerActive_x15)
        Panel1.Controls.Add(Me.Label029_x16)
        Panel1.Controls.Add(Me.cbo029UpperActive_x16)
        ' The panel font is set here, but every child control below also gets its own Tahoma 8.25
        ' point font. Changing only this line therefore would not restyle the fields.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' These assignments overwrite position, name, padding, size and tab index on whatever
        ' panel the caller supplied. Any values the host set before construction are lost.
        Panel1.Location = New System.Drawing.Point(39, 36)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' The rows are sized to fit. The lowest control, the Upper Active list, starts at y 376
        ' with height 21, so it ends at y 397, inside the 413 pixel height. AutoScroll, set above,
        ' adds scroll bars only if content grows beyond the panel.
        Panel1.Size = New System.Drawing.Size(470, 413)
        Panel1.TabIndex = 1

        '_Label029_1
        Me.Label029_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' All labels share one column: x 18 and width 152, so each ends at x 170. Every input
        ' starts at x 178, leaving an 8 pixel gap. New rows should keep these two x values to stay
        ' aligned.
        Me.Label029_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label029_x1.Name = "Label029_x1"
        Me.Label029_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels take tab indexes like inputs, but a Label never receives focus, so only the input
        ' numbers decide tabbing. Starting here, the name box (19) comes first, then the surface
        ' list (20) and the alignment list (22).
        Me.Label029_x1.TabIndex = 18
        ' Unlike the two chainage labels, this caption is a fixed literal.
        Me.Label029_x1.Text = "Name"
        'txtS029Name_x1
        Me.txtS029Name_x1.AcceptsReturn = True
        Me.txtS029Name_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtS029Name_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS029Name_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS029Name_x1.ForeColor = System.Drawing.SystemColors.WindowText
        ' Text boxes are 192 wide from x 178, so they end at x 370. That leaves room for the 22
        ' pixel pick buttons placed at x 376 on the chainage rows.
        Me.txtS029Name_x1.Location = New System.Drawing.Point(178, 11)
        Me.txtS029Name_x1.MaxLength = 0

        Me.txtS029Name_x1.Name = "txtS029Name_x1"
        Me.txtS029Name_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS029Name_x1.Size = New System.Drawing.Size(192, 21)
        Me.txtS029Name_x1.TabIndex = 19

        '_Label029_2
        Me.Label029_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label029_x2.Name = "Label029_x2"
        Me.Label029_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x2.TabIndex = 21
        Me.Label029_x2.Text = "Surface Name"
        'cbo029SurfaceName_x2
        Me.cbo029SurfaceName_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo029SurfaceName_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo029SurfaceName_x2.Name = "cbo029SurfaceName_x2"
        ' Width 220 from x 178 ends at x 398, the same right edge as the pick buttons (376 + 22).
        ' Lists without a button on their row therefore line up with the button column.
        Me.cbo029SurfaceName_x2.Size = New System.Drawing.Size(220, 21)
        Me.cbo029SurfaceName_x2.TabIndex = 20
        'Label029_x3
        Me.Label029_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label029_x3.Name = "Label029_x3"
        Me.Label029_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x3.TabIndex = 23
        Me.Label029_x3.Text = "Alignment"
        'cbo029Alignment_x3
        Me.cbo029Alignment_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The open list is 290 wide against a 220-wide closed box, so longer entries show in full
        ' when the user drops the list.
        Me.cbo029Alignment_x3.DropDownWidth = 290
        Me.cbo029Alignment_x3.Location = New System.Drawing.Point(178, 62)
        Me.cbo029Alignment_x3.Name = "cbo029Alignment_x3"
        Me.cbo029Alignment_x3.Size = New System.Drawing.Size(220, 21)
        Me.cbo029Alignment_x3.TabIndex = 22
        'Label029_x4
        Me.Label029_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label029_x4.Name = "Label029_x4"
        Me.Label029_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x4.TabIndex = 25
        ' This caption is obtained from a call given an index and a default text, rather than set
        ' as a plain literal. Its result decides what the user sees on this row.
        Me.Label029_x4.Text = zdat.variableItems.returnString(85, "Start Chainage")


        '_txtD029_4
        Me.txtD029StartChainage_x4.AcceptsReturn = True
        Me.txtD029StartChainage_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtD029StartChainage_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD029StartChainage_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD029StartChainage_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD029StartChainage_x4.Location = New System.Drawing.Point(178, 89)
        Me.txtD029StartChainage_x4.MaxLength = 0

        Me.txtD029StartChainage_x4.Name = "txtD029StartChainage_x4"
        Me.txtD029StartChainage_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD029StartChainage_x4.Size = New System.Drawing.Size(192, 21)
        ' Tab order here does not follow the screen rows. The start text box is 24, the end text
        ' box 26, the start pick button 27 and the end pick button 31. Pressing Tab from the start
        ' box goes to the end box first and reaches the start button only afterwards.
        Me.txtD029StartChainage_x4.TabIndex = 24

        '_cmd029_4
        Me.cmd029StartChainage_x4.BackColor = System.Drawing.SystemColors.Control
        Me.cmd029StartChainage_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd029StartChainage_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd029StartChainage_x4.ForeColor = System.Drawing.SystemColors.ControlText
        ' x 376 is 6 pixels past the text box's right edge (178 + 192 = 370). y 87 is 2 above the
        ' box's y 89, which roughly centres the 22 pixel button on the 21 pixel box.
        Me.cmd029StartChainage_x4.Location = New System.Drawing.Point(376, 87)
        Me.cmd029StartChainage_x4.Name = "cmd029StartChainage_x4"
        Me.cmd029StartChainage_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The button is square and has no Text. Its only visible content is the background image
        ' set at the end of the constructor.
        Me.cmd029StartChainage_x4.Size = New System.Drawing.Size(22, 22)
        Me.cmd029StartChainage_x4.TabIndex = 27
        ' False makes the button draw the Control system colour set above instead of the visual
        ' style background.
        Me.cmd029StartChainage_x4.UseVisualStyleBackColor = False
        'Label029_x5
        Me.Label029_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x5.Location = New System.Drawing.Point(18, 107)
        Me.Label029_x5.Name = "Label029_x5"
        Me.Label029_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x5.TabIndex = 29
        ' Built the same way as the start chainage caption, with its own index and default text.
        Me.Label029_x5.Text = zdat.variableItems.returnString(97, "End Chainage")

        '_txtD029_5
        Me.txtD029EndChainage_x5.AcceptsReturn = True
        Me.txtD029EndChainage_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtD029EndChainage_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD029EndChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD029EndChainage_x5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD029EndChainage_x5.Location = New System.Drawing.Point(178, 113)
        Me.txtD029EndChainage_x5.MaxLength = 0

        Me.txtD029EndChainage_x5.Name = "txtD029EndChainage_x5"
        Me.txtD029EndChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD029EndChainage_x5.Size = New System.Drawing.Size(192, 21)
        Me.txtD029EndChainage_x5.TabIndex = 26

        '_cmd029_5
        Me.cmd029EndChainage_x5.BackColor = System.Drawing.SystemColors.Control
        Me.cmd029EndChainage_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd029EndChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd029EndChainage_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd029EndChainage_x5.Location = New System.Drawing.Point(376, 111)
        Me.cmd029EndChainage_x5.Name = "cmd029EndChainage_x5"
        Me.cmd029EndChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd029EndChainage_x5.Size = New System.Drawing.Size(22, 22)
        Me.cmd029EndChainage_x5.TabIndex = 31
        ' The end pick button gets tab index 31, after the offset box (30). Tabbing therefore
        ' reaches it only after leaving the chainage rows.
        Me.cmd029EndChainage_x5.UseVisualStyleBackColor = False
        'chk029UseMainRoadChainages_6
        Me.chk029UseMainRoadChainages_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk029UseMainRoadChainages_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk029UseMainRoadChainages_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk029UseMainRoadChainages_x6.ForeColor = System.Drawing.SystemColors.ControlText
        ' This check box sits at x 180, 2 pixels right of the 178 input column used by the other
        ' inputs.
        Me.chk029UseMainRoadChainages_x6.Location = New System.Drawing.Point(180, 137)
        Me.chk029UseMainRoadChainages_x6.Name = "chk029UseMainRoadChainages_x6"
        Me.chk029UseMainRoadChainages_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk029UseMainRoadChainages_x6.Size = New System.Drawing.Size(190, 24)
        Me.chk029UseMainRoadChainages_x6.TabIndex = 28
        ' The question sits in the check box's own caption, so this row needs no label in the left
        ' column.
        Me.chk029UseMainRoadChainages_x6.Text = "Use Main Road Chainages?"
        Me.chk029UseMainRoadChainages_x6.UseVisualStyleBackColor = False
        'Label029_x7
        Me.Label029_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x7.Location = New System.Drawing.Point(18, 155)
        Me.Label029_x7.Name = "Label029_x7"
        Me.Label029_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x7.TabIndex = 33
        ' The offset, level adjustment and two crossfall boxes below follow the same
        ' label-and-text-box pattern. The caption is the only difference between rows.
        Me.Label029_x7.Text = "Offset"

        '_txtD029_7
        Me.txtD029Offset_x7.AcceptsReturn = True
        Me.txtD029Offset_x7.BackColor = System.Drawing.SystemColors.Window
        Me.txtD029Offset_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD029Offset_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD029Offset_x7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD029Offset_x7.Location = New System.Drawing.Point(178, 161)
        Me.txtD029Offset_x7.MaxLength = 0

        Me.txtD029Offset_x7.Name = "txtD029Offset_x7"
        Me.txtD029Offset_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD029Offset_x7.Size = New System.Drawing.Size(192, 21)
        Me.txtD029Offset_x7.TabIndex = 30
        'Label029_x8
        Me.Label029_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x8.Location = New System.Drawing.Point(18, 179)
        Me.Label029_x8.Name = "Label029_x8"
        Me.Label029_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x8.TabIndex = 35
        Me.Label029_x8.Text = "Level Adjustment"

        '_txtD029_8
        Me.txtD029LevelAdjustment_x8.AcceptsReturn = True
        Me.txtD029LevelAdjustment_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtD029LevelAdjustment_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD029LevelAdjustment_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD029LevelAdjustment_x8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD029LevelAdjustment_x8.Location = New System.Drawing.Point(178, 185)
        Me.txtD029LevelAdjustment_x8.MaxLength = 0

        Me.txtD029LevelAdjustment_x8.Name = "txtD029LevelAdjustment_x8"
        Me.txtD029LevelAdjustment_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD029LevelAdjustment_x8.Size = New System.Drawing.Size(192, 21)
        Me.txtD029LevelAdjustment_x8.TabIndex = 32
        'Label029_x9
        Me.Label029_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x9.Location = New System.Drawing.Point(18, 203)
        Me.Label029_x9.Name = "Label029_x9"
        Me.Label029_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x9.TabIndex = 37
        ' The caption asks for a percentage, but nothing in this class parses or checks the text.
        ' Conversion and validation of the number belong to the code that reads the field.
        Me.Label029_x9.Text = "Lower Crossfall (%)"

        '_txtD029_9
        Me.txtD029LowerCrossfall_x9.AcceptsReturn = True
        Me.txtD029LowerCrossfall_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtD029LowerCrossfall_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD029LowerCrossfall_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD029LowerCrossfall_x9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD029LowerCrossfall_x9.Location = New System.Drawing.Point(178, 209)
        Me.txtD029LowerCrossfall_x9.MaxLength = 0

        Me.txtD029LowerCrossfall_x9.Name = "txtD029LowerCrossfall_x9"
        Me.txtD029LowerCrossfall_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD029LowerCrossfall_x9.Size = New System.Drawing.Size(192, 21)
        Me.txtD029LowerCrossfall_x9.TabIndex = 34
        'Label029_x10
        Me.Label029_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x10.Location = New System.Drawing.Point(18, 227)
        Me.Label029_x10.Name = "Label029_x10"
        Me.Label029_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x10.TabIndex = 38
        Me.Label029_x10.Text = "Upper Crossfall (%)"

        '_txtD029_10
        Me.txtD029UpperCrossfall_x10.AcceptsReturn = True
        Me.txtD029UpperCrossfall_x10.BackColor = System.Drawing.SystemColors.Window
        Me.txtD029UpperCrossfall_x10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD029UpperCrossfall_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD029UpperCrossfall_x10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD029UpperCrossfall_x10.Location = New System.Drawing.Point(178, 233)
        Me.txtD029UpperCrossfall_x10.MaxLength = 0

        Me.txtD029UpperCrossfall_x10.Name = "txtD029UpperCrossfall_x10"
        Me.txtD029UpperCrossfall_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD029UpperCrossfall_x10.Size = New System.Drawing.Size(192, 21)
        Me.txtD029UpperCrossfall_x10.TabIndex = 36
        'Label029_x11
        Me.Label029_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x11.Location = New System.Drawing.Point(18, 253)
        Me.Label029_x11.Name = "Label029_x11"
        Me.Label029_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x11.TabIndex = 39
        Me.Label029_x11.Text = "Lower Colour"
        'cmd029LowerColour_x11
        Me.cmd029LowerColour_x11.BackColor = System.Drawing.SystemColors.Control
        Me.cmd029LowerColour_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd029LowerColour_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd029LowerColour_x11.ForeColor = System.Drawing.SystemColors.ControlText
        ' The colour buttons are 72 wide from x 178 and have no Text. Their appearance comes only
        ' from BackColor, which starts at the Control system colour here.
        Me.cmd029LowerColour_x11.Location = New System.Drawing.Point(178, 256)
        Me.cmd029LowerColour_x11.Name = "cmd029LowerColour_x11"
        Me.cmd029LowerColour_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd029LowerColour_x11.Size = New System.Drawing.Size(72, 24)
        Me.cmd029LowerColour_x11.TabIndex = 41
        Me.cmd029LowerColour_x11.UseVisualStyleBackColor = False
        'Label029_x12
        Me.Label029_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x12.Location = New System.Drawing.Point(18, 277)
        Me.Label029_x12.Name = "Label029_x12"
        Me.Label029_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x12.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x12.TabIndex = 43
        Me.Label029_x12.Text = "Upper Colour"
        'cmd029UpperColour_x12
        Me.cmd029UpperColour_x12.BackColor = System.Drawing.SystemColors.Control
        Me.cmd029UpperColour_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd029UpperColour_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd029UpperColour_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd029UpperColour_x12.Location = New System.Drawing.Point(178, 280)
        Me.cmd029UpperColour_x12.Name = "cmd029UpperColour_x12"
        Me.cmd029UpperColour_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd029UpperColour_x12.Size = New System.Drawing.Size(72, 24)
        Me.cmd029UpperColour_x12.TabIndex = 45
        Me.cmd029UpperColour_x12.UseVisualStyleBackColor = False
        'chk029Selectable_13
        Me.chk029Selectable_x13.BackColor = System.Drawing.SystemColors.Control
        ' Checked and CheckState are both set to the checked state, which are the same thing for a
        ' two-state box. Because handlers are attached later, starting checked does not raise
        ' dataEditE.
        Me.chk029Selectable_x13.Checked = True
        Me.chk029Selectable_x13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk029Selectable_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk029Selectable_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk029Selectable_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk029Selectable_x13.Location = New System.Drawing.Point(178, 306)
        Me.chk029Selectable_x13.Name = "chk029Selectable_x13"
        Me.chk029Selectable_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk029Selectable_x13.Size = New System.Drawing.Size(152, 21)
        ' Tab indexes interleave the two lower rows: Selectable (40), Lower Colour (41), Display
        ' on Cross Section (42), Lower Active (44), Upper Colour (45), Upper Active (46). Tab
        ' moves between columns of different rows rather than straight down.
        Me.chk029Selectable_x13.TabIndex = 40
        Me.chk029Selectable_x13.Text = "Selectable"
        Me.chk029Selectable_x13.UseVisualStyleBackColor = False
        'chk029DisplayonCrossSection_14
        Me.chk029DisplayonCrossSection_x14.BackColor = System.Drawing.SystemColors.Control
        Me.chk029DisplayonCrossSection_x14.Checked = True
        Me.chk029DisplayonCrossSection_x14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk029DisplayonCrossSection_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk029DisplayonCrossSection_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk029DisplayonCrossSection_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk029DisplayonCrossSection_x14.Location = New System.Drawing.Point(178, 327)
        Me.chk029DisplayonCrossSection_x14.Name = "chk029DisplayonCrossSection_x14"
        Me.chk029DisplayonCrossSection_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk029DisplayonCrossSection_x14.Size = New System.Drawing.Size(152, 21)
        Me.chk029DisplayonCrossSection_x14.TabIndex = 42
        Me.chk029DisplayonCrossSection_x14.Text = "Display on Cross Section"
        Me.chk029DisplayonCrossSection_x14.UseVisualStyleBackColor = False
        'Label029_15
        Me.Label029_x15.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x15.Location = New System.Drawing.Point(18, 347)
        Me.Label029_x15.Name = "Label029_x15"
        Me.Label029_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x15.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x15.TabIndex = 47
        Me.Label029_x15.Text = "Lower Active"
        'cbo029LowerActive_x15
        Me.cbo029LowerActive_x15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo029LowerActive_x15.Location = New System.Drawing.Point(178, 349)
        Me.cbo029LowerActive_x15.Name = "cbo029LowerActive_x15"
        Me.cbo029LowerActive_x15.Size = New System.Drawing.Size(192, 21)
        Me.cbo029LowerActive_x15.TabIndex = 44
        'Label029_x16
        Me.Label029_x16.BackColor = System.Drawing.SystemColors.Control
        Me.Label029_x16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label029_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label029_x16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label029_x16.Location = New System.Drawing.Point(18, 374)
        Me.Label029_x16.Name = "Label029_x16"
        Me.Label029_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label029_x16.Size = New System.Drawing.Size(152, 24)
        Me.Label029_x16.TabIndex = 48
        Me.Label029_x16.Text = "Upper Active"
        'cbo029UpperActive_x16
        Me.cbo029UpperActive_x16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo029UpperActive_x16.Location = New System.Drawing.Point(178, 376)
        Me.cbo029UpperActive_x16.Name = "cbo029UpperActive_x16"
        Me.cbo029UpperActive_x16.Size = New System.Drawing.Size(192, 21)
        Me.cbo029UpperActive_x16.TabIndex = 46
        'clsEd_2_Tab_3_1
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        'Code Added
        With Me

            ' Both pick buttons show the same image, centred on their 22 by 22 face, and carry no
            ' caption. The image is the only visual cue for what they do.
            .cmd029StartChainage_x4.BackgroundImage = My.Resources.pointer

            .cmd029StartChainage_x4.BackgroundImageLayout = ImageLayout.Center
            .cmd029EndChainage_x5.BackgroundImage = My.Resources.pointer

            .cmd029EndChainage_x5.BackgroundImageLayout = ImageLayout.Center


            'Tab 2 Edit Boxes

            AddHandler .txtS029Name_x1.TextChanged, AddressOf Me.dataEdit
            ' dataEdit takes no parameters, yet it is attached to events with sender and EventArgs
            ' arguments. Visual Basic's relaxed delegate conversion allows this, discarding the
            ' arguments. Attaching here, after all initial values are set, keeps construction from
            ' raising dataEditE.
            AddHandler .cbo029SurfaceName_x2.SelectedIndexChanged, AddressOf Me.dataEdit
            AddHandler .cbo029Alignment_x3.SelectedIndexChanged, AddressOf Me.dataEdit
            AddHandler .txtD029StartChainage_x4.TextChanged, AddressOf Me.dataEdit
            ' The pick buttons are the only controls routed to buttonclick; their neighbouring
            ' text boxes still report plain edits through dataEdit. A value written into a box by
            ' the buttonclick listener therefore also raises dataEditE through TextChanged.
            AddHandler .cmd029StartChainage_x4.Click, AddressOf Me.buttonStartclicked
            AddHandler .txtD029EndChainage_x5.TextChanged, AddressOf Me.dataEdit
            AddHandler .cmd029EndChainage_x5.Click, AddressOf Me.buttonEndclicked
            ' Toggling this box raises dataEditE like any other field. Nothing here enables or
            ' disables the chainage boxes in response.
            AddHandler .chk029UseMainRoadChainages_x6.CheckedChanged, AddressOf Me.dataEdit
            AddHandler .txtD029Offset_x7.TextChanged, AddressOf Me.dataEdit
            AddHandler .txtD029LevelAdjustment_x8.TextChanged, AddressOf Me.dataEdit
            AddHandler .txtD029LowerCrossfall_x9.TextChanged, AddressOf Me.dataEdit
            AddHandler .txtD029UpperCrossfall_x10.TextChanged, AddressOf Me.dataEdit
            ' The colour buttons go to their own forwarding methods, which raise buttonColour
            ' instead of dataEditE.
            AddHandler .cmd029LowerColour_x11.Click, AddressOf Me.buttonLowerColour
            AddHandler .cmd029UpperColour_x12.Click, AddressOf Me.buttonUpperColour
            AddHandler .chk029Selectable_x13.CheckedChanged, AddressOf Me.dataEdit
            AddHandler .chk029DisplayonCrossSection_x14.CheckedChanged, AddressOf Me.dataEdit
            ' Every change of selection, including one made from code, reaches dataEdit through
            ' this handler.
            AddHandler .cbo029LowerActive_x15.SelectedIndexChanged, AddressOf Me.dataEdit
            AddHandler .cbo029UpperActive_x16.SelectedIndexChanged, AddressOf Me.dataEdit
        End With

    End Sub

#Region "Settings"

    ''' <summary>
    ''' Present to satisfy the IEditor2 member. With no Return or assignment in the body, Visual
    ''' Basic returns the Double default of 0 to any caller.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        'This is just a dummy sub
    End Function

    ''' <summary>
    ''' Reads and writes _Fid with no checks, so Nothing, an empty string or a repeated value are
    ''' stored as given. Setting it after construction replaces the classID passed to the
    ''' constructor.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal Value As String)
            _Fid = Value
        End Set
    End Property

#End Region

End Class

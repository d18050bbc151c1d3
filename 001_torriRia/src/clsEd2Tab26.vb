Imports System.Windows.Forms

''' <summary>
''' One editor page for the drainage step. Each setting gets a label and an input on its own row,
''' inside a panel owned by the caller. Every edit is reported through IEditor2.dataEdit, and the
''' start and end chainage can be picked by pointing through buttonclick.
''' </summary>
Public Class clsEd2Tab26
    Implements IEditor2

    ''' <summary>
    ''' Raised by the two pointer buttons. The handler gets the text box that should receive the
    ''' picked chainage, not the button. Setting that box's Text fires its TextChanged, which runs
    ''' dataEdit, so a pick is also reported as an edit.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Fires buttonclick with the start chainage box, so whoever handles the pick writes the chosen
    ''' value into that box.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' RaiseEvent runs every attached handler synchronously before this Sub returns. With no
        ' handler attached nothing happens: the click has no visible effect and the start box
        ' keeps its current text.
        RaiseEvent buttonclick(txtD024StartChainage_x2)
    End Sub
    ''' <summary>
    ''' Same as buttonStartclicked, but the target is the end chainage box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        ' Passing the control rather than a value lets one buttonclick handler serve both buttons.
        ' It writes into whichever box it receives, and that box's own TextChanged handler then
        ' reports the edit.
        RaiseEvent buttonclick(txtD024EndChainage_x3)
    End Sub
    ''' <summary>
    ''' Every field change comes through here, so one dataEditE is raised per change. The event has
    ''' no arguments: a listener learns that something changed, not which field or its new value.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' Listeners run on the UI thread inside the control's change event. Typing 12.5 into a box
        ' therefore raises dataEditE four times, once per keystroke, each finishing before the
        ' next key is handled.
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Builds the whole editor inside the panel the caller passes in; the class is not itself a
    ''' control. The caller's panel is also moved, resized, renamed and given a new font and
    ''' TabIndex here. classID becomes the fid value.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        ' Stored before any control exists, so fid is already set if a caller reads it during
        ' construction.
        _Fid = classID
        ' Every control is created before any is added or configured, because the Add calls and
        ' property settings below all read these fields and would fail on Nothing. The suffix
        ' picks the row: the _xN pair sits on row N minus 2.
        Label024_x2 = New System.Windows.Forms.Label
        ' This is the row 0 input. It and the end chainage box are the only controls that
        ' buttonclick ever hands to a listener.
        txtD024StartChainage_x2 = New System.Windows.Forms.TextBox
        ' This button and the end chainage button are the only controls outside the
        ' label-and-input pattern, adding a third column on rows 0 and 1.
        cmd024StartChainage_x2 = New System.Windows.Forms.Button
        Label024_x3 = New System.Windows.Forms.Label
        txtD024EndChainage_x3 = New System.Windows.Forms.TextBox
        cmd024EndChainage_x3 = New System.Windows.Forms.Button
        Label024_x4 = New System.Windows.Forms.Label
        ' Combo boxes get no Font, BackColor or Cursor settings below. They take those values from
        ' the panel, including the Tahoma 8.25 font set on it.
        cbo024SelectedDrain_x4 = New System.Windows.Forms.ComboBox
        Label024_x5 = New System.Windows.Forms.Label
        cbo024Side_x5 = New System.Windows.Forms.ComboBox
        Label024_x6 = New System.Windows.Forms.Label
        cbo024HelperSurface_x6 = New System.Windows.Forms.ComboBox
        Label024_x7 = New System.Windows.Forms.Label
        ' Text boxes and combo boxes alternate with no fixed pattern. The control type for each
        ' row is decided only by which constructor is called here.
        txtS024XsectWidthonHelper_x7 = New System.Windows.Forms.TextBox
        Label024_x8 = New System.Windows.Forms.Label
        cbo024MainRoad_x8 = New System.Windows.Forms.ComboBox
        Label024_x9 = New System.Windows.Forms.Label
        cbo024DesignOptions_x9 = New System.Windows.Forms.ComboBox
        Label024_x10 = New System.Windows.Forms.Label
        cbo024BatterOptions_x10 = New System.Windows.Forms.ComboBox
        Label024_x11 = New System.Windows.Forms.Label
        txtS024CutBatter1_x11 = New System.Windows.Forms.TextBox
        Label024_x12 = New System.Windows.Forms.Label
        txtS024FillBatter1_x12 = New System.Windows.Forms.TextBox
        Label024_x13 = New System.Windows.Forms.Label
        txtS024MaxHorizontalDistance_x13 = New System.Windows.Forms.TextBox
        Label024_x14 = New System.Windows.Forms.Label
        cbo024WidenOption_x14 = New System.Windows.Forms.ComboBox
        Label024_x15 = New System.Windows.Forms.Label
        txtS024InsideStartWiden_x15 = New System.Windows.Forms.TextBox
        Label024_x16 = New System.Windows.Forms.Label
        txtS024InsideEndWiden_x16 = New System.Windows.Forms.TextBox
        Label024_x17 = New System.Windows.Forms.Label
        txtS024OutsideStartWiden_x17 = New System.Windows.Forms.TextBox
        Label024_x18 = New System.Windows.Forms.Label
        txtS024OutsideEndWiden_x18 = New System.Windows.Forms.TextBox
        Label024_x19 = New System.Windows.Forms.Label
        cbo024DesignPass_x19 = New System.Windows.Forms.ComboBox
        Label024_x20 = New System.Windows.Forms.Label
        cbo024StringPass1_x20 = New System.Windows.Forms.ComboBox
        Label024_x21 = New System.Windows.Forms.Label
        cbo024PrevPointPass1_x21 = New System.Windows.Forms.ComboBox
        Label024_x22 = New System.Windows.Forms.Label
        cbo024Active_x22 = New System.Windows.Forms.ComboBox
        Label024_x23 = New System.Windows.Forms.Label
        ' The last pair, _x23, is row 21, the row whose y of 515 sets the panel's scrolling
        ' height.
        txtS024_x23 = New System.Windows.Forms.TextBox
        ' Inside this constructor Panel1 means the parameter, which shadows the field of the same
        ' name. Layout is held off while the controls are added and placed, then resumed in one
        ' pass at the end.
        Panel1.SuspendLayout()
        ' The rows run past the panel: the last input sits at y 515 with height 21, so its bottom
        ' is at 536, against a panel height of 441. AutoScroll adds the vertical scroll bar that
        ' keeps the lower rows reachable.
        Panel1.AutoScroll = True
        ' Adding a control makes Panel1 its parent, so these controls are shown, scrolled and
        ' disposed together with the panel. No two controls overlap, so the order of these calls
        ' has no visible effect, and tab order comes from TabIndex instead.
        Panel1.Controls.Add(Label024_x2)
        ' The box joins the panel straight after its label. A row that is added must follow the
        ' same label-then-input pairing so that the field and Name conventions stay aligned.
        Panel1.Controls.Add(txtD024StartChainage_x2)
        ' This button is added right after its text box. Its TabIndex of 29, set below, still
        ' places it after the end chainage box in tab order.
        Panel1.Controls.Add(cmd024StartChainage_x2)
        Panel1.Controls.Add(Label024_x3)
        Panel1.Controls.Add(txtD024EndChainage_x3)
        Panel1.Controls.Add(cmd024EndChainage_x3)
        Panel1.Controls.Add(Label024_x4)
        Panel1.Controls.Add(cbo024SelectedDrain_x4)
        Panel1.Controls.Add(Label024_x5)
        Panel1.Controls.Add(cbo024Side_x5)
        Panel1.Controls.Add(Label024_x6)
        Panel1.Controls.Add(cbo024HelperSurface_x6)
        Panel1.Controls.Add(Label024_x7)
        Panel1.Controls.Add(txtS024XsectWidthonHelper_x7)
        Panel1.Controls.Add(Label024_x8)
        Panel1.Controls.Add(cbo024MainRoad_x8)
        Panel1.Controls.Add(Label024_x9)
        Panel1.Controls.Add(cbo024DesignOptions_x9)
        Panel1.Controls.Add(Label024_x10)
        Panel1.Controls.Add(cbo024BatterOptions_x10)
        Panel1.Controls.Add(Label024_x11)
        Panel1.Controls.Add(txtS024CutBatter1_x11)
        Panel1.Controls.Add(Label024_x12)
        Panel1.Controls.Add(txtS024FillBatter1_x12)
        Panel1.Controls.Add(Label024_x13)
        Panel1.Controls.Add(txtS024MaxHorizontalDistance_x13)
        Panel1.Controls.Add(Label024_x14)
        Panel1.Controls.Add(cbo024WidenOption_x14)
        Panel1.Controls.Add(Label024_x15)
        Panel1.Controls.Add(txtS024InsideStartWiden_x15)
        Panel1.Controls.Add(Label024_x16)
        Panel1.Controls.Add(txtS024InsideEndWiden_x16)
        Panel1.Controls.Add(Label024_x17)
        Panel1.Controls.Add(txtS024OutsideStartWiden_x17)
        Panel1.Controls.Add(Label024_x18)
        Panel1.Controls.Add(txtS024OutsideEndWiden_x18)
        Panel1.Controls.Add(Label024_x19)
        Panel1.Controls.Add(cbo024DesignPass_x19)
        Panel1.Controls.Add(Label024_x20)
        Panel1.Controls.Add(cbo024StringPass1_x20)
        Panel1.Controls.Add(Label024_x21)
        Panel1.Controls.Add(cbo024PrevPointPass1_x21)
        Panel1.Controls.Add(Label024_x22)
        Panel1.Controls.Add(cbo024Active_x22)
        Panel1.Controls.Add(Label024_x23)
        ' After this call the panel holds 46 controls: 22 labels, 22 inputs and 2 buttons.
        Panel1.Controls.Add(txtS024_x23)
        ' These overwrite whatever position and size the caller gave the panel. With Size 470 by
        ' 441, the right edge of the pointer buttons at x 358 fits across, but the full height of
        ' the rows does not.
        Panel1.Location = New System.Drawing.Point(58, 27)
        ' Labels and text boxes set this same font themselves. Changing this line alters only the
        ' combo boxes, which inherit it, while every other control keeps its own Tahoma 8.25.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The caller's panel loses whatever Name it had. Any lookup of it by its previous name
        ' stops finding it once construction finishes.
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' Width 470 leaves 112 px to the right of the buttons' edge at x 358. Part of that space
        ' is taken by the vertical scroll bar once AutoScroll shows it.
        Panel1.Size = New System.Drawing.Size(470, 441)
        ' This TabIndex orders the panel among its siblings in the caller's container. The
        ' TabIndex values set below only order the controls inside the panel.
        Panel1.TabIndex = 1
        '
        'Label024_x2
        '
        Label024_x2.BackColor = System.Drawing.SystemColors.Control
        ' Labels keep the default arrow cursor, while text boxes set the IBeam cursor. The pointer
        ' shape therefore shows which column accepts typing.
        Label024_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' SystemColors values follow the user's Windows colour scheme, so labels and their
        ' background stay readable if that scheme changes.
        Label024_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are 24 px apart starting at y 11, so row n is at 11 + 24n. For example, row 21 is
        ' at 11 + 504 = 515. Labels take x 18 to 170, inputs take x 178 to 330, and the pointer
        ' buttons sit at x 336. A new row must follow the same pitch, or it will overlap its
        ' neighbours.
        Label024_x2.Location = New System.Drawing.Point(18, 11)
        ' Each Name string matches its field name. A keyed search of Panel1.Controls finds each
        ' control under the same name the code uses.
        Label024_x2.Name = "Label024_x2"
        ' RightToLeft is otherwise inherited from the parent. Setting No on each control keeps its
        ' text left to right whatever the panel is set to.
        Label024_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' Label height 24 equals the row pitch, so each label fills its row exactly. Row 0 spans y
        ' 11 to 35 and row 1 begins at 35, with no gap and no overlap.
        Label024_x2.Size = New System.Drawing.Size(152, 24)
        ' Labels cannot take focus, so Tab skips them. Their TabIndex values (27, 31, 35 and so
        ' on) do not change where focus goes, and no label text contains an ampersand that would
        ' add an access key.
        Label024_x2.TabIndex = 27
        ' Only the two chainage labels take their text from zdat.variableItems.returnString. The
        ' number and the fallback text are passed exactly as written, and every other label uses
        ' fixed text.
        Label024_x2.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD024StartChainage_x2
        '
        txtD024StartChainage_x2.AcceptsReturn = True
        ' Window and WindowText are the system colours for editable fields, which tells apart the
        ' input column from the labels' Control background.
        txtD024StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD024StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD024StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD024StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        ' x 178 plus width 152 ends at 330, leaving a 6 px gap before the pointer button at x 336.
        txtD024StartChainage_x2.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 sets no practical cap on how much the user can type. Nothing here
        ' checks that the text is a number; whatever is typed, including an empty box, goes out
        ' through the change event unchanged.
        txtD024StartChainage_x2.MaxLength = 0
        txtD024StartChainage_x2.Name = "txtD024StartChainage_x2"
        txtD024StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD024StartChainage_x2.Size = New System.Drawing.Size(152, 21)
        ' 26 is the lowest TabIndex inside the panel, so this box is the first to take focus when
        ' tabbing into it.
        txtD024StartChainage_x2.TabIndex = 26
        '
        'cmd024StartChainage_x2
        '
        cmd024StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd024StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd024StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd024StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' This is a 22 by 22 pointer button placed just right of the start chainage box. Its Click
        ' is wired to buttonStartclicked below.
        cmd024StartChainage_x2.Location = New System.Drawing.Point(336, 11)
        cmd024StartChainage_x2.Name = "cmd024StartChainage_x2"
        cmd024StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The button is 22 px tall against the box's 21, so its bottom is at 33, still inside row
        ' 0, which ends at 35.
        cmd024StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        ' Tab order runs start box 26, end box 28, this button 29, then the Selected Drain combo
        ' 30. The button is reached after the end chainage box, not straight after its own box.
        cmd024StartChainage_x2.TabIndex = 29
        ' With UseVisualStyleBackColor off, the Control colour set above is what paints behind the
        ' pointer image, even when visual styles are on.
        cmd024StartChainage_x2.UseVisualStyleBackColor = False
        '
        'Label024_x3
        '
        Label024_x3.BackColor = System.Drawing.SystemColors.Control
        Label024_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 1 is at 11 + 24 × 1 = 35.
        Label024_x3.Location = New System.Drawing.Point(18, 35)
        Label024_x3.Name = "Label024_x3"
        Label024_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x3.Size = New System.Drawing.Size(152, 24)
        Label024_x3.TabIndex = 31
        ' As with the start label, this text is fetched once, during construction. This class does
        ' not refresh it if the returned string later changes.
        Label024_x3.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD024EndChainage_x3
        '
        txtD024EndChainage_x3.AcceptsReturn = True
        txtD024EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        txtD024EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD024EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD024EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        ' The end box lines up under the start box at x 178, so the pointer button at x 336 sits
        ' beside it on row 1 as well.
        txtD024EndChainage_x3.Location = New System.Drawing.Point(178, 35)
        txtD024EndChainage_x3.MaxLength = 0
        txtD024EndChainage_x3.Name = "txtD024EndChainage_x3"
        txtD024EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD024EndChainage_x3.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 28 follows the start box directly, so Tab goes from start chainage to end
        ' chainage before either pointer button.
        txtD024EndChainage_x3.TabIndex = 28
        '
        'cmd024EndChainage_x3
        '
        cmd024EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        cmd024EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        cmd024EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd024EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' This is the end chainage pointer button, on the same row as its text box. Its Click goes
        ' to buttonEndclicked.
        cmd024EndChainage_x3.Location = New System.Drawing.Point(336, 35)
        cmd024EndChainage_x3.Name = "cmd024EndChainage_x3"
        cmd024EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd024EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        ' TabIndex 33 falls between the Side combo at 32 and Helper Surface at 34. The end pointer
        ' is reached two inputs below its own row.
        cmd024EndChainage_x3.TabIndex = 33
        cmd024EndChainage_x3.UseVisualStyleBackColor = False
        '
        'Label024_x4
        '
        Label024_x4.BackColor = System.Drawing.SystemColors.Control
        Label024_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x4.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 2 is at 11 + 48 = 59.
        Label024_x4.Location = New System.Drawing.Point(18, 59)
        Label024_x4.Name = "Label024_x4"
        Label024_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x4.Size = New System.Drawing.Size(152, 24)
        Label024_x4.TabIndex = 35
        ' This is a plain literal, unlike the two chainage labels above. The same holds for every
        ' label from here down.
        Label024_x4.Text = "Selected Drain"
        '
        'cbo024SelectedDrain_x4
        '
        cbo024SelectedDrain_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' DropDownList lets the user pick only from Items, and this class adds none. Until the
        ' host fills the list, SelectedIndex stays -1 and the combo reports no change.
        cbo024SelectedDrain_x4.Location = New System.Drawing.Point(178, 59)
        cbo024SelectedDrain_x4.Name = "cbo024SelectedDrain_x4"
        cbo024SelectedDrain_x4.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 30 comes right after the start pointer button at 29.
        cbo024SelectedDrain_x4.TabIndex = 30
        '
        'Label024_x5
        '
        Label024_x5.BackColor = System.Drawing.SystemColors.Control
        Label024_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 3 is at 11 + 72 = 83.
        Label024_x5.Location = New System.Drawing.Point(18, 83)
        Label024_x5.Name = "Label024_x5"
        Label024_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x5.Size = New System.Drawing.Size(152, 24)
        Label024_x5.TabIndex = 37
        Label024_x5.Text = "Side"
        '
        'cbo024Side_x5
        '
        cbo024Side_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024Side_x5.Location = New System.Drawing.Point(178, 83)
        cbo024Side_x5.Name = "cbo024Side_x5"
        cbo024Side_x5.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 32 is followed by the end pointer button at 33, before focus moves on to Helper
        ' Surface.
        cbo024Side_x5.TabIndex = 32
        '
        'Label024_x6
        '
        Label024_x6.BackColor = System.Drawing.SystemColors.Control
        Label024_x6.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x6.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 4 is at 11 + 96 = 107.
        Label024_x6.Location = New System.Drawing.Point(18, 107)
        Label024_x6.Name = "Label024_x6"
        Label024_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x6.Size = New System.Drawing.Size(152, 24)
        Label024_x6.TabIndex = 39
        Label024_x6.Text = "Helper Surface"
        '
        'cbo024HelperSurface_x6
        '
        cbo024HelperSurface_x6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024HelperSurface_x6.Location = New System.Drawing.Point(178, 107)
        cbo024HelperSurface_x6.Name = "cbo024HelperSurface_x6"
        cbo024HelperSurface_x6.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 34 resumes the input sequence after the end pointer button.
        cbo024HelperSurface_x6.TabIndex = 34
        '
        'Label024_x7
        '
        Label024_x7.BackColor = System.Drawing.SystemColors.Control
        Label024_x7.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x7.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 5 is at 11 + 24 × 5 = 131.
        Label024_x7.Location = New System.Drawing.Point(18, 131)
        Label024_x7.Name = "Label024_x7"
        Label024_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x7.Size = New System.Drawing.Size(152, 24)
        Label024_x7.TabIndex = 41
        Label024_x7.Text = "Xsect Width on Helper"
        '
        'txtS024XsectWidthonHelper_x7
        '
        txtS024XsectWidthonHelper_x7.AcceptsReturn = True
        txtS024XsectWidthonHelper_x7.BackColor = System.Drawing.SystemColors.Window
        txtS024XsectWidthonHelper_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024XsectWidthonHelper_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024XsectWidthonHelper_x7.ForeColor = System.Drawing.SystemColors.WindowText
        ' This is the first text box after the chainage pair. It has no pointer button, so it ends
        ' at x 330 and the third column stays empty.
        txtS024XsectWidthonHelper_x7.Location = New System.Drawing.Point(178, 131)
        txtS024XsectWidthonHelper_x7.MaxLength = 0
        txtS024XsectWidthonHelper_x7.Name = "txtS024XsectWidthonHelper_x7"
        txtS024XsectWidthonHelper_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024XsectWidthonHelper_x7.Size = New System.Drawing.Size(152, 21)
        ' From this row down, input TabIndex values rise by 2 per row (36, 38, 40 and so on),
        ' matching the top-to-bottom layout.
        txtS024XsectWidthonHelper_x7.TabIndex = 36
        '
        'Label024_x8
        '
        Label024_x8.BackColor = System.Drawing.SystemColors.Control
        Label024_x8.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x8.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 6 is at 11 + 144 = 155.
        Label024_x8.Location = New System.Drawing.Point(18, 155)
        Label024_x8.Name = "Label024_x8"
        Label024_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x8.Size = New System.Drawing.Size(152, 24)
        Label024_x8.TabIndex = 43
        Label024_x8.Text = "Main Road"
        '
        'cbo024MainRoad_x8
        '
        cbo024MainRoad_x8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' As with every combo here, the host must load Items before the user can choose a main
        ' road entry.
        cbo024MainRoad_x8.Location = New System.Drawing.Point(178, 155)
        cbo024MainRoad_x8.Name = "cbo024MainRoad_x8"
        cbo024MainRoad_x8.Size = New System.Drawing.Size(152, 21)
        cbo024MainRoad_x8.TabIndex = 38
        '
        'Label024_x9
        '
        Label024_x9.BackColor = System.Drawing.SystemColors.Control
        Label024_x9.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x9.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 7 is at 11 + 168 = 179.
        Label024_x9.Location = New System.Drawing.Point(18, 179)
        Label024_x9.Name = "Label024_x9"
        Label024_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x9.Size = New System.Drawing.Size(152, 24)
        Label024_x9.TabIndex = 45
        Label024_x9.Text = "Design Options"
        '
        'cbo024DesignOptions_x9
        '
        cbo024DesignOptions_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024DesignOptions_x9.Location = New System.Drawing.Point(178, 179)
        cbo024DesignOptions_x9.Name = "cbo024DesignOptions_x9"
        cbo024DesignOptions_x9.Size = New System.Drawing.Size(152, 21)
        cbo024DesignOptions_x9.TabIndex = 40
        '
        'Label024_x10
        '
        Label024_x10.BackColor = System.Drawing.SystemColors.Control
        Label024_x10.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x10.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 8 is at 11 + 192 = 203.
        Label024_x10.Location = New System.Drawing.Point(18, 203)
        Label024_x10.Name = "Label024_x10"
        Label024_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x10.Size = New System.Drawing.Size(152, 24)
        Label024_x10.TabIndex = 47
        Label024_x10.Text = "Batter Options"
        '
        'cbo024BatterOptions_x10
        '
        cbo024BatterOptions_x10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024BatterOptions_x10.Location = New System.Drawing.Point(178, 203)
        cbo024BatterOptions_x10.Name = "cbo024BatterOptions_x10"
        cbo024BatterOptions_x10.Size = New System.Drawing.Size(152, 21)
        cbo024BatterOptions_x10.TabIndex = 42
        '
        'Label024_x11
        '
        Label024_x11.BackColor = System.Drawing.SystemColors.Control
        Label024_x11.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x11.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 9 is at 11 + 216 = 227.
        Label024_x11.Location = New System.Drawing.Point(18, 227)
        Label024_x11.Name = "Label024_x11"
        Label024_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x11.Size = New System.Drawing.Size(152, 24)
        Label024_x11.TabIndex = 49
        ' The text is a fixed literal that ends in a colon. This class appends nothing to it.
        Label024_x11.Text = "Cut Batter 1:"
        '
        'txtS024CutBatter1_x11
        '
        txtS024CutBatter1_x11.AcceptsReturn = True
        txtS024CutBatter1_x11.BackColor = System.Drawing.SystemColors.Window
        txtS024CutBatter1_x11.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024CutBatter1_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024CutBatter1_x11.ForeColor = System.Drawing.SystemColors.WindowText
        ' Like the chainage boxes, this box passes any text through, including letters or an empty
        ' string, with no parsing here.
        txtS024CutBatter1_x11.Location = New System.Drawing.Point(178, 227)
        txtS024CutBatter1_x11.MaxLength = 0
        txtS024CutBatter1_x11.Name = "txtS024CutBatter1_x11"
        txtS024CutBatter1_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024CutBatter1_x11.Size = New System.Drawing.Size(152, 21)
        txtS024CutBatter1_x11.TabIndex = 44
        '
        'Label024_x12
        '
        Label024_x12.BackColor = System.Drawing.SystemColors.Control
        Label024_x12.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x12.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 10 is at 11 + 240 = 251.
        Label024_x12.Location = New System.Drawing.Point(18, 251)
        Label024_x12.Name = "Label024_x12"
        Label024_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x12.Size = New System.Drawing.Size(152, 24)
        Label024_x12.TabIndex = 51
        Label024_x12.Text = "Fill Batter 1:"
        '
        'txtS024FillBatter1_x12
        '
        txtS024FillBatter1_x12.AcceptsReturn = True
        txtS024FillBatter1_x12.BackColor = System.Drawing.SystemColors.Window
        txtS024FillBatter1_x12.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024FillBatter1_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024FillBatter1_x12.ForeColor = System.Drawing.SystemColors.WindowText
        txtS024FillBatter1_x12.Location = New System.Drawing.Point(178, 251)
        txtS024FillBatter1_x12.MaxLength = 0
        txtS024FillBatter1_x12.Name = "txtS024FillBatter1_x12"
        txtS024FillBatter1_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024FillBatter1_x12.Size = New System.Drawing.Size(152, 21)
        txtS024FillBatter1_x12.TabIndex = 46
        '
        'Label024_x13
        '
        Label024_x13.BackColor = System.Drawing.SystemColors.Control
        Label024_x13.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x13.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 11 is at 11 + 264 = 275.
        Label024_x13.Location = New System.Drawing.Point(18, 275)
        Label024_x13.Name = "Label024_x13"
        Label024_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x13.Size = New System.Drawing.Size(152, 24)
        Label024_x13.TabIndex = 53
        ' The text is a literal whose width, in the 8.25 pt font, must fit the 152 px label or it
        ' wraps inside the 24 px height.
        Label024_x13.Text = "Max. Horizontal Distance"
        '
        'txtS024MaxHorizontalDistance_x13
        '
        txtS024MaxHorizontalDistance_x13.AcceptsReturn = True
        txtS024MaxHorizontalDistance_x13.BackColor = System.Drawing.SystemColors.Window
        txtS024MaxHorizontalDistance_x13.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024MaxHorizontalDistance_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024MaxHorizontalDistance_x13.ForeColor = System.Drawing.SystemColors.WindowText
        txtS024MaxHorizontalDistance_x13.Location = New System.Drawing.Point(178, 275)
        txtS024MaxHorizontalDistance_x13.MaxLength = 0
        txtS024MaxHorizontalDistance_x13.Name = "txtS024MaxHorizontalDistance_x13"
        txtS024MaxHorizontalDistance_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024MaxHorizontalDistance_x13.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 48 sits between Fill Batter at 46 and Widen Option at 50, keeping the downward
        ' order.
        txtS024MaxHorizontalDistance_x13.TabIndex = 48
        '
        'Label024_x14
        '
        Label024_x14.BackColor = System.Drawing.SystemColors.Control
        Label024_x14.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x14.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 12 is at 11 + 288 = 299.
        Label024_x14.Location = New System.Drawing.Point(18, 299)
        Label024_x14.Name = "Label024_x14"
        Label024_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x14.Size = New System.Drawing.Size(152, 24)
        Label024_x14.TabIndex = 55
        Label024_x14.Text = "Widen Option"
        '
        'cbo024WidenOption_x14
        '
        cbo024WidenOption_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024WidenOption_x14.Location = New System.Drawing.Point(178, 299)
        cbo024WidenOption_x14.Name = "cbo024WidenOption_x14"
        cbo024WidenOption_x14.Size = New System.Drawing.Size(152, 21)
        cbo024WidenOption_x14.TabIndex = 50
        '
        'Label024_x15
        '
        Label024_x15.BackColor = System.Drawing.SystemColors.Control
        Label024_x15.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x15.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 13 is at 11 + 312 = 323.
        Label024_x15.Location = New System.Drawing.Point(18, 323)
        Label024_x15.Name = "Label024_x15"
        Label024_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x15.Size = New System.Drawing.Size(152, 24)
        Label024_x15.TabIndex = 57
        Label024_x15.Text = "Inside Start Widen"
        '
        'txtS024InsideStartWiden_x15
        '
        txtS024InsideStartWiden_x15.AcceptsReturn = True
        txtS024InsideStartWiden_x15.BackColor = System.Drawing.SystemColors.Window
        txtS024InsideStartWiden_x15.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024InsideStartWiden_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024InsideStartWiden_x15.ForeColor = System.Drawing.SystemColors.WindowText
        txtS024InsideStartWiden_x15.Location = New System.Drawing.Point(178, 323)
        txtS024InsideStartWiden_x15.MaxLength = 0
        txtS024InsideStartWiden_x15.Name = "txtS024InsideStartWiden_x15"
        txtS024InsideStartWiden_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024InsideStartWiden_x15.Size = New System.Drawing.Size(152, 21)
        ' The four widen boxes take TabIndex 52, 54, 56 and 58 in row order, so Tab walks them
        ' from inside start to outside end.
        txtS024InsideStartWiden_x15.TabIndex = 52
        '
        'Label024_x16
        '
        Label024_x16.BackColor = System.Drawing.SystemColors.Control
        Label024_x16.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x16.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 14 is at 11 + 336 = 347.
        Label024_x16.Location = New System.Drawing.Point(18, 347)
        Label024_x16.Name = "Label024_x16"
        Label024_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x16.Size = New System.Drawing.Size(152, 24)
        Label024_x16.TabIndex = 59
        Label024_x16.Text = "Inside End Widen"
        '
        'txtS024InsideEndWiden_x16
        '
        txtS024InsideEndWiden_x16.AcceptsReturn = True
        txtS024InsideEndWiden_x16.BackColor = System.Drawing.SystemColors.Window
        txtS024InsideEndWiden_x16.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024InsideEndWiden_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024InsideEndWiden_x16.ForeColor = System.Drawing.SystemColors.WindowText
        txtS024InsideEndWiden_x16.Location = New System.Drawing.Point(178, 347)
        txtS024InsideEndWiden_x16.MaxLength = 0
        txtS024InsideEndWiden_x16.Name = "txtS024InsideEndWiden_x16"
        txtS024InsideEndWiden_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024InsideEndWiden_x16.Size = New System.Drawing.Size(152, 21)
        txtS024InsideEndWiden_x16.TabIndex = 54
        '
        'Label024_x17
        '
        Label024_x17.BackColor = System.Drawing.SystemColors.Control
        Label024_x17.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x17.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 15 is at 11 + 360 = 371.
        Label024_x17.Location = New System.Drawing.Point(18, 371)
        Label024_x17.Name = "Label024_x17"
        Label024_x17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x17.Size = New System.Drawing.Size(152, 24)
        Label024_x17.TabIndex = 61
        Label024_x17.Text = "Outside Start Widen"
        '
        'txtS024OutsideStartWiden_x17
        '
        txtS024OutsideStartWiden_x17.AcceptsReturn = True
        txtS024OutsideStartWiden_x17.BackColor = System.Drawing.SystemColors.Window
        txtS024OutsideStartWiden_x17.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024OutsideStartWiden_x17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024OutsideStartWiden_x17.ForeColor = System.Drawing.SystemColors.WindowText
        txtS024OutsideStartWiden_x17.Location = New System.Drawing.Point(178, 371)
        txtS024OutsideStartWiden_x17.MaxLength = 0
        txtS024OutsideStartWiden_x17.Name = "txtS024OutsideStartWiden_x17"
        txtS024OutsideStartWiden_x17.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024OutsideStartWiden_x17.Size = New System.Drawing.Size(152, 21)
        txtS024OutsideStartWiden_x17.TabIndex = 56
        '
        'Label024_x18
        '
        Label024_x18.BackColor = System.Drawing.SystemColors.Control
        Label024_x18.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x18.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 16 is at 11 + 384 = 395.
        Label024_x18.Location = New System.Drawing.Point(18, 395)
        Label024_x18.Name = "Label024_x18"
        Label024_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x18.Size = New System.Drawing.Size(152, 24)
        Label024_x18.TabIndex = 63
        Label024_x18.Text = "Outside End Widen"
        '
        'txtS024OutsideEndWiden_x18
        '
        txtS024OutsideEndWiden_x18.AcceptsReturn = True
        txtS024OutsideEndWiden_x18.BackColor = System.Drawing.SystemColors.Window
        txtS024OutsideEndWiden_x18.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024OutsideEndWiden_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024OutsideEndWiden_x18.ForeColor = System.Drawing.SystemColors.WindowText
        txtS024OutsideEndWiden_x18.Location = New System.Drawing.Point(178, 395)
        txtS024OutsideEndWiden_x18.MaxLength = 0
        txtS024OutsideEndWiden_x18.Name = "txtS024OutsideEndWiden_x18"
        txtS024OutsideEndWiden_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024OutsideEndWiden_x18.Size = New System.Drawing.Size(152, 21)
        ' Like the other widen boxes, this one reports each keystroke through dataEdit once the
        ' handlers are wired.
        txtS024OutsideEndWiden_x18.TabIndex = 58
        '
        'Label024_x19
        '
        Label024_x19.BackColor = System.Drawing.SystemColors.Control
        Label024_x19.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x19.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 17 is at 11 + 408 = 419. Its 24 px label ends at 443, two pixels past the panel's
        ' 441 px height.
        Label024_x19.Location = New System.Drawing.Point(18, 419)
        Label024_x19.Name = "Label024_x19"
        Label024_x19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x19.Size = New System.Drawing.Size(152, 24)
        Label024_x19.TabIndex = 65
        Label024_x19.Text = "Design Pass #"
        '
        'cbo024DesignPass_x19
        '
        cbo024DesignPass_x19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The combo's bottom at 419 + 21 = 440 is the last edge inside the 441 px panel, so this
        ' is the lowest row shown whole before scrolling.
        cbo024DesignPass_x19.Location = New System.Drawing.Point(178, 419)
        cbo024DesignPass_x19.Name = "cbo024DesignPass_x19"
        cbo024DesignPass_x19.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 60 continues the sequence. Tabbing past this combo moves focus into rows that
        ' may need scrolling into view.
        cbo024DesignPass_x19.TabIndex = 60
        '
        'Label024_x20
        '
        Label024_x20.BackColor = System.Drawing.SystemColors.Control
        Label024_x20.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x20.ForeColor = System.Drawing.SystemColors.ControlText
        ' This row and the ones after it start at or below the 441 px panel height, so they are
        ' only visible after scrolling.
        Label024_x20.Location = New System.Drawing.Point(18, 443)
        Label024_x20.Name = "Label024_x20"
        Label024_x20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x20.Size = New System.Drawing.Size(152, 24)
        Label024_x20.TabIndex = 66
        ' The literal includes a greater-than sign. Label UseMnemonic only treats an ampersand
        ' specially, so it shows as written.
        Label024_x20.Text = "String (Pass >1)"
        '
        'cbo024StringPass1_x20
        '
        cbo024StringPass1_x20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024StringPass1_x20.Location = New System.Drawing.Point(178, 443)
        cbo024StringPass1_x20.Name = "cbo024StringPass1_x20"
        cbo024StringPass1_x20.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 62 is lower than this row's label at 66 but higher than the Design Pass combo
        ' at 60, so the inputs still tab from top to bottom.
        cbo024StringPass1_x20.TabIndex = 62
        '
        'Label024_x21
        '
        Label024_x21.BackColor = System.Drawing.SystemColors.Control
        Label024_x21.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x21.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 19 is at 11 + 432 = 467.
        Label024_x21.Location = New System.Drawing.Point(18, 467)
        Label024_x21.Name = "Label024_x21"
        Label024_x21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x21.Size = New System.Drawing.Size(152, 24)
        Label024_x21.TabIndex = 69
        Label024_x21.Text = "Prev Point (Pass >1)"
        '
        'cbo024PrevPointPass1_x21
        '
        cbo024PrevPointPass1_x21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024PrevPointPass1_x21.Location = New System.Drawing.Point(178, 467)
        cbo024PrevPointPass1_x21.Name = "cbo024PrevPointPass1_x21"
        cbo024PrevPointPass1_x21.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 64 keeps Prev Point after String at 62 and before Active at 67.
        cbo024PrevPointPass1_x21.TabIndex = 64
        '
        'Label024_x22
        '
        Label024_x22.BackColor = System.Drawing.SystemColors.Control
        Label024_x22.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x22.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 20 is at 11 + 480 = 491.
        Label024_x22.Location = New System.Drawing.Point(18, 491)
        Label024_x22.Name = "Label024_x22"
        Label024_x22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x22.Size = New System.Drawing.Size(152, 24)
        Label024_x22.TabIndex = 70
        Label024_x22.Text = "Active"
        '
        'cbo024Active_x22
        '
        cbo024Active_x22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo024Active_x22.Location = New System.Drawing.Point(178, 491)
        cbo024Active_x22.Name = "cbo024Active_x22"
        cbo024Active_x22.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 67 follows the Prev Point combo at 64. The gap of 3 does not matter, since only
        ' relative order counts.
        cbo024Active_x22.TabIndex = 67
        '
        'Label024_x23
        '
        Label024_x23.BackColor = System.Drawing.SystemColors.Control
        Label024_x23.Cursor = System.Windows.Forms.Cursors.Default
        Label024_x23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label024_x23.ForeColor = System.Drawing.SystemColors.ControlText
        ' Row 21 is the last row. Its label ends at 515 + 24 = 539, just below the input's bottom
        ' at 536.
        Label024_x23.Location = New System.Drawing.Point(18, 515)
        Label024_x23.Name = "Label024_x23"
        Label024_x23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label024_x23.Size = New System.Drawing.Size(152, 24)
        Label024_x23.TabIndex = 71
        Label024_x23.Text = "# Points to Adjust"
        '
        'txtS024_x23
        '
        txtS024_x23.AcceptsReturn = True
        txtS024_x23.BackColor = System.Drawing.SystemColors.Window
        txtS024_x23.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS024_x23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS024_x23.ForeColor = System.Drawing.SystemColors.WindowText
        txtS024_x23.Location = New System.Drawing.Point(178, 515)
        txtS024_x23.MaxLength = 0
        txtS024_x23.Name = "txtS024_x23"
        txtS024_x23.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS024_x23.Size = New System.Drawing.Size(152, 21)
        ' TabIndex 68 is the highest among the inputs, so this box is the last stop inside the
        ' panel in tab order.
        txtS024_x23.TabIndex = 68
        ' Layout resumes without an immediate pass, and PerformLayout then runs a single pass once
        ' all controls are in place.
        Panel1.ResumeLayout(False)
        ' ScrollableControl works out its scroll range during layout. This pass gives the panel
        ' its vertical scroll bar for content reaching y 536.
        Panel1.PerformLayout()

        ' The pointer images are set after layout has resumed. They only affect how the buttons
        ' look, not their size or position.
        cmd024StartChainage_x2.BackgroundImage = My.Resources.pointer
        ' Center layout draws the image at its own size in the middle of the 22 by 22 button,
        ' without scaling. An image larger than the button is cropped at the edges.
        cmd024StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        ' The end button is given the same resource image as the start button, so the two pointers
        ' look identical.
        cmd024EndChainage_x3.BackgroundImage = My.Resources.pointer
        cmd024EndChainage_x3.BackgroundImageLayout = ImageLayout.Center

        ' These handlers are attached only after every control is built and laid out, so building
        ' the panel raises no dataEditE. After this point, setting Text or SelectedIndex from code
        ' fires the same events as typing, so loading saved values raises one dataEditE per field
        ' changed. Each handler is an anonymous lambda, so RemoveHandler with a new lambda of the
        ' same body will not detach it.
        AddHandler txtD024StartChainage_x2.TextChanged, Sub(a, b) dataEdit()
        ' The lambdas ignore the sender and event arguments a and b, relying on VB relaxed
        ' delegates. Every text or selection change therefore funnels into the single dataEdit
        ' method.
        AddHandler cmd024StartChainage_x2.Click, Sub(a, b) buttonStartclicked()
        ' The end box gets the same TextChanged wiring as the start box. A value written by a
        ' buttonclick listener is reported just as typing would be.
        AddHandler txtD024EndChainage_x3.TextChanged, Sub(a, b) dataEdit()
        ' Click also fires when the focused button is activated with Space or Enter, so the
        ' keyboard path raises buttonclick too.
        AddHandler cmd024EndChainage_x3.Click, Sub(a, b) buttonEndclicked()
        ' Combos are wired through SelectedIndexChanged. With DropDownList the shown text changes
        ' only by a new selection, so every user choice is caught here.
        AddHandler cbo024SelectedDrain_x4.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo024Side_x5.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo024HelperSurface_x6.SelectedIndexChanged, Sub(a, b) dataEdit()
        ' Text boxes are wired through TextChanged, which fires on each keystroke, paste or code
        ' assignment that alters the text.
        AddHandler txtS024XsectWidthonHelper_x7.TextChanged, Sub(a, b) dataEdit()
        AddHandler cbo024MainRoad_x8.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo024DesignOptions_x9.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo024BatterOptions_x10.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler txtS024CutBatter1_x11.TextChanged, Sub(a, b) dataEdit()
        AddHandler txtS024FillBatter1_x12.TextChanged, Sub(a, b) dataEdit()
        AddHandler txtS024MaxHorizontalDistance_x13.TextChanged, Sub(a, b) dataEdit()
        ' The Widen Option combo reports its change on its own. Nothing here enables or disables
        ' the four widen boxes below it based on the selection.
        AddHandler cbo024WidenOption_x14.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler txtS024InsideStartWiden_x15.TextChanged, Sub(a, b) dataEdit()
        AddHandler txtS024InsideEndWiden_x16.TextChanged, Sub(a, b) dataEdit()
        AddHandler txtS024OutsideStartWiden_x17.TextChanged, Sub(a, b) dataEdit()
        AddHandler txtS024OutsideEndWiden_x18.TextChanged, Sub(a, b) dataEdit()
        ' Design Pass is wired alone. Nothing here links its selection to the two Pass >1 combos
        ' that follow.
        AddHandler cbo024DesignPass_x19.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo024StringPass1_x20.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo024PrevPointPass1_x21.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo024Active_x22.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler txtS024_x23.TextChanged, Sub(a, b) dataEdit()

    End Sub

    ''' <summary>
    ''' All controls are public WithEvents fields, so the host can read and fill them directly. Any
    ''' value the host writes still raises dataEditE through the handlers wired in the constructor.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Labels are public too, so the host can change a caption after construction. Doing so raises
    ''' no event.
    ''' </summary>
    Public WithEvents Label024_x2 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the box buttonStartclicked passes out. Its TextChanged handler reports both typed
    ''' values and values written by a buttonclick listener.
    ''' </summary>
    Public WithEvents txtD024StartChainage_x2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Replacing this field with another Button would not move the Click handler or place the new
    ''' button in the panel. The handler stays on the original object.
    ''' </summary>
    Public WithEvents cmd024StartChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label024_x3 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the target box for buttonEndclicked. Writing its Text from a listener is what turns
    ''' an end pick into a reported edit.
    ''' </summary>
    Public WithEvents txtD024EndChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd024EndChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label024_x4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each ComboBox field starts with no items. The host fills Items and sets SelectedIndex
    ''' through this public field, and each change of SelectedIndex raises dataEditE.
    ''' </summary>
    Public WithEvents cbo024SelectedDrain_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x5 As System.Windows.Forms.Label
    Public WithEvents cbo024Side_x5 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x6 As System.Windows.Forms.Label
    Public WithEvents cbo024HelperSurface_x6 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x7 As System.Windows.Forms.Label
    ''' <summary>
    ''' The host reads this value as raw Text, since the class keeps no parsed copy of any input.
    ''' </summary>
    Public WithEvents txtS024XsectWidthonHelper_x7 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x8 As System.Windows.Forms.Label
    Public WithEvents cbo024MainRoad_x8 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x9 As System.Windows.Forms.Label
    Public WithEvents cbo024DesignOptions_x9 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x10 As System.Windows.Forms.Label
    Public WithEvents cbo024BatterOptions_x10 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x11 As System.Windows.Forms.Label
    ''' <summary>
    ''' This box and the Fill Batter box hold free text. Any number format is left to whatever code
    ''' reads the field.
    ''' </summary>
    Public WithEvents txtS024CutBatter1_x11 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x12 As System.Windows.Forms.Label
    Public WithEvents txtS024FillBatter1_x12 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x13 As System.Windows.Forms.Label
    Public WithEvents txtS024MaxHorizontalDistance_x13 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x14 As System.Windows.Forms.Label
    ''' <summary>
    ''' Choosing a widen option raises dataEditE only; the widen text boxes stay editable whatever
    ''' is picked.
    ''' </summary>
    Public WithEvents cbo024WidenOption_x14 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x15 As System.Windows.Forms.Label
    Public WithEvents txtS024InsideStartWiden_x15 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x16 As System.Windows.Forms.Label
    Public WithEvents txtS024InsideEndWiden_x16 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x17 As System.Windows.Forms.Label
    Public WithEvents txtS024OutsideStartWiden_x17 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x18 As System.Windows.Forms.Label
    Public WithEvents txtS024OutsideEndWiden_x18 As System.Windows.Forms.TextBox
    Public WithEvents Label024_x19 As System.Windows.Forms.Label
    ''' <summary>
    ''' This combo, like the two below it, is empty until the host fills it.
    ''' </summary>
    Public WithEvents cbo024DesignPass_x19 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x20 As System.Windows.Forms.Label
    Public WithEvents cbo024StringPass1_x20 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x21 As System.Windows.Forms.Label
    Public WithEvents cbo024PrevPointPass1_x21 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x22 As System.Windows.Forms.Label
    ''' <summary>
    ''' This combo holds the Active choice. As with every combo here, its options come only from the
    ''' host.
    ''' </summary>
    Public WithEvents cbo024Active_x22 As System.Windows.Forms.ComboBox
    Public WithEvents Label024_x23 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the input under the "# Points to Adjust" label. Like the other text boxes, it
    ''' accepts any text and reports each change.
    ''' </summary>
    Public WithEvents txtS024_x23 As System.Windows.Forms.TextBox

#Region "plugin2.0 code (as at Feb 2014)"
    ''' <summary>
    ''' Exposed to callers as IEditor2.dataEdit. It is raised from dataEdit for every TextChanged
    ''' and SelectedIndexChanged wired in the constructor.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' The body has no Return, so VB gives back the Double default of 0 on every call.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function

    ''' <summary>
    ''' The constructor writes this before any control exists, and afterwards only fid touches it.
    ''' Whatever classID holds, Nothing included, is stored unchanged.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' This is the identifier passed into the constructor as classID. Setting it replaces the
    ''' stored value and raises no event.
    ''' </summary>
    Property fid As String Implements IEditor2.fid
        Get
            ' Returns the stored value as is. No default is put in its place when the constructor
            ' received Nothing.
            Return _Fid
        End Get
        Set(value As String)
            ' A set from outside touches no control and raises neither dataEditE nor buttonclick,
            ' so listeners are not told the identifier changed.
            _Fid = value
        End Set
    End Property
#End Region



End Class

''' <summary>
''' Builds an editor form inside a panel the caller supplies and reports user edits as events. The
''' form has two chainage text boxes, each with a pointer button, fourteen drop-down lists, two
''' check boxes and sixteen labels. The constructor must run first: it creates every control, lays
''' the controls out in fixed rows and only then wires their handlers. Text, selection and check
''' changes all go through dataEdit, which raises dataEditE, except the road list, which goes
''' through comboEdit to comboEditE; the two pointer buttons raise buttonclick carrying the text box
''' beside them. The fid property holds the id passed to the constructor.
''' </summary>
Public Class clsEd2Tab15
    Implements IEditor2
    ''' <summary>
    ''' Not tied to IEditor2, so only a listener holding a clsEd2Tab15 reference can handle it; it
    ''' passes the road list so the handler can read its selection directly.
    ''' </summary>
    Public Event comboEditE(ByVal cbo As System.Windows.Forms.ComboBox)
    ''' <summary>
    ''' Carries no arguments: a listener learns that some field changed, not which one, and must
    ''' read the public controls itself.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument is the chainage text box paired with the clicked button, letting one handler
    ''' serve both the start and the end button.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Runs on the start button's Click; the listener receives the start chainage box, not the
    ''' button.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' The field is read at click time, so the event carries whichever TextBox the field refers
        ' to then.
        RaiseEvent buttonclick(txtD013StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same as buttonStartclicked but hands over the end chainage box, so a listener tells the two
    ''' buttons apart only by which text box arrives.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD013EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Shared target for the TextChanged, SelectedIndexChanged and CheckedChanged events of every
    ''' input except the road list and the two buttons; as an IEditor2 member it also lets callers
    ''' raise dataEditE directly.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' RaiseEvent is synchronous, so all dataEditE listeners finish before the control's own
        ' change notification returns.
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Only the road list's SelectedIndexChanged reaches here, so a road change raises comboEditE
    ''' and not dataEditE; a listener that wants every edit has to handle both events.
    ''' </summary>
    Public Sub comboEdit()
        ' The live ComboBox is passed, so the handler sees its items and SelectedIndex as they are
        ' at the moment of the change.
        RaiseEvent comboEditE(cbo013RoadtoCopyfrom_x3)
    End Sub
    ''' <summary>
    ''' The steps run in this order: create the controls, add them to the panel while layout is
    ''' suspended, set each control's properties, resume layout, then attach images and handlers.
    ''' Handlers come last, so nothing done during setup reaches this class's events. Inside this
    ''' method the name Panel1 means the parameter, so the caller's panel is the one configured and
    ''' filled.
    ''' </summary>
    Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        ' classID is stored unchecked; the fid property returns it until a caller sets a new
        ' value.
        _Fid = classID


        ' Every control is created before any is added or configured, so the Add calls and With
        ' blocks below never meet a Nothing field.
        Label013_x1 = New System.Windows.Forms.Label
        txtD013StartChainage_x1 = New System.Windows.Forms.TextBox
        cmd013StartChainage_x1 = New System.Windows.Forms.Button
        Label013_x2 = New System.Windows.Forms.Label
        txtD013EndChainage_x2 = New System.Windows.Forms.TextBox
        cmd013EndChainage_x2 = New System.Windows.Forms.Button
        Label013_x3 = New System.Windows.Forms.Label
        cbo013RoadtoCopyfrom_x3 = New System.Windows.Forms.ComboBox
        Label013_x4 = New System.Windows.Forms.Label
        cbo013CopyMethod_x4 = New System.Windows.Forms.ComboBox
        Label013_x5 = New System.Windows.Forms.Label
        cbo013Code1_x5 = New System.Windows.Forms.ComboBox
        Label013_x6 = New System.Windows.Forms.Label
        cbo013Copyfrom_x6 = New System.Windows.Forms.ComboBox
        Label013_x7 = New System.Windows.Forms.Label
        cbo013Code2_x7 = New System.Windows.Forms.ComboBox
        Label013_x8 = New System.Windows.Forms.Label
        cbo013Copyfrom_x8 = New System.Windows.Forms.ComboBox
        Label013_x9 = New System.Windows.Forms.Label
        cbo013Code3_x9 = New System.Windows.Forms.ComboBox
        Label013_x10 = New System.Windows.Forms.Label
        cbo013Copyfrom_x10 = New System.Windows.Forms.ComboBox
        Label013_x11 = New System.Windows.Forms.Label
        cbo013Code4_x11 = New System.Windows.Forms.ComboBox
        Label013_x12 = New System.Windows.Forms.Label
        cbo013Copyfrom_x12 = New System.Windows.Forms.ComboBox
        Label013_x13 = New System.Windows.Forms.Label
        cbo013Code5_x13 = New System.Windows.Forms.ComboBox
        Label013_x14 = New System.Windows.Forms.Label
        cbo013Copyfrom_x14 = New System.Windows.Forms.ComboBox
        Label013_x15 = New System.Windows.Forms.Label
        cbo013Code6_x15 = New System.Windows.Forms.ComboBox
        Label013_x16 = New System.Windows.Forms.Label
        cbo013Copyfrom_x16 = New System.Windows.Forms.ComboBox
        chk013CreateChainageatStart_x17 = New System.Windows.Forms.CheckBox
        chk013CreateChainageatEnd_x18 = New System.Windows.Forms.CheckBox

        ' SuspendLayout holds off layout passes while controls are added and the panel's own size
        ' and location change, so layout happens once at the end instead of after each change.
        Panel1.SuspendLayout()
        With Panel1
            ' The content ends at y 449, the last check box's 425 plus its height of 24; with 5
            ' pixels of padding that fills the 454 height set below, and AutoScroll adds scroll
            ' bars whenever the panel is shown smaller.
            .AutoScroll = True
            ' Controls are added label then input, row by row from the top; z-order follows this
            ' add order, while keyboard order comes from the TabIndex values set later.
            .Controls.Add(Label013_x1)
            .Controls.Add(txtD013StartChainage_x1)
            .Controls.Add(cmd013StartChainage_x1)
            .Controls.Add(Label013_x2)
            .Controls.Add(txtD013EndChainage_x2)
            .Controls.Add(cmd013EndChainage_x2)
            .Controls.Add(Label013_x3)
            .Controls.Add(cbo013RoadtoCopyfrom_x3)
            .Controls.Add(Label013_x4)
            .Controls.Add(cbo013CopyMethod_x4)
            .Controls.Add(Label013_x5)
            .Controls.Add(cbo013Code1_x5)
            .Controls.Add(Label013_x6)
            .Controls.Add(cbo013Copyfrom_x6)
            .Controls.Add(Label013_x7)
            .Controls.Add(cbo013Code2_x7)
            .Controls.Add(Label013_x8)
            .Controls.Add(cbo013Copyfrom_x8)
            .Controls.Add(Label013_x9)
            .Controls.Add(cbo013Code3_x9)
            .Controls.Add(Label013_x10)
            .Controls.Add(cbo013Copyfrom_x10)
            .Controls.Add(Label013_x11)
            .Controls.Add(cbo013Code4_x11)
            .Controls.Add(Label013_x12)
            .Controls.Add(cbo013Copyfrom_x12)
            .Controls.Add(Label013_x13)
            .Controls.Add(cbo013Code5_x13)
            .Controls.Add(Label013_x14)
            .Controls.Add(cbo013Copyfrom_x14)
            .Controls.Add(Label013_x15)
            .Controls.Add(cbo013Code6_x15)
            .Controls.Add(Label013_x16)
            .Controls.Add(cbo013Copyfrom_x16)
            .Controls.Add(chk013CreateChainageatStart_x17)
            .Controls.Add(chk013CreateChainageatEnd_x18)
            ' These settings overwrite whatever position, size and font the caller gave the panel,
            ' so the editor always sits at 90,26 and measures 470 by 454.
            .Location = New System.Drawing.Point(90, 26)
            ' The combo boxes set no font of their own, so they inherit this Tahoma 8.25 from the
            ' panel; the other controls set the same font explicitly.
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            ' The panel's Name is set to Panel1 whatever name the caller had given it.
            .Name = "Panel1"
            .Padding = New System.Windows.Forms.Padding(5)
            .Size = New System.Drawing.Size(470, 454)
            ' This TabIndex orders the panel among its parent's controls, not the controls inside
            ' it.
            .TabIndex = 1
        End With
        ' The layout uses two columns: labels at x 18 and inputs at x 178, each 152 wide, with the
        ' pointer buttons at x 336. Rows step down 24 pixels from y 11, so row n sits at 11 + 24 ×
        ' (n − 1); the sixteenth row, the last copy-from list, lands at 11 + 24 × 15 = 371.
        With Label013_x1
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 11)
            .Name = "Label013_x1"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            ' Labels cannot take focus, so their TabIndex only orders them among siblings; the
            ' inputs' numbering from 0 at the top sets the tab path.
            .TabIndex = 19
            ' Only the two chainage labels take their text from zdat.variableItems.returnString,
            ' passing a number and an English string; every other label below uses a fixed
            ' literal.
            .Text = zdat.variableItems.returnString(85, "Start Chainage")
        End With
        With txtD013StartChainage_x1
            .AcceptsReturn = True
            .BackColor = System.Drawing.SystemColors.Window
            .Cursor = System.Windows.Forms.Cursors.IBeam
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.WindowText
            ' Same y as its label so the row reads across; the 21-pixel-high box sits in a
            ' 24-pixel row, leaving 3 pixels before the next row.
            .Location = New System.Drawing.Point(178, 11)
            ' MaxLength 0 sets no application limit on how much text can be typed or pasted.
            .MaxLength = 0
            .Name = "txtD013StartChainage_x1"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 21)
            ' TabIndex 0 makes the start chainage box the first stop when tabbing through the
            ' panel.
            .TabIndex = 0
        End With
        With cmd013StartChainage_x1
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            ' x 336 is the input column's 178 plus its 152 width plus a 6-pixel gap, so the 22 by
            ' 22 button sits just right of the text box.
            .Location = New System.Drawing.Point(336, 11)
            .Name = "cmd013StartChainage_x1"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(22, 22)
            .TabIndex = 1
            ' False lets the Control back colour set above show instead of the visual style
            ' colour; the pointer image is applied after layout resumes.
            .UseVisualStyleBackColor = False

        End With
        With Label013_x2
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 35)
            .Name = "Label013_x2"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 24
            .Text = zdat.variableItems.returnString(97, "End Chainage")
        End With
        With txtD013EndChainage_x2
            .AcceptsReturn = True
            .BackColor = System.Drawing.SystemColors.Window
            .Cursor = System.Windows.Forms.Cursors.IBeam
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.WindowText
            .Location = New System.Drawing.Point(178, 35)
            .MaxLength = 0
            .Name = "txtD013EndChainage_x2"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 21)
            ' TabIndex 2, after the start button's 1, keeps tab order row by row: start box, start
            ' button, end box, end button.
            .TabIndex = 2
        End With
        With cmd013EndChainage_x2
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(336, 35)
            .Name = "cmd013EndChainage_x2"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(22, 22)
            .TabIndex = 3
            .UseVisualStyleBackColor = False

        End With
        With Label013_x3
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 59)
            .Name = "Label013_x3"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 28
            .Text = "Road to Copy from"
        End With
        With cbo013RoadtoCopyfrom_x3
            ' DropDownList blocks typing, so the value can only be one of the list's items; the
            ' constructor adds none, so each list starts empty with SelectedIndex -1, and no
            ' selection event fires until a selection is made.
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 59)
            .Name = "cbo013RoadtoCopyfrom_x3"
            ' Height 21 matches the text boxes, so both kinds of input line up in the same column.
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 4
        End With
        With Label013_x4
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 83)
            .Name = "Label013_x4"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 30
            .Text = "Copy Method"
        End With
        ' Changes to the copy method go to dataEdit like the lists below; only the road list above
        ' has its own event.
        With cbo013CopyMethod_x4
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 83)
            .Name = "cbo013CopyMethod_x4"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 5
        End With
        With Label013_x5
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 107)
            .Name = "Label013_x5"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 32
            .Text = "Code 1"
        End With
        ' From here each Code list is followed by a Copy from list, giving six pairs from row 5 (y
        ' 107) to row 16 (y 371).
        With cbo013Code1_x5
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 107)
            .Name = "cbo013Code1_x5"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 6
        End With
        With Label013_x6
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 131)
            .Name = "Label013_x6"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 34
            ' Six labels share the text "Copy from"; on screen they are told apart only by the
            ' Code row above each.
            .Text = "Copy from"
        End With
        With cbo013Copyfrom_x6
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 131)
            .Name = "cbo013Copyfrom_x6"
            .Size = New System.Drawing.Size(152, 21)
            ' TabIndex climbs by one per input down the column, so this list at 7 follows Code 1
            ' at 6.
            .TabIndex = 7
        End With
        With Label013_x7
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 155)
            .Name = "Label013_x7"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 36
            .Text = "Code 2"
        End With
        With cbo013Code2_x7
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 155)
            .Name = "cbo013Code2_x7"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 8
        End With
        With Label013_x8
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 179)
            .Name = "Label013_x8"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 38
            .Text = "Copy from"
        End With
        With cbo013Copyfrom_x8
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 179)
            .Name = "cbo013Copyfrom_x8"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 9
        End With
        With Label013_x9
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 203)
            .Name = "Label013_x9"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 40
            .Text = "Code 3"
        End With
        With cbo013Code3_x9
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 203)
            .Name = "cbo013Code3_x9"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 10
        End With
        With Label013_x10
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 227)
            .Name = "Label013_x10"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 42
            .Text = "Copy from"
        End With
        With cbo013Copyfrom_x10
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 227)
            .Name = "cbo013Copyfrom_x10"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 11
        End With
        With Label013_x11
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 251)
            .Name = "Label013_x11"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 44
            .Text = "Code 4"
        End With
        With cbo013Code4_x11
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 251)
            .Name = "cbo013Code4_x11"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 12
        End With
        With Label013_x12
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 275)
            .Name = "Label013_x12"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 46
            .Text = "Copy from"
        End With
        With cbo013Copyfrom_x12
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 275)
            .Name = "cbo013Copyfrom_x12"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 13
        End With
        With Label013_x13
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            ' Row 13: 11 + 24 × 12 = 299, the same y as the paired combo box.
            .Location = New System.Drawing.Point(18, 299)
            .Name = "Label013_x13"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 48
            .Text = "Code 5"
        End With
        With cbo013Code5_x13
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 299)
            .Name = "cbo013Code5_x13"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 14
        End With
        With Label013_x14
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 323)
            .Name = "Label013_x14"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 50
            .Text = "Copy from"
        End With
        With cbo013Copyfrom_x14
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 323)
            .Name = "cbo013Copyfrom_x14"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 15
        End With
        With Label013_x15
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 347)
            .Name = "Label013_x15"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 52
            .Text = "Code 6"
        End With
        With cbo013Code6_x15
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 347)
            .Name = "cbo013Code6_x15"
            .Size = New System.Drawing.Size(152, 21)
            .TabIndex = 16
        End With
        With Label013_x16
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(18, 371)
            .Name = "Label013_x16"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 54
            .Text = "Copy from"
        End With
        With cbo013Copyfrom_x16
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            .Location = New System.Drawing.Point(178, 371)
            .Name = "cbo013Copyfrom_x16"
            .Size = New System.Drawing.Size(152, 21)
            ' TabIndex 17 belongs to the last list; the two check boxes follow with 18 and 19.
            .TabIndex = 17
        End With
        ' The check boxes sit in the input column with no separate label, their own text serving
        ' as the caption; the first sits 30 pixels below the last list row (371 + 30 = 401), a
        ' wider gap than the usual 24.
        With chk013CreateChainageatStart_x17
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(178, 401)     'Moved from x = 181 and width 149 to suit length of text of checkbox
            .Name = "chk013CreateChainageatStart_x17"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)           'Was 17
            .TabIndex = 18
            .Text = "Create Chainage at Start"
            .UseVisualStyleBackColor = False
        End With
        ' Placed 24 below the start check box, at 425; its bottom edge at 449 is the lowest point
        ' of the content.
        With chk013CreateChainageatEnd_x18
            .BackColor = System.Drawing.SystemColors.Control
            .Cursor = System.Windows.Forms.Cursors.Default
            .Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .ForeColor = System.Drawing.SystemColors.ControlText
            .Location = New System.Drawing.Point(178, 425) 'Moved from x = 181 and width 149 to suit length of text of checkbox
            .Name = "chk013CreateChainageatEnd_x18"
            .RightToLeft = System.Windows.Forms.RightToLeft.No
            .Size = New System.Drawing.Size(152, 24)
            .TabIndex = 19
            .Text = "Create Chainage at End"
            .UseVisualStyleBackColor = False
        End With
        ' ResumeLayout(False) ends the suspension without a layout pass, and PerformLayout then
        ' runs a single pass over all the controls added above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both buttons share one resource image; Center draws it unscaled in the middle of the 22
        ' by 22 button.
        Me.cmd013StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd013StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd013EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd013EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' TextChanged fires on every keystroke, so dataEditE is raised once per character typed or
        ' deleted, not only when editing ends.
        AddHandler txtD013StartChainage_x1.TextChanged, AddressOf dataEdit
        ' The target methods take no parameters; Visual Basic's relaxed delegate conversion lets
        ' them stand in for the EventHandler signature here and on the other AddHandler lines.
        AddHandler cmd013StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD013EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd013EndChainage_x2.Click, AddressOf buttonEndclicked
        ' The road list is the only input routed to comboEdit; every other list below goes to
        ' dataEdit.
        AddHandler cbo013RoadtoCopyfrom_x3.SelectedIndexChanged, AddressOf comboEdit
        AddHandler cbo013CopyMethod_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Code1_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Copyfrom_x6.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Code2_x7.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Copyfrom_x8.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Code3_x9.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Copyfrom_x10.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Code4_x11.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Copyfrom_x12.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Code5_x13.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Copyfrom_x14.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Code6_x15.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo013Copyfrom_x16.SelectedIndexChanged, AddressOf dataEdit
        ' CheckedChanged fires on both checking and unchecking, so each toggle raises dataEditE.
        AddHandler chk013CreateChainageatStart_x17.CheckedChanged, AddressOf dataEdit
        AddHandler chk013CreateChainageatEnd_x18.CheckedChanged, AddressOf dataEdit
    End Sub
    Public WithEvents Panel1 As Panel
    ''' <summary>
    ''' The control fields are Public so host code can read and fill them directly; none has a
    ''' Handles clause here, so all event wiring in this class goes through the AddHandler calls in
    ''' New.
    ''' </summary>
    Public WithEvents Label013_x1 As Label
    Public WithEvents txtD013StartChainage_x1 As TextBox
    Public WithEvents cmd013StartChainage_x1 As Button
    Public WithEvents Label013_x2 As Label
    Public WithEvents txtD013EndChainage_x2 As TextBox
    Public WithEvents cmd013EndChainage_x2 As Button
    Public WithEvents Label013_x3 As Label
    Public WithEvents cbo013RoadtoCopyfrom_x3 As ComboBox
    Public WithEvents Label013_x4 As Label
    Public WithEvents cbo013CopyMethod_x4 As ComboBox
    Public WithEvents Label013_x5 As Label
    Public WithEvents cbo013Code1_x5 As ComboBox
    Public WithEvents Label013_x6 As Label
    Public WithEvents cbo013Copyfrom_x6 As ComboBox
    Public WithEvents Label013_x7 As Label
    Public WithEvents cbo013Code2_x7 As ComboBox
    Public WithEvents Label013_x8 As Label
    Public WithEvents cbo013Copyfrom_x8 As ComboBox
    Public WithEvents Label013_x9 As Label
    Public WithEvents cbo013Code3_x9 As ComboBox
    Public WithEvents Label013_x10 As Label
    Public WithEvents cbo013Copyfrom_x10 As ComboBox
    Public WithEvents Label013_x11 As Label
    Public WithEvents cbo013Code4_x11 As ComboBox
    Public WithEvents Label013_x12 As Label
    Public WithEvents cbo013Copyfrom_x12 As ComboBox
    Public WithEvents Label013_x13 As Label
    Public WithEvents cbo013Code5_x13 As ComboBox
    Public WithEvents Label013_x14 As Label
    Public WithEvents cbo013Copyfrom_x14 As ComboBox
    Public WithEvents Label013_x15 As Label
    Public WithEvents cbo013Code6_x15 As ComboBox
    Public WithEvents Label013_x16 As Label
    Public WithEvents cbo013Copyfrom_x16 As ComboBox
    Public WithEvents chk013CreateChainageatStart_x17 As CheckBox
    Public WithEvents chk013CreateChainageatEnd_x18 As CheckBox

    ''' <summary>
    ''' Required by IEditor2; the body sets no return value, so a call yields 0, the default Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Backing store for fid, first set from classID in New.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Exposed through IEditor2, so a host can read or replace the id without knowing this class;
    ''' nothing else in the class reads it.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            ' Any value is accepted unchecked, and setting it raises none of this class's events.
            _Fid = value
        End Set
    End Property

End Class

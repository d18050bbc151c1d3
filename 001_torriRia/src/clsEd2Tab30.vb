''' <summary>
''' Builds a data-entry editor inside a panel that the caller passes in, laying out thirteen rows of
''' label plus input control and passing the controls' events on through the IEditor2 interface.
''' Every text box TextChanged and combo box SelectedIndexChanged goes to dataEdit, which raises the
''' argument-less dataEditE. The two chainage buttons raise buttonclick with their matching text
''' box, so a listener knows which field to fill, and the colour button raises buttonColour with the
''' button itself. The constructor does all of the setup and wires the handlers last, and the class
''' id it receives is kept in _Fid for the fid property.
''' </summary>
Public Class clsEd2Tab30 : Implements IEditor2

''' <summary>
''' This event is raised when the textbo is changed.
''' </summary>
Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Holds the class id given to the constructor; the fid property reads and replaces it, and
    ''' nothing else here uses it.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Runs when cmd028StartChainage_x2 is clicked, as wired in the constructor. It has no
    ''' parameters, so VB relaxed delegate conversion lets AddressOf bind it to Click. It passes the
    ''' start chainage text box, so a listener can write its result into that field instead of
    ''' working out which field is meant.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' In VB, RaiseEvent does nothing when no handler is attached, so a click before any
        ' listener subscribes is ignored without error.
        RaiseEvent buttonclick(txtD028StartChainage_x2)
    End Sub
    ''' <summary>
    ''' Works like buttonStartclicked but is wired to cmd028EndChainage_x3 and hands over the end
    ''' chainage text box, so one buttonclick listener serves both fields and tells them apart by
    ''' the argument.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD028EndChainage_x3)
    End Sub

    ''' <summary>
    ''' One handler shared by twelve controls: five text boxes through TextChanged and seven combo
    ''' boxes through SelectedIndexChanged. dataEditE has no arguments, so listeners learn only that
    ''' something changed, not which field. TextChanged also fires when code sets Text, so loading
    ''' values into the editor raises dataEditE once for each field that changes.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Wired to the colour button's Click event. It raises buttonColour with cmd028Colour_x11, and
    ''' a listener then works on that button directly, not on a text box.
    ''' </summary>
    Public Sub buttonLowerColour()
        RaiseEvent buttonColour(cmd028Colour_x11)
    End Sub


    ''' <summary>
    ''' This event is raised when a chainage button on the editor is clicked. The sender is a reference to the textbox used to gather the result
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' This event is raised when the lower connection colour button is clicked. The sender is the button which raised the event
    ''' </summary>
    Public Event buttonColour(ByVal button As Button)

    ''' <summary>
    ''' Raises buttonColour with the same cmd028Colour_x11 as buttonLowerColour, so a listener gets
    ''' the same argument from both and cannot tell them apart by it.
    ''' </summary>
    Public Sub buttonUpperColour()
        RaiseEvent buttonColour(cmd028Colour_x11)
    End Sub

    ''' <summary>
    ''' The parameter named Panel1 hides the field of the same name, so every Panel1 statement in
    ''' this constructor acts on the caller's panel. Order matters: create the controls, add them
    ''' under suspended layout, set their properties, resume layout, then attach the handlers so
    ''' that setup does not raise dataEditE.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID

        ' All controls are created before any is added or configured, so no Controls.Add call
        ' below receives Nothing.
        Me.Label028_x1 = New System.Windows.Forms.Label()
        Me.txtS028Name_x1 = New System.Windows.Forms.TextBox()
        Me.Label028_x2 = New System.Windows.Forms.Label()
        Me.txtD028StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd028StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label028_x3 = New System.Windows.Forms.Label()
        Me.txtD028EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd028EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label028_x4 = New System.Windows.Forms.Label()
        Me.cbo028DrainModel_x4 = New System.Windows.Forms.ComboBox()
        Me.Label028_x5 = New System.Windows.Forms.Label()
        Me.cbo028HelperSurface_x5 = New System.Windows.Forms.ComboBox()
        Me.Label028_x6 = New System.Windows.Forms.Label()
        Me.txtS028XsectWidthHelper_x6 = New System.Windows.Forms.TextBox()
        Me.Label028_x7 = New System.Windows.Forms.Label()
        Me.cbo028Side_x7 = New System.Windows.Forms.ComboBox()
        Me.Label028_x8 = New System.Windows.Forms.Label()
        Me.cbo028MainRoadName_x8 = New System.Windows.Forms.ComboBox()
        Me.Label028_x9 = New System.Windows.Forms.Label()
        Me.cbo028UseWidening_x9 = New System.Windows.Forms.ComboBox()
        Me.Label028_x10 = New System.Windows.Forms.Label()
        Me.txtD028WidenBy_x10 = New System.Windows.Forms.TextBox()
        Me.Label028_x11 = New System.Windows.Forms.Label()
        Me.cmd028Colour_x11 = New System.Windows.Forms.Button()
        Me.Label028_x12 = New System.Windows.Forms.Label()
        Me.cbo028Selectable_x12 = New System.Windows.Forms.ComboBox()
        Me.Label028_x13 = New System.Windows.Forms.Label()
        Me.cbo028Active_x13 = New System.Windows.Forms.ComboBox()

        ' Layout is suspended while twenty-eight controls are added and placed, so the panel does
        ' one layout pass at the end instead of one per change. AutoScroll shows scroll bars only
        ' if the content outgrows the panel: the last row ends at 299 + 24 = 323, which fits in
        ' the 382 pixel height set below unless the panel is shrunk later.
        Panel1.SuspendLayout()
        Panel1.AutoScroll = True

        ' The order of adding sets z-order only. Keyboard tab order comes from the TabIndex values
        ' set below, not from this sequence.
        Panel1.Controls.Add(Me.Label028_x1)
        Panel1.Controls.Add(Me.txtS028Name_x1)
        Panel1.Controls.Add(Me.Label028_x2)
        Panel1.Controls.Add(Me.txtD028StartChainage_x2)
        Panel1.Controls.Add(Me.cmd028StartChainage_x2)
        Panel1.Controls.Add(Me.Label028_x3)
        Panel1.Controls.Add(Me.txtD028EndChainage_x3)
        Panel1.Controls.Add(Me.cmd028EndChainage_x3)
        Panel1.Controls.Add(Me.Label028_x4)
        Panel1.Controls.Add(Me.cbo028DrainModel_x4)
        Panel1.Controls.Add(Me.Label028_x5)
        Panel1.Controls.Add(Me.cbo028HelperSurface_x5)
        Panel1.Controls.Add(Me.Label028_x6)
        Panel1.Controls.Add(Me.txtS028XsectWidthHelper_x6)
        Panel1.Controls.Add(Me.Label028_x7)
        Panel1.Controls.Add(Me.cbo028Side_x7)
        Panel1.Controls.Add(Me.Label028_x8)
        Panel1.Controls.Add(Me.cbo028MainRoadName_x8)
        Panel1.Controls.Add(Me.Label028_x9)
        Panel1.Controls.Add(Me.cbo028UseWidening_x9)
        Panel1.Controls.Add(Me.Label028_x10)
        Panel1.Controls.Add(Me.txtD028WidenBy_x10)
        Panel1.Controls.Add(Me.Label028_x11)
        Panel1.Controls.Add(Me.cmd028Colour_x11)
        Panel1.Controls.Add(Me.Label028_x12)
        Panel1.Controls.Add(Me.cbo028Selectable_x12)
        Panel1.Controls.Add(Me.Label028_x13)
        Panel1.Controls.Add(Me.cbo028Active_x13)

        ' These assignments replace any font, position, name, padding and size the caller gave the
        ' panel, so the panel always ends up at (55, 71) and 470 by 382 pixels. 8.25! is a Single
        ' literal, and the Byte argument is the GDI character set.
        Panel1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New Point(55, 71)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New Size(470, 382)
        Panel1.TabIndex = 1
        'Label028_x1
        Me.Label028_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are 24 pixels apart starting at y = 11, so row n sits at 11 + 24 × (n − 1). For the
        ' thirteenth row, Active, that is 11 + 24 × 12 = 299. Labels span x 18 to 170, inputs span
        ' 178 to 330, and the small chainage buttons span 336 to 358. The _xN suffix on each
        ' control matches its row number.
        Me.Label028_x1.Location = New Point(18, 11)
        Me.Label028_x1.Name = "Label028_x1"
        Me.Label028_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x1.Size = New Size(152, 24)
        ' Labels keep a TabIndex but a Label is not a tab stop by default, so these numbers only
        ' leave gaps in the sequence.
        Me.Label028_x1.TabIndex = 17
        ' Most label captions are fixed English strings. The two chainage captions below are built
        ' differently.
        Me.Label028_x1.Text = "Name"
        'txtS028Name_x1
        Me.txtS028Name_x1.AcceptsReturn = True
        Me.txtS028Name_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtS028Name_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS028Name_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtS028Name_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS028Name_x1.Location = New Point(178, 11)
        ' On a WinForms text box, MaxLength 0 removes the per-control character limit instead of
        ' blocking input. The same setting is used on every text box here.
        Me.txtS028Name_x1.MaxLength = 0
        Me.txtS028Name_x1.Name = "txtS028Name_x1"
        Me.txtS028Name_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS028Name_x1.Size = New Size(152, 21)
        Me.txtS028Name_x1.TabIndex = 18
        'Label028_x2
        Me.Label028_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x2.Location = New Point(18, 35)
        Me.Label028_x2.Name = "Label028_x2"
        Me.Label028_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x2.Size = New Size(152, 24)
        Me.Label028_x2.TabIndex = 20
        ' This caption comes from zdat.variableItems.returnString, called with key 85 and the
        ' literal caption as its second argument, unlike the fixed-string captions. Changing the
        ' key changes which entry is looked up.
        Me.Label028_x2.Text = zdat.variableItems.returnString(85, "Start Chainage")
        'txtD028StartChainage_x2
        Me.txtD028StartChainage_x2.AcceptsReturn = True
        Me.txtD028StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD028StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD028StartChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD028StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD028StartChainage_x2.Location = New Point(178, 35)
        Me.txtD028StartChainage_x2.MaxLength = 0
        Me.txtD028StartChainage_x2.Name = "txtD028StartChainage_x2"
        Me.txtD028StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD028StartChainage_x2.Size = New Size(152, 21)
        ' The start chainage box has TabIndex 19 and the end chainage box 21, so Tab moves from
        ' Name (18) straight down to these two before reaching either chainage button.
        Me.txtD028StartChainage_x2.TabIndex = 19
        'cmd028StartChainage_x2
        Me.cmd028StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd028StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd028StartChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd028StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd028StartChainage_x2.Location = New Point(336, 35)
        Me.cmd028StartChainage_x2.Name = "cmd028StartChainage_x2"
        Me.cmd028StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd028StartChainage_x2.Size = New Size(22, 22)
        ' Tab order follows TabIndex, not position. After the name box (18), start box (19) and
        ' end box (21), focus goes to this button (22), then Drain Model (23), Helper Surface
        ' (25), the end chainage button (26), Xsect Width Helper (27), and so on down to Active
        ' (40) and the colour button (42). Renumbering one value changes where focus jumps.
        Me.cmd028StartChainage_x2.TabIndex = 22
        ' With UseVisualStyleBackColor off, the button is painted with the BackColor set above
        ' instead of the visual style's colour.
        Me.cmd028StartChainage_x2.UseVisualStyleBackColor = False
        'Label028_x3
        Me.Label028_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x3.Location = New Point(18, 59)
        Me.Label028_x3.Name = "Label028_x3"
        Me.Label028_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x3.Size = New Size(152, 24)
        Me.Label028_x3.TabIndex = 24
        ' Built like the start chainage caption, but with key 97.
        Me.Label028_x3.Text = zdat.variableItems.returnString(97, "End Chainage")
        'txtD028EndChainage_x3
        Me.txtD028EndChainage_x3.AcceptsReturn = True
        Me.txtD028EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD028EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD028EndChainage_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD028EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD028EndChainage_x3.Location = New Point(178, 59)
        Me.txtD028EndChainage_x3.MaxLength = 0
        Me.txtD028EndChainage_x3.Name = "txtD028EndChainage_x3"
        Me.txtD028EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD028EndChainage_x3.Size = New Size(152, 21)
        Me.txtD028EndChainage_x3.TabIndex = 21
        'cmd028EndChainage_x3
        Me.cmd028EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd028EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd028EndChainage_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd028EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd028EndChainage_x3.Location = New Point(336, 59)
        Me.cmd028EndChainage_x3.Name = "cmd028EndChainage_x3"
        Me.cmd028EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd028EndChainage_x3.Size = New Size(22, 22)
        Me.cmd028EndChainage_x3.TabIndex = 26
        Me.cmd028EndChainage_x3.UseVisualStyleBackColor = False
        'Label028_x4
        Me.Label028_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x4.Location = New Point(18, 83)
        Me.Label028_x4.Name = "Label028_x4"
        Me.Label028_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x4.Size = New Size(152, 24)
        Me.Label028_x4.TabIndex = 28
        Me.Label028_x4.Text = "Drain Model"
        'cbo028DrainModel_x4
        Me.cbo028DrainModel_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo028DrainModel_x4.Location = New Point(178, 83)
        Me.cbo028DrainModel_x4.Name = "cbo028DrainModel_x4"
        Me.cbo028DrainModel_x4.Size = New Size(152, 21)
        Me.cbo028DrainModel_x4.TabIndex = 23
        'Label028_x5
        Me.Label028_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x5.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x5.Location = New Point(18, 107)
        Me.Label028_x5.Name = "Label028_x5"
        Me.Label028_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x5.Size = New Size(152, 24)
        Me.Label028_x5.TabIndex = 30
        Me.Label028_x5.Text = "Helper Surface"
        'cbo028HelperSurface_x5
        Me.cbo028HelperSurface_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo028HelperSurface_x5.Location = New Point(178, 107)
        Me.cbo028HelperSurface_x5.Name = "cbo028HelperSurface_x5"
        Me.cbo028HelperSurface_x5.Size = New Size(152, 21)
        Me.cbo028HelperSurface_x5.TabIndex = 25
        'Label028_x6
        Me.Label028_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x6.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x6.Location = New Point(18, 131)
        Me.Label028_x6.Name = "Label028_x6"
        Me.Label028_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x6.Size = New Size(152, 24)
        Me.Label028_x6.TabIndex = 32
        Me.Label028_x6.Text = "Xsect Width Helper"
        'txtS028XsectWidthHelper_x6
        Me.txtS028XsectWidthHelper_x6.AcceptsReturn = True
        Me.txtS028XsectWidthHelper_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS028XsectWidthHelper_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS028XsectWidthHelper_x6.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtS028XsectWidthHelper_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS028XsectWidthHelper_x6.Location = New Point(178, 131)
        Me.txtS028XsectWidthHelper_x6.MaxLength = 0
        Me.txtS028XsectWidthHelper_x6.Name = "txtS028XsectWidthHelper_x6"
        Me.txtS028XsectWidthHelper_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS028XsectWidthHelper_x6.Size = New Size(152, 21)
        Me.txtS028XsectWidthHelper_x6.TabIndex = 27
        'Label028_x7
        Me.Label028_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x7.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x7.Location = New Point(18, 155)
        Me.Label028_x7.Name = "Label028_x7"
        Me.Label028_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x7.Size = New Size(152, 24)
        Me.Label028_x7.TabIndex = 34
        Me.Label028_x7.Text = "Side"
        'cbo028Side_x7
        Me.cbo028Side_x7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo028Side_x7.Location = New Point(178, 155)
        Me.cbo028Side_x7.Name = "cbo028Side_x7"
        Me.cbo028Side_x7.Size = New Size(152, 21)
        Me.cbo028Side_x7.TabIndex = 29
        'Label028_x8
        Me.Label028_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x8.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x8.Location = New Point(18, 179)
        Me.Label028_x8.Name = "Label028_x8"
        Me.Label028_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x8.Size = New Size(152, 24)
        Me.Label028_x8.TabIndex = 36
        Me.Label028_x8.Text = "Main Road Name"
        'cbo028MainRoadName_x8
        Me.cbo028MainRoadName_x8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo028MainRoadName_x8.Location = New Point(178, 179)
        Me.cbo028MainRoadName_x8.Name = "cbo028MainRoadName_x8"
        Me.cbo028MainRoadName_x8.Size = New Size(152, 21)
        Me.cbo028MainRoadName_x8.TabIndex = 31
        'Label028_x9
        Me.Label028_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x9.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x9.Location = New Point(18, 203)
        Me.Label028_x9.Name = "Label028_x9"
        Me.Label028_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x9.Size = New Size(152, 24)
        Me.Label028_x9.TabIndex = 37
        Me.Label028_x9.Text = "Use Widening"
        'cbo028UseWidening_x9
        Me.cbo028UseWidening_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo028UseWidening_x9.Location = New Point(178, 203)
        Me.cbo028UseWidening_x9.Name = "cbo028UseWidening_x9"
        Me.cbo028UseWidening_x9.Size = New Size(152, 21)
        Me.cbo028UseWidening_x9.TabIndex = 33
        'Label028_x10
        Me.Label028_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x10.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x10.Location = New Point(18, 227)
        Me.Label028_x10.Name = "Label028_x10"
        Me.Label028_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x10.Size = New Size(152, 24)
        Me.Label028_x10.TabIndex = 39
        Me.Label028_x10.Text = "Widen By"
        'txtD028WidenBy_x10
        Me.txtD028WidenBy_x10.AcceptsReturn = True
        Me.txtD028WidenBy_x10.BackColor = System.Drawing.SystemColors.Window
        Me.txtD028WidenBy_x10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD028WidenBy_x10.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD028WidenBy_x10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD028WidenBy_x10.Location = New Point(178, 227)
        Me.txtD028WidenBy_x10.MaxLength = 0
        Me.txtD028WidenBy_x10.Name = "txtD028WidenBy_x10"
        Me.txtD028WidenBy_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD028WidenBy_x10.Size = New Size(152, 21)
        Me.txtD028WidenBy_x10.TabIndex = 35
        'Label028_x11
        Me.Label028_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x11.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x11.Location = New Point(18, 251)
        Me.Label028_x11.Name = "Label028_x11"
        Me.Label028_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x11.Size = New Size(152, 24)
        Me.Label028_x11.TabIndex = 41
        Me.Label028_x11.Text = "Colour"
        'cmd028Colour_x11
        Me.cmd028Colour_x11.BackColor = System.Drawing.SystemColors.Control
        Me.cmd028Colour_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd028Colour_x11.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd028Colour_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd028Colour_x11.Location = New Point(178, 251)
        Me.cmd028Colour_x11.Name = "cmd028Colour_x11"
        Me.cmd028Colour_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' This button is 72 pixels wide and has no Text or image set here. buttonColour passes the
        ' button itself, so a listener can act on it, for example on its BackColor.
        Me.cmd028Colour_x11.Size = New Size(72, 24)
        Me.cmd028Colour_x11.TabIndex = 42
        Me.cmd028Colour_x11.UseVisualStyleBackColor = False
        'Label028_x12
        Me.Label028_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x12.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x12.Location = New Point(18, 275)
        Me.Label028_x12.Name = "Label028_x12"
        Me.Label028_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x12.Size = New Size(152, 24)
        Me.Label028_x12.TabIndex = 43
        Me.Label028_x12.Text = "Selectable"
        'cbo028Selectable_x12
        Me.cbo028Selectable_x12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo028Selectable_x12.Location = New Point(178, 275)
        Me.cbo028Selectable_x12.Name = "cbo028Selectable_x12"
        Me.cbo028Selectable_x12.Size = New Size(152, 21)
        Me.cbo028Selectable_x12.TabIndex = 38
        'Label028_x13
        Me.Label028_x13.BackColor = System.Drawing.SystemColors.Control
        Me.Label028_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label028_x13.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label028_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label028_x13.Location = New Point(18, 299)
        Me.Label028_x13.Name = "Label028_x13"
        Me.Label028_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label028_x13.Size = New Size(152, 24)
        Me.Label028_x13.TabIndex = 44
        Me.Label028_x13.Text = "Active"
        'cbo028Active_x13
        Me.cbo028Active_x13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo028Active_x13.Location = New Point(178, 299)
        Me.cbo028Active_x13.Name = "cbo028Active_x13"
        Me.cbo028Active_x13.Size = New Size(152, 21)
        Me.cbo028Active_x13.TabIndex = 40
        ' ResumeLayout(False) lifts the suspension without an immediate pass, and PerformLayout
        ' then runs one pass over all the added controls.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        'cmd028StartChainage_x2
        Me.cmd028StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd028StartChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        'cmd028EndChainage_x3
        Me.cmd028EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd028EndChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' add data edited event handlers
        AddHandler Me.txtD028EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler Me.txtD028StartChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler Me.txtD028WidenBy_x10.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS028Name_x1.TextChanged, AddressOf dataEdit
        AddHandler Me.txtS028XsectWidthHelper_x6.TextChanged, AddressOf dataEdit
        AddHandler Me.cbo028Active_x13.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo028DrainModel_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo028HelperSurface_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo028MainRoadName_x8.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo028Selectable_x12.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo028Side_x7.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo028UseWidening_x9.SelectedIndexChanged, AddressOf dataEdit
        ' add the button click handlers
        AddHandler Me.cmd028StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler Me.cmd028EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler Me.cmd028Colour_x11.Click, AddressOf buttonLowerColour
    End Sub

    ''' <summary>
    ''' The controls are public WithEvents fields. The class has no members that read or write the
    ''' field values, so an owner gets and sets them through these fields directly.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label028_x1 As System.Windows.Forms.Label
    Public WithEvents txtS028Name_x1 As System.Windows.Forms.TextBox
    Public WithEvents Label028_x2 As System.Windows.Forms.Label
    Public WithEvents txtD028StartChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd028StartChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label028_x3 As System.Windows.Forms.Label
    Public WithEvents txtD028EndChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd028EndChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label028_x4 As System.Windows.Forms.Label
    Public WithEvents cbo028DrainModel_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label028_x5 As System.Windows.Forms.Label
    Public WithEvents cbo028HelperSurface_x5 As System.Windows.Forms.ComboBox
    Public WithEvents Label028_x6 As System.Windows.Forms.Label
    Public WithEvents txtS028XsectWidthHelper_x6 As System.Windows.Forms.TextBox
    Public WithEvents Label028_x7 As System.Windows.Forms.Label
    Public WithEvents cbo028Side_x7 As System.Windows.Forms.ComboBox
    Public WithEvents Label028_x8 As System.Windows.Forms.Label
    Public WithEvents cbo028MainRoadName_x8 As System.Windows.Forms.ComboBox
    Public WithEvents Label028_x9 As System.Windows.Forms.Label
    Public WithEvents cbo028UseWidening_x9 As System.Windows.Forms.ComboBox
    Public WithEvents Label028_x10 As System.Windows.Forms.Label
    Public WithEvents txtD028WidenBy_x10 As System.Windows.Forms.TextBox
    Public WithEvents Label028_x11 As System.Windows.Forms.Label
    Public WithEvents cmd028Colour_x11 As System.Windows.Forms.Button
    Public WithEvents Label028_x12 As System.Windows.Forms.Label
    Public WithEvents cbo028Selectable_x12 As System.Windows.Forms.ComboBox
    Public WithEvents Label028_x13 As System.Windows.Forms.Label
    Public WithEvents cbo028Active_x13 As System.Windows.Forms.ComboBox

#Region "Editor 2 Interface Requirements"
    ''' <summary>
    ''' Has an empty body, so every call returns 0, the default value of Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Returns and replaces _Fid directly with no checks, so Nothing or an empty string is stored
    ''' as given. The constructor's classID is its first value.
    ''' </summary>
    Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Builds a data-entry layout on a panel passed in by the caller: a start and end chainage, a new
''' code, an insert-after code, a surface, an alignment, a height adjustment and two create-chainage
''' check boxes. It then reports user activity to its host through the IEditor2 events. The
''' constructor creates every control, places it on the panel, and routes each text, selection or
''' check change to dataEdit, which raises dataEditE. A listener therefore learns only that
''' something changed and must read the public control fields to get the values. The two small
''' buttons beside the chainage boxes raise buttonclick with the TextBox next to them, so the
''' listener knows which box to fill. The classID given to the constructor is kept in _Fid and
''' exposed through the fid property.
''' </summary>
Public Class clsEd2Tab11


    Implements IEditor2


    ''' <summary>
    ''' Set from the constructor's classID and read or replaced only through the fid property; no
    ''' other member of the class uses it.
    ''' </summary>
    Private _Fid As String


    ''' <summary>
    ''' Carries no arguments. A handler cannot tell which control changed, and it fires for changes
    ''' made by code as well as by the user.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument is the chainage TextBox beside the clicked button, either start or end. A
    ''' handler can write a value straight into it, and that write then raises dataEditE through the
    ''' box's TextChanged wiring.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick


    ''' <summary>
    ''' Inside New the parameter named Panel1 shadows this field. Every Panel1 reference in the
    ''' constructor works on the caller's panel, and the constructor does not assign this field.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    Public WithEvents Label009_x1 As Label
    ''' <summary>
    ''' This is the box handed to buttonclick when the start button is pressed, so a value written
    ''' into it by a listener triggers dataEditE.
    ''' </summary>
    Public WithEvents txtD009StartChainage_x1 As TextBox
    Public WithEvents cmd009StartChainage_x1 As Button
    Public WithEvents Label009_x2 As Label
    Public WithEvents txtD009EndChainage_x2 As TextBox
    Public WithEvents cmd009EndChainage_x2 As Button
    Public WithEvents Label009_x3 As Label
    Public WithEvents txtS009NewCode_x3 As TextBox
    Public WithEvents Label009_x4 As Label
    ''' <summary>
    ''' The three combo boxes are created with no items, so nothing can be selected in them until
    ''' items are added to their Items collections.
    ''' </summary>
    Public WithEvents cbo009InsertAfterCode_x4 As ComboBox
    Public WithEvents Label009_x5 As Label
    Public WithEvents cbo009Surface_x5 As ComboBox
    Public WithEvents Label009_x6 As Label
    Public WithEvents cbo009Alignment_x6 As ComboBox
    Public WithEvents Label009_x7 As Label
    Public WithEvents txtS009HeightAdjustment_x7 As TextBox
    Public WithEvents chk009CreateChainageatStart_x8 As CheckBox
    Public WithEvents chk009CreateChainageatEnd_x9 As CheckBox

    ''' <summary>
    ''' Attached to the start button's Click event in New. It takes no parameters, and VB relaxed
    ''' delegate conversion lets it stand in for the (sender, e) handler signature.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD009StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Same pattern as the start button, but it passes the end chainage box so the listener can
    ''' tell the two requests apart.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD009EndChainage_x2)
    End Sub

    ''' <summary>
    ''' The single handler for every change event wired in New. It forwards nothing about the source
    ''' control, only the fact that a change happened.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Controls are created first, then added to the panel, then given their properties, and only
    ''' after that are their events wired. This order means none of the setup steps below can raise
    ''' dataEditE or buttonclick.
    ''' </summary>
    Sub New(ByVal Panel1 As Panel, ByVal classID As String)

        _Fid = classID

        Label009_x1 = New System.Windows.Forms.Label
        txtD009StartChainage_x1 = New System.Windows.Forms.TextBox
        cmd009StartChainage_x1 = New System.Windows.Forms.Button
        Label009_x2 = New System.Windows.Forms.Label
        txtD009EndChainage_x2 = New System.Windows.Forms.TextBox
        cmd009EndChainage_x2 = New System.Windows.Forms.Button
        Label009_x3 = New System.Windows.Forms.Label
        txtS009NewCode_x3 = New System.Windows.Forms.TextBox
        Label009_x4 = New System.Windows.Forms.Label
        cbo009InsertAfterCode_x4 = New System.Windows.Forms.ComboBox
        Label009_x5 = New System.Windows.Forms.Label
        cbo009Surface_x5 = New System.Windows.Forms.ComboBox
        Label009_x6 = New System.Windows.Forms.Label
        cbo009Alignment_x6 = New System.Windows.Forms.ComboBox
        Label009_x7 = New System.Windows.Forms.Label
        txtS009HeightAdjustment_x7 = New System.Windows.Forms.TextBox
        chk009CreateChainageatStart_x8 = New System.Windows.Forms.CheckBox
        chk009CreateChainageatEnd_x9 = New System.Windows.Forms.CheckBox
        ' Suspending layout while the eighteen controls are added and positioned avoids a layout
        ' pass after each Add. It is paired with ResumeLayout and PerformLayout at the end of the
        ' property block.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Label009_x1)
        Panel1.Controls.Add(txtD009StartChainage_x1)
        Panel1.Controls.Add(cmd009StartChainage_x1)
        Panel1.Controls.Add(Label009_x2)
        Panel1.Controls.Add(txtD009EndChainage_x2)
        Panel1.Controls.Add(cmd009EndChainage_x2)
        Panel1.Controls.Add(Label009_x3)
        Panel1.Controls.Add(txtS009NewCode_x3)
        Panel1.Controls.Add(Label009_x4)
        Panel1.Controls.Add(cbo009InsertAfterCode_x4)
        Panel1.Controls.Add(Label009_x5)
        Panel1.Controls.Add(cbo009Surface_x5)
        Panel1.Controls.Add(Label009_x6)
        Panel1.Controls.Add(cbo009Alignment_x6)
        Panel1.Controls.Add(Label009_x7)
        Panel1.Controls.Add(txtS009HeightAdjustment_x7)
        Panel1.Controls.Add(chk009CreateChainageatStart_x8)
        Panel1.Controls.Add(chk009CreateChainageatEnd_x9)
        ' A panel 470 by 270 leaves room for the lowest control, the end check box at y 215 with
        ' height 24, which ends at y 239.
        Panel1.Location = New System.Drawing.Point(11, 69)
        ' CType(0, Byte) is the GDI character-set argument; 0 selects the ANSI character set.
        ' Every control below repeats the same 8.25 point Tahoma font.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 270)
        Panel1.TabIndex = 1
        Label009_x1.BackColor = System.Drawing.SystemColors.Control
        Label009_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label009_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label009_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Labels sit at x 18 with width 152, so they end at x 170. The input column starts at x
        ' 178, leaving an 8 pixel gap.
        Label009_x1.Location = New System.Drawing.Point(18, 11)
        Label009_x1.Name = "Label009_x1"
        Label009_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label009_x1.Size = New System.Drawing.Size(152, 24)
        Label009_x1.TabIndex = 10
        ' The start and end labels take their text from zdat.variableItems.returnString with a
        ' number and an English fallback string. The other labels and check boxes use literal
        ' text.
        Label009_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        txtD009StartChainage_x1.AcceptsReturn = True
        txtD009StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD009StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD009StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txtD009StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD009StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 lifts the default 32767-character limit on the TextBox, so typed length
        ' is not capped here.
        txtD009StartChainage_x1.MaxLength = 0
        txtD009StartChainage_x1.Name = "txtD009StartChainage_x1"
        txtD009StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD009StartChainage_x1.Size = New System.Drawing.Size(189, 21)
        ' The input controls take TabIndex 0 to 8 from top to bottom, so the Tab key walks the
        ' fields in screen order. The picker buttons come after them at 9 and 10.
        txtD009StartChainage_x1.TabIndex = 0
        cmd009StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd009StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd009StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        cmd009StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The 22 by 22 button at x 376, y 9 spans y 9 to 31. That roughly centres it on the
        ' 21-high text box at y 11, which starts 9 pixels to the left after the box ends at 178 +
        ' 189 = 367.
        cmd009StartChainage_x1.Location = New System.Drawing.Point(376, 9)
        cmd009StartChainage_x1.Name = "cmd009StartChainage_x1"
        cmd009StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd009StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        ' A TabIndex of 9 puts the start button after every input field in the tab order. Labels
        ' cannot take focus, so their TabIndex values do not affect tabbing.
        cmd009StartChainage_x1.TabIndex = 9
        cmd009StartChainage_x1.UseVisualStyleBackColor = False
        Label009_x2.BackColor = System.Drawing.SystemColors.Control
        Label009_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label009_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label009_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' The first four rows are 24 pixels apart: y 11, 35, 59 and 83.
        Label009_x2.Location = New System.Drawing.Point(18, 35)
        Label009_x2.Name = "Label009_x2"
        Label009_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label009_x2.Size = New System.Drawing.Size(152, 24)
        Label009_x2.TabIndex = 15
        Label009_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        txtD009EndChainage_x2.AcceptsReturn = True
        txtD009EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD009EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD009EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txtD009EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD009EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD009EndChainage_x2.MaxLength = 0
        txtD009EndChainage_x2.Name = "txtD009EndChainage_x2"
        txtD009EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD009EndChainage_x2.Size = New System.Drawing.Size(189, 21)
        txtD009EndChainage_x2.TabIndex = 1
        cmd009EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd009EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd009EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        cmd009EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd009EndChainage_x2.Location = New System.Drawing.Point(376, 33)
        cmd009EndChainage_x2.Name = "cmd009EndChainage_x2"
        cmd009EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd009EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd009EndChainage_x2.TabIndex = 10
        cmd009EndChainage_x2.UseVisualStyleBackColor = False
        Label009_x3.BackColor = System.Drawing.SystemColors.Control
        Label009_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label009_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label009_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label009_x3.Location = New System.Drawing.Point(18, 59)
        Label009_x3.Name = "Label009_x3"
        Label009_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label009_x3.Size = New System.Drawing.Size(152, 24)
        Label009_x3.TabIndex = 19
        Label009_x3.Text = "New Code"
        txtS009NewCode_x3.AcceptsReturn = True
        txtS009NewCode_x3.BackColor = System.Drawing.SystemColors.Window
        txtS009NewCode_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS009NewCode_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txtS009NewCode_x3.ForeColor = System.Drawing.SystemColors.WindowText
        txtS009NewCode_x3.Location = New System.Drawing.Point(178, 59)
        txtS009NewCode_x3.MaxLength = 0
        txtS009NewCode_x3.Name = "txtS009NewCode_x3"
        txtS009NewCode_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS009NewCode_x3.Size = New System.Drawing.Size(189, 21)
        txtS009NewCode_x3.TabIndex = 2
        Label009_x4.BackColor = System.Drawing.SystemColors.Control
        Label009_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label009_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label009_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label009_x4.Location = New System.Drawing.Point(18, 83)
        Label009_x4.Name = "Label009_x4"
        Label009_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label009_x4.Size = New System.Drawing.Size(152, 24)
        Label009_x4.TabIndex = 21
        Label009_x4.Text = "Insert After Code"
        ' DropDownList stops free typing, so the value can only be one of the items in the list.
        ' SelectedIndexChanged is therefore the only change event worth wiring for these boxes.
        cbo009InsertAfterCode_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo009InsertAfterCode_x4.Location = New System.Drawing.Point(178, 83)
        cbo009InsertAfterCode_x4.Name = "cbo009InsertAfterCode_x4"
        cbo009InsertAfterCode_x4.Size = New System.Drawing.Size(189, 21)
        cbo009InsertAfterCode_x4.TabIndex = 3
        Label009_x5.BackColor = System.Drawing.SystemColors.Control
        Label009_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label009_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label009_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' From the surface row on, the row step widens to 27 pixels: y 110, 137 and 164.
        Label009_x5.Location = New System.Drawing.Point(18, 110)
        Label009_x5.Name = "Label009_x5"
        Label009_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label009_x5.Size = New System.Drawing.Size(152, 24)
        Label009_x5.TabIndex = 23
        Label009_x5.Text = "Surface"
        cbo009Surface_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The list opens 290 pixels wide, wider than the 220 pixel box, so longer entries show in
        ' full while the box itself keeps its width.
        cbo009Surface_x5.DropDownWidth = 290
        cbo009Surface_x5.Location = New System.Drawing.Point(178, 110)
        cbo009Surface_x5.Name = "cbo009Surface_x5"
        ' With a width of 220, starting at 178, the box ends at x 398, the same right edge as the
        ' picker buttons at 376 + 22.
        cbo009Surface_x5.Size = New System.Drawing.Size(220, 21)
        cbo009Surface_x5.TabIndex = 4
        Label009_x6.BackColor = System.Drawing.SystemColors.Control
        Label009_x6.Cursor = System.Windows.Forms.Cursors.Default
        Label009_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label009_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Label009_x6.Location = New System.Drawing.Point(18, 137)
        Label009_x6.Name = "Label009_x6"
        Label009_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label009_x6.Size = New System.Drawing.Size(152, 24)
        Label009_x6.TabIndex = 25
        Label009_x6.Text = "Alignment"
        cbo009Alignment_x6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo009Alignment_x6.DropDownWidth = 290
        cbo009Alignment_x6.Location = New System.Drawing.Point(178, 137)
        cbo009Alignment_x6.Name = "cbo009Alignment_x6"
        cbo009Alignment_x6.Size = New System.Drawing.Size(220, 21)
        cbo009Alignment_x6.TabIndex = 5
        Label009_x7.BackColor = System.Drawing.SystemColors.Control
        Label009_x7.Cursor = System.Windows.Forms.Cursors.Default
        Label009_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label009_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Label009_x7.Location = New System.Drawing.Point(18, 164)
        Label009_x7.Name = "Label009_x7"
        Label009_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label009_x7.Size = New System.Drawing.Size(152, 24)
        Label009_x7.TabIndex = 27
        Label009_x7.Text = "Height Adjustment"
        txtS009HeightAdjustment_x7.AcceptsReturn = True
        txtS009HeightAdjustment_x7.BackColor = System.Drawing.SystemColors.Window
        txtS009HeightAdjustment_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS009HeightAdjustment_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txtS009HeightAdjustment_x7.ForeColor = System.Drawing.SystemColors.WindowText
        txtS009HeightAdjustment_x7.Location = New System.Drawing.Point(178, 164)
        txtS009HeightAdjustment_x7.MaxLength = 0
        txtS009HeightAdjustment_x7.Name = "txtS009HeightAdjustment_x7"
        txtS009HeightAdjustment_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS009HeightAdjustment_x7.Size = New System.Drawing.Size(189, 21)
        txtS009HeightAdjustment_x7.TabIndex = 6
        chk009CreateChainageatStart_x8.BackColor = System.Drawing.SystemColors.Control
        chk009CreateChainageatStart_x8.Cursor = System.Windows.Forms.Cursors.Default
        chk009CreateChainageatStart_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        chk009CreateChainageatStart_x8.ForeColor = System.Drawing.SystemColors.ControlText
        ' The check boxes sit in the input column rather than the label column, at y 191 and then
        ' 215, 24 pixels apart.
        chk009CreateChainageatStart_x8.Location = New System.Drawing.Point(178, 191)
        chk009CreateChainageatStart_x8.Name = "chk009CreateChainageatStart_x8"
        chk009CreateChainageatStart_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk009CreateChainageatStart_x8.Size = New System.Drawing.Size(152, 24)
        chk009CreateChainageatStart_x8.TabIndex = 7
        chk009CreateChainageatStart_x8.Text = "Create Chainage at Start"
        chk009CreateChainageatStart_x8.UseVisualStyleBackColor = False
        chk009CreateChainageatEnd_x9.BackColor = System.Drawing.SystemColors.Control
        chk009CreateChainageatEnd_x9.Cursor = System.Windows.Forms.Cursors.Default
        chk009CreateChainageatEnd_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        chk009CreateChainageatEnd_x9.ForeColor = System.Drawing.SystemColors.ControlText
        chk009CreateChainageatEnd_x9.Location = New System.Drawing.Point(178, 215)
        chk009CreateChainageatEnd_x9.Name = "chk009CreateChainageatEnd_x9"
        chk009CreateChainageatEnd_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk009CreateChainageatEnd_x9.Size = New System.Drawing.Size(152, 24)
        chk009CreateChainageatEnd_x9.TabIndex = 8
        chk009CreateChainageatEnd_x9.Text = "Create Chainage at End"
        chk009CreateChainageatEnd_x9.UseVisualStyleBackColor = False
        ' ResumeLayout(False) re-enables layout without forcing a pass, and PerformLayout then
        ' runs a single pass for all the controls added above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The picker buttons have no text; the pointer resource, centred in the 22 pixel square,
        ' is their only visual cue.
        cmd009StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd009StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        cmd009EndChainage_x2.BackgroundImage = My.Resources.pointer
        cmd009EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        ' Text boxes report through TextChanged, which fires on each keystroke as well as on any
        ' assignment to Text. Editing the start chainage by hand raises dataEditE once per
        ' character.
        AddHandler txtD009StartChainage_x1.TextChanged, AddressOf dataEdit
        ' A button click goes to buttonStartclicked, not dataEdit. Pressing it raises buttonclick
        ' but not dataEditE unless a listener then changes the box text.
        AddHandler cmd009StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD009EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd009EndChainage_x2.Click, AddressOf buttonEndclicked
        AddHandler txtS009NewCode_x3.TextChanged, AddressOf dataEdit
        ' Selection events fire when the selected index actually changes, so picking the item
        ' already selected raises nothing.
        AddHandler cbo009InsertAfterCode_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo009Surface_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo009Alignment_x6.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS009HeightAdjustment_x7.TextChanged, AddressOf dataEdit
        ' CheckedChanged fires on both checking and unchecking, so each toggle of either box
        ' raises dataEditE once.
        AddHandler chk009CreateChainageatStart_x8.CheckedChanged, AddressOf dataEdit
        AddHandler chk009CreateChainageatEnd_x9.CheckedChanged, AddressOf dataEdit
    End Sub

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function

    ''' <summary>
    ''' Returns or replaces the identifier stored from the constructor's classID. Setting it raises
    ''' no event and does not touch any control.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property

End Class
